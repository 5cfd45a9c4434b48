' Stand-in for the BetterFolderBrowser package, which no registry here serves: a Component with
' the members that the designers and Helpers.SelectFolder use, handing the work on to Windows
' Forms' FolderBrowserDialog.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace WK.Libraries.BetterFolderBrowserNS
    Public Class BetterFolderBrowser
        Inherits Component

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Property Title As String
        Public Property RootFolder As String
        Public Property Multiselect As Boolean
        Public Property SelectedPath As String

        Public Function ShowDialog() As DialogResult
            Using dialog As New FolderBrowserDialog With {.Description = Title, .SelectedPath = RootFolder}
                ShowDialog = dialog.ShowDialog()
                If ShowDialog = DialogResult.OK Then SelectedPath = dialog.SelectedPath
            End Using
        End Function
    End Class
End Namespace
