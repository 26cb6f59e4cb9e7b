' Debug window that collects text in Memo1 and can clear it or save it as a Shift-JIS text file.
Option Strict On
Option Explicit On
Imports System.IO
Public Class UnitFormDebug
    Public Class TFormDebug
        Inherits UnitFormDebug

        Private FormDebug As TFormDebug

        Public Overridable Sub AddMessage(ByVal S As String)
            ' Appends the text exactly as given, with no newline, and only when Memo1 is on this
            ' form.
            If Me.Contains(Memo1) Then Memo1.AppendText(S)
        End Sub

        Public Overridable Sub AddMessage(ByVal Strings As List(Of String))
            ' Joins the items with newlines but adds none after the last item or before the
            ' existing text.
            Memo1.AppendText(String.Join(ControlChars.NewLine, Strings))
        End Sub

        Public Sub CreateWindow()
            ' Builds a new instance into the private field without showing it.
            FormDebug = New TFormDebug
        End Sub

        Public Sub ShowWindow()
            If Me.Contains(Memo1) Then Me.Show()
        End Sub

    End Class

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        SaveDialog1.Filter = "Text(*.txt)|*.txt|All(*.*)|*.*"
        If SaveDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim fstr As IO.Stream = SaveDialog1.OpenFile()
            If fstr IsNot Nothing Then
                Dim en As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift-JIS")
                Dim st As New IO.StreamWriter(fstr, en)
                ' 書き出し
                Try
                    st.Write(Memo1.Text)
                Catch ex As Exception
                    Windows.Forms.MessageBox.Show(ex.Message, "UnitFormPrinterSelectOption.vb: ButtonSaveCsvClick")
                Finally
                    ' Closing the writer in Finally flushes it, even when the write fails.
                    st.Close()
                    fstr.Close()
                End Try
            End If
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Memo1.Clear()
    End Sub
End Class
