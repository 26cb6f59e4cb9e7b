' Shows a standard message box whose caption comes from a shared, replaceable table of localized
' names keyed by message type.
Imports System.Windows.Forms

Public Class TrMessageDlg
    ' string : mtInformation等
    ' string : "情報"等
    Private Shared FItemName As New Hashtable

    Public Shared Sub SetMessageItemName(InValue As Hashtable)
        ' Stores a shallow copy, so later changes to the caller's table do not alter the captions.
        FItemName = InValue.Clone
    End Sub
    Public Shared ReadOnly Property LoadItemName As Hashtable
        Get
            Return FItemName
        End Get
    End Property
    Public Shared Function MessageDlgEx(Msg As String, DlgType As MessageBoxIcon, _
                                        Buttons As MessageBoxButtons, _
                                        HelpCtx As Integer) As Integer
        Dim Caption As String

        Dim VB_MAIN_TITLE As String = "Renbebex"
        ' Asterisk, Hand, Stop and Warning share values with these members, so they get the same
        ' captions. A key missing from the table gives a Nothing caption.
        Select Case DlgType
            Case MessageBoxIcon.Question
                Caption = FItemName("mtConfirmation")
            Case MessageBoxIcon.Information
                Caption = FItemName("mtInformation")
            Case MessageBoxIcon.Error
                Caption = FItemName("mtError")
            Case MessageBoxIcon.Exclamation
                Caption = FItemName("mtWarning")
            Case Else
                Caption = ""
        End Select
        Return MessageBox.Show(Msg, Caption, Buttons, DlgType)
    End Function

End Class
