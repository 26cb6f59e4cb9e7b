' Sizes the main layout panel on load to the exact pixel width and height of its background image.
Option Compare Text

Imports System.Data.Sql
Imports System.Drawing


Public NotInheritable Class SplashScreen

    Private Sub SplashScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i_width As Integer = MainLayoutPanel.BackgroundImage.Width
        Dim i_height As Integer = MainLayoutPanel.BackgroundImage.Height
        Me.MainLayoutPanel.Size = New Size(i_width, i_height)
    End Sub
End Class
