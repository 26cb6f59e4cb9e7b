' Centers this form over FormMain when it loads; Option Compare Text makes string comparisons here
' ignore case.
Option Compare Text

Public Class TUnitFormWaitForProcess
    Dim FormWaitForProcess As TFormWaitForProcess

    Public Class TFormWaitForProcess
        Inherits TUnitFormWaitForProcess
        Private Sub UnitFormWaitForProcess_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            ' Integer division halves the spare width, e.g. 800 minus 300 gives an offset of 250.
            Me.Left = FormMain.Left + (FormMain.Width - Me.Width) \ 2
            Me.Top = FormMain.Top + (FormMain.Height - Me.Height) \ 2
        End Sub
    End Class

End Class
