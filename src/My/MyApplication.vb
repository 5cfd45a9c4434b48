' When a second launch of the application occurs, passes that launch's command-line arguments to
' the already running main window.
Imports Microsoft.VisualBasic.ApplicationServices

Namespace My
    
    Partial Friend Class MyApplication
        
        Private Sub MyApplication_StartupNextInstance(sender As Object, e As StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
            ' TryCast gives Nothing instead of throwing if the main form is another type, and then
            ' the arguments are dropped.
            Dim mainWindow As CoHModdingTool.CoHModderMainForm = TryCast(My.Application.MainForm, CoHModdingTool.CoHModderMainForm)
            If mainWindow IsNot Nothing Then
                mainWindow.NewArgumentsReceived(e.CommandLine.ToArray())
            End If
        End Sub
    End Class
End Namespace
