' Builds CSV text line by line from templates whose {[%]key[%]} placeholders are filled from a
' dictionary, then writes it out once through a save dialog. Option Compare Text makes the Select
' Case key checks below ignore case.
Option Compare Text

Imports System.Text
Imports System.Text.RegularExpressions

Public Class TCSVTemplate
    Private FValue As StringBuilder

    Private Function GetText() As String
        Return FValue.ToString()
    End Function

    ''' <summary>
    ''' Each lazy match is one placeholder, and Replace swaps every copy of it. For example,
    ''' {[%]Waout[%]} is looked up as WAout. The value is reset before each lookup.
    ''' </summary>
    Private Function StrListReplace(ByVal Template As String, ByVal Param As Dictionary(Of String, String)) As String
        Dim Matches As MatchCollection
        Dim Result As String = ""
        Matches = Regex.Matches(Template, "\{\[\%\](?<text>.*?)\[\%\]\}")
        Result = Template
        Dim M As Match
        Dim Key As String, Value As String
        For Each M In Matches
            Key = M.Groups("text").Value
            Select Case Key
                Case "Waout"
                    Key = "WAout"
                Case "Wjout"
                    Key = "WJout"
                Case "Jlout"
                    Key = "JLout"
                Case "Tfout"
                    Key = "TFout"
                Case "Tuout"
                    Key = "TUout"
                Case "Thout"
                    Key = "THout"
            End Select
            Value = ""
            Param.TryGetValue(Key, Value)
            Result = Replace(Result, M.Value, Value)
        Next
        Return Result
    End Function

    Public Sub New()
        FValue = New StringBuilder()
    End Sub

    Public Sub Add(ByVal Template As String, ByVal Param As Dictionary(Of String, String))
        FValue.AppendLine(StrListReplace(Template, Param))
    End Sub

    ''' <summary>
    ''' The encoding follows the main form's Japanese menu option. The buffer is released
    ''' afterwards, so this object cannot be added to or saved again. When OpenFile returns Nothing,
    ''' nothing is written and the text is kept.
    ''' </summary>
    Public Sub SaveToFile(ByVal dlg As SaveFileDialog)
        Dim FileStream As System.IO.Stream = dlg.OpenFile()
        If FileStream IsNot Nothing Then
            Dim Enc As Encoding = Encoding.GetEncoding("UTF-8")
            If My.Forms.FormMain.MenuOptionJapanese.Checked Then
                Enc = Encoding.GetEncoding("Shift-JIS")
            End If
            Dim Writer As New System.IO.StreamWriter(FileStream, Enc)
            Try
                Writer.Write(GetText())
            Catch ex As Exception
                MessageBox.Show(ex.Message, "CSVTemplate.vb: SaveToFile")
            Finally
                Writer.Close()
                FileStream.Close()
                FValue.Clear()
                FValue = Nothing
            End Try
        End If
    End Sub
End Class
