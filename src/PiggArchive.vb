Imports System.IO
Imports System.Text

''' <summary>
''' Reads the names of the files that a .pigg archive holds, in the layout of pigg-format.md.
''' </summary>
Public Module PiggArchive
    ''' <summary>
    ''' Throws InvalidDataException for a file that is not a pigg archive.
    ''' </summary>
    Public Function ReadFileNames(piggPath As String) As List(Of String)
        Dim names As New List(Of String)

        ' The layout is a header, then fileCount entries of entrySize bytes starting at
        ' headerSize, then the name table. The markers make a file of another kind fail early.
        Using reader As New BinaryReader(File.OpenRead(piggPath))
            Try
                ExpectMarker(reader, &H123UI)
                reader.ReadUInt32()
                Dim headerSize As UShort = reader.ReadUInt16()
                Dim entrySize As UShort = reader.ReadUInt16()
                Dim fileCount As UInteger = reader.ReadUInt32()

                ' fileCount minus 1 is computed as a Long, so with fileCount 0 the bound is -1 and
                ' the loop is skipped instead of wrapping. Only each entry's leading marker is
                ' read.
                For index As Long = 0 To fileCount - 1
                    ' With headerSize 16 and entrySize 48, entry 2 starts at 16 + 2 × 48 = 112.
                    reader.BaseStream.Position = headerSize + index * entrySize
                    ExpectMarker(reader, &H3456UI)
                Next

                reader.BaseStream.Position = headerSize + fileCount * entrySize
                ExpectMarker(reader, &H6789UI)
                Dim nameCount As UInteger = reader.ReadUInt32()
                reader.ReadUInt32()
                For index As Long = 1 To nameCount
                    ' Each name is a UInt32 length followed by that many bytes. Trailing NUL bytes
                    ' are trimmed, so a length that counts a terminating 0 still gives the bare
                    ' name.
                    Dim name As Byte() = reader.ReadBytes(CInt(reader.ReadUInt32()))
                    names.Add(Encoding.UTF8.GetString(name).TrimEnd(ChrW(0)))
                Next

                ExpectMarker(reader, &H9ABCUI)
            Catch ex As EndOfStreamException
                ' Running out of bytes is rethrown as InvalidDataException, so callers only need
                ' to catch that one exception type.
                Throw New InvalidDataException(piggPath & " ends before its tables do.", ex)
            End Try
        End Using

        Return names
    End Function

    Private Sub ExpectMarker(reader As BinaryReader, marker As UInteger)
        If reader.ReadUInt32() <> marker Then
            Throw New InvalidDataException("Not a pigg archive: a table marker does not match.")
        End If
    End Sub
End Module
