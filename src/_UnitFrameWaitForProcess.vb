' Wait screen that loads an animated image from the picture folder and clears the shared flag.
Option Compare Text

Public Class _UnitFrameWaitForProcess
    Public Sub New()
        InitializeComponent()
        Dim imgPath As String
        imgPath = System.IO.Path.Combine(Application.StartupPath & "/picture", "ajax-loader.gif")
        PictureBox1.Image = Image.FromFile(imgPath)
        flg = False
    End Sub
    Public Shared flg As Boolean
End Class
