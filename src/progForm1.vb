''' <summary>
''' Centres the form over its owner when it loads, so it must be shown with an owner.
''' </summary>
Public Class progForm1

    Private Sub progForm1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Location = New System.Drawing.Point(Me.Owner.Location.X + (Me.Owner.Width - Me.Width) \ 2, _
                                                Me.Owner.Location.Y + (Me.Owner.Height - Me.Height) \ 2)
    End Sub

End Class
