''' <summary>
''' Shows a list of conflicting file paths and lets the user either confirm or cancel. The caller
''' reads DialogResult afterwards. The mode, fixed at construction, sets the window title and the
''' caption of the confirm button. In DeleteExistingFiles mode, confirming also fills
''' SelectedFilesToDelete, so the caller knows which paths to remove.
''' </summary>
Public Class ConflictDialog
    Inherits Form

    Public Enum ConflictDialogMode
        DeleteExistingFiles
        ModConflictWarning
    End Enum

    Private ReadOnly mode As ConflictDialogMode
    ''' <summary>
    ''' Stays empty unless the dialog is confirmed in DeleteExistingFiles mode.
    ''' </summary>
    Private _SelectedFilesToDelete As New List(Of String)

    ''' <summary>
    ''' Contains the list of selected files if the dialog was opened
    ''' in DeleteExistingFiles mode. Empty list otherwise.
    ''' </summary>
    Public ReadOnly Property SelectedFilesToDelete As List(Of String)
        Get
            Return Me._SelectedFilesToDelete
        End Get
    End Property

    ''' <summary>
    ''' Callers that pass only the paths get the delete-files behaviour.
    ''' </summary>
    Public Sub New(conflicts As IEnumerable(Of String))
        Me.New(conflicts, ConflictDialogMode.DeleteExistingFiles)
    End Sub

    Public Sub New(conflicts As IEnumerable(Of String), dialogMode As ConflictDialogMode, Optional modAName As String = Nothing, Optional modBName As String = Nothing)
        InitializeComponent()
        Me.mode = dialogMode
        ConflictListBox.Items.AddRange(conflicts.Cast(Of Object).ToArray())

        Select Case Me.mode
            Case ConflictDialogMode.DeleteExistingFiles
                Text = "Conflicting Local Files"
                btnDelete.Text = "Delete and Continue"
            Case ConflictDialogMode.ModConflictWarning
                Text = "Mod Conflict"
                btnDelete.Text = "Install Anyway"
        End Select
    End Sub

    Private Sub ContinueButton_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        If Me.mode = ConflictDialogMode.DeleteExistingFiles Then
            Me.SelectedFilesToDelete.Clear()
            ' Every listed item is copied, not just the highlighted ones. Clearing first keeps a
            ' repeated click from adding duplicates.
            Me.SelectedFilesToDelete.AddRange(Me.ConflictListBox.Items.Cast(Of String))
        End If

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
