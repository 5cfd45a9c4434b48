Imports System.IO
Imports WK.Libraries.BetterFolderBrowserNS

Public Module Helpers
    ''' <summary>
    ''' Starts at startFolder where it exists. Returns the chosen folder, or "" on Cancel.
    ''' </summary>
    Public Function SelectFolder(browser As BetterFolderBrowser, startFolder As String, title As String) As String
        browser.Title = title
        If Directory.Exists(startFolder) Then browser.RootFolder = startFolder

        Return If(browser.ShowDialog() = DialogResult.OK, browser.SelectedPath, "")
    End Function
End Module
