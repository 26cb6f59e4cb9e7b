' Resolves Windows folder paths for the application. It covers shell special folders looked up by
' CSIDL, a product-named folder under AppData, and a custom_factor folder beneath that which is
' created on demand. It also finds the temporary directory in two ways. GetCustomFactor builds on
' GetSoftwareData, which builds on GetAppData and GetFolder.
Option Compare Text

Imports System.Runtime.InteropServices
Imports System.Text
Imports System.IO


Public Class TSpecialFolder
    Private Const S_OK = 0
    Private Const S_FALSE = 1
    Private Const E_INVALIDARG = &H80070057
    Private Declare Function GetTempPath Lib "kernel32" Alias "GetTempPathA" ( _
        ByVal nBufferLength As Integer, _
        <MarshalAs(UnmanagedType.VBByRefStr)> _
        ByRef lpBuffer As String) _
        As Integer

    Private Const SHGFP_TYPE_CURRENT = 0
    Private Const CSIDL_APPDATA = &H1A
    Private Const CSIDL_DESKTOP = &H0
    Private Const CSIDL_PERSONAL = &H5
    Private Const MAX_PATH As Integer = 260

    Private Shared Sub StrResetLength(ByVal S As String)
    End Sub

    Public Shared Function GetFolder(ByVal CSIDL As Long) As String
        Dim map As Integer
        ' The 300-character buffer is larger than MAX_PATH (260), so a full folder path fits.
        Dim DirPath As New System.Text.StringBuilder(300)
        map = SHGetFolderPath(0, CInt(CSIDL), 0, 0, DirPath)
        Return DirPath.ToString
    End Function

    Public Shared Function GetAppData() As String
        Return GetFolder(CSIDL_APPDATA)
    End Function

    Public Shared Function GetDesktop() As String
        Return GetFolder(CSIDL_DESKTOP)
    End Function

    Public Shared Function GetSoftwareData() As String
        Dim prodName = My.Application.Info.ProductName
        Dim AppData = GetAppData()
        ' Path.Combine inserts the separator, so an AppData path of C:\Data and a product name of
        ' Foo give C:\Data\Foo.
        Return Path.Combine(AppData, prodName)
    End Function

    Public Shared Function GetCustomFactor() As String
        ' The returned path ends with a slash so a file name can be appended directly, and
        ' CreateDirectory leaves an existing folder as it is.
        Dim dirname As String = GetSoftwareData() & "/custom_factor/"
        System.IO.Directory.CreateDirectory(dirname)
        Return dirname
    End Function

    Public Shared Function GetTemporaryDir() As String
        Return Path.GetTempPath()
    End Function

    ''' <summary>
    ''' This overloads the kernel32 declaration by parameter list. The two-argument call inside
    ''' therefore reaches the API and does not recurse.
    ''' </summary>
    Public Shared Function GetTempPath() As String
        Dim res As Integer
        ' The buffer starts as MAX_PATH null characters and the API writes the path over its
        ' front. Left then keeps what comes before the first null: an 8-character path leaves a
        ' null at position 9, and Left returns 8 characters.
        Dim gTempDir As String = New String(vbNullChar, MAX_PATH)
        res = GetTempPath(Len(gTempDir), gTempDir)
        Return Left(gTempDir, InStr(1, gTempDir, vbNullChar, CompareMethod.Text) - 1)
    End Function

    Public Shared Function GetMyDocuments() As String
        Return GetFolder(CSIDL_PERSONAL)
    End Function

End Class
