' Stand-in for the game's pig archive tool, which no registry serves. "pig -c <archive> <folder>"
' writes every file under the folder into a .pigg archive, stored uncompressed, in the layout of
' pigg-format.md; an empty folder, wrong arguments or a missing folder are errors.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Module Pig
    Function Main(args As String()) As Integer
        If args.Length <> 3 OrElse args(0) <> "-c" OrElse Not Directory.Exists(args(2)) Then
            Console.Error.WriteLine("Usage: pig -c <archive.pigg> <existing folder>")
            Return 1
        End If

        Dim folder As String = Path.GetFullPath(args(2)).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
        For Each subfolder In {folder}.Concat(Directory.GetDirectories(folder, "*", SearchOption.AllDirectories))
            If Not Directory.EnumerateFileSystemEntries(subfolder).Any() Then
                Console.Error.WriteLine("Empty folder: " & subfolder)
                Return 2
            End If
        Next

        Dim files As String() = Directory.GetFiles(folder, "*", SearchOption.AllDirectories)
        Dim names As Byte()() = files.Select(Function(file) Encoding.UTF8.GetBytes(file.Substring(folder.Length + 1).Replace(Path.DirectorySeparatorChar, "/"c))).ToArray()
        Dim stringTableSize As Integer = names.Sum(Function(name) 4 + name.Length + 1)
        Dim offset As Long = 16 + 48 * files.Length + 12 + stringTableSize + 12

        Using writer As New BinaryWriter(File.Create(args(1)))
            writer.Write(&H123UI)
            writer.Write(2US)
            writer.Write(2US)
            writer.Write(16US)
            writer.Write(48US)
            writer.Write(CUInt(files.Length))

            For index = 0 To files.Length - 1
                Dim length As Long = New FileInfo(files(index)).Length
                writer.Write(&H3456UI)
                writer.Write(CUInt(index))
                writer.Write(CUInt(length))
                writer.Write(CUInt(New DateTimeOffset(File.GetLastWriteTimeUtc(files(index))).ToUnixTimeSeconds()))
                writer.Write(CUInt(offset))
                writer.Write(0UI)
                writer.Write(&HFFFFFFFFUI)
                Using md5 As MD5 = MD5.Create(), stream As FileStream = File.OpenRead(files(index))
                    writer.Write(md5.ComputeHash(stream))
                End Using
                writer.Write(0UI)
                offset += length
            Next

            writer.Write(&H6789UI)
            writer.Write(CUInt(names.Length))
            writer.Write(CUInt(stringTableSize))
            For Each name In names
                writer.Write(CUInt(name.Length + 1))
                writer.Write(name)
                writer.Write(CByte(0))
            Next

            writer.Write(&H9ABCUI)
            writer.Write(0UI)
            writer.Write(0UI)

            For Each file In files
                writer.Write(IO.File.ReadAllBytes(file))
            Next
        End Using

        Console.WriteLine("Wrote {0} files to {1}", files.Length, args(1))
        Return 0
    End Function
End Module
