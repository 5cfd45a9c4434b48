Imports System.Runtime.CompilerServices

Public Module GlobalScaling
    Public Property ScaleFactor As Single = 1.0F

    ''' <summary>
    ''' The factor each form is shown at now, so a later call scales from there and never
    ''' compounds an earlier one.
    ''' </summary>
    Private ReadOnly appliedFactors As New ConditionalWeakTable(Of Form, Object)

    Public Sub ScaleForm(form As Form)
        Dim applied As Object = Nothing
        Dim ratio As Single = ScaleFactor / If(appliedFactors.TryGetValue(form, applied), CSng(applied), 1.0F)
        If ratio = 1.0F Then Return

        form.Scale(New SizeF(ratio, ratio))
        appliedFactors.Remove(form)
        appliedFactors.Add(form, ScaleFactor)
    End Sub
End Module
