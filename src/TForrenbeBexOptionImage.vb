''' <summary>
''' Shows one image file from the language image directory in a form sized to fit it, with a
''' centered close button below. SetImage sets up the form before it is shown, and closing the form
''' releases the image.
''' </summary>
Public Class TForrenbeBexOptionImage

    Private Sub UpdateCloseButtonPosition()
        ' Centers the button, e.g. panel width 300 and button width 80 give Left 110.
        ButtonClose.Left = CInt((PanelButton.Width - ButtonClose.Width) / 2)
    End Sub

    Private Sub TForrenbeBexOptionImage_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If ImageConnect.Image IsNot Nothing Then
            ' Disposing releases the file, which Image.FromFile keeps locked while the image is
            ' alive.
            ImageConnect.Image.Dispose()
            ImageConnect.Image = Nothing
        End If
        Me.Dispose()
    End Sub

    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        Me.Close()
        Me.Dispose()
    End Sub

    Public Function SetImage(ByVal ImageFile As String, ByVal CloseButtonCaption As String) As Boolean
        ButtonClose.Text = CloseButtonCaption
        ' Plain string concatenation, so no path separator is added between directory and file
        ' name.
        ImageFile = Utility.TUserLanguage.ImageDir() + ImageFile
        If (Not IO.File.Exists(ImageFile)) Then
            ' A missing file leaves the form at its current size but still centers the button.
            UpdateCloseButtonPosition()
            Return False
        End If

        ImageConnect.SizeMode = PictureBoxSizeMode.AutoSize
        ImageConnect.Image = System.Drawing.Image.FromFile(ImageFile)
        ' AutoSize has made the picture box match the image, so the client area is the image plus
        ' the button panel.
        Me.ClientSize = New System.Drawing.Size(ImageConnect.Width, ImageConnect.Height + PanelButton.Height)
        UpdateCloseButtonPosition()
        Return True
    End Function

End Class
