Imports System.IO

Public Module GamePaths
    Private Const GameExecutable As String = "CityOfHeroes.exe"

    ''' <summary>
    ''' True when the game's executable is in one of the usual places under the base install.
    ''' </summary>
    Public Function IsValidInstall(gamePath As String) As Boolean
        If String.IsNullOrWhiteSpace(gamePath) Then Return False

        Return File.Exists(Path.Combine(gamePath, "bin", "win64", "live", GameExecutable)) OrElse
               File.Exists(Path.Combine(gamePath, "bin", "win32", "live", GameExecutable))
    End Function

    ''' <summary>
    ''' True when the folder itself holds the executable, i.e. a folder under the base install.
    ''' </summary>
    Public Function IsExecutableSubdirectory(folderPath As String) As Boolean
        Return Not String.IsNullOrWhiteSpace(folderPath) AndAlso File.Exists(Path.Combine(folderPath, GameExecutable))
    End Function

    ''' <summary>
    ''' Where the game reads mod .pigg archives.
    ''' </summary>
    Public Function ModsDirectory(gamePath As String) As String
        Return Path.Combine(gamePath, "assets", "mods")
    End Function
End Module
