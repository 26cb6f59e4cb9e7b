' Stands in for kernel32.dll: the private-profile (ini file) functions and GetUserDefaultLCID.
Public Module Kernel32
  ' Index of the [Section] line, or -1; KeyLine gets the index of its Key= line, or -1.
  Private Function FindKey(Lines As List(Of String), Section As String, Key As String, ByRef KeyLine As Integer) As Integer
    FindKey = -1
    KeyLine = -1
    For i As Integer = 0 To Lines.Count - 1
      Dim L As String = Lines(i).Trim()
      If L.StartsWith("[") Then
        If FindKey >= 0 Then Exit For
        If String.Equals(L.Trim("["c, "]"c).Trim(), Section, StringComparison.OrdinalIgnoreCase) Then FindKey = i
      ElseIf FindKey >= 0 AndAlso L.Contains("=") AndAlso String.Equals(L.Substring(0, L.IndexOf("="c)).Trim(), Key, StringComparison.OrdinalIgnoreCase) Then
        KeyLine = i
        Exit For
      End If
    Next
  End Function

  Private Function ReadLines(FileName As String) As List(Of String)
    If IO.File.Exists(FileName) Then Return New List(Of String)(IO.File.ReadAllLines(FileName))
    Return New List(Of String)
  End Function

  ' The key's value, or Nothing when the file, the section or the key is missing.
  Private Function ReadValue(Section As String, Key As String, FileName As String) As String
    Dim Lines As List(Of String) = ReadLines(FileName)
    Dim K As Integer
    FindKey(Lines, Section, Key, K)
    If K < 0 Then Return Nothing
    Return Lines(K).Substring(Lines(K).IndexOf("="c) + 1).Trim()
  End Function

  Public Function GetPrivateProfileString(lpAppName As String, lpKeyName As String, lpDefault As String, lpReturnedString As Text.StringBuilder, nSize As Integer, lpFileName As String) As Integer
    Dim V As String = If(ReadValue(lpAppName, lpKeyName, lpFileName), If(lpDefault, ""))
    If V.Length > nSize - 1 Then V = V.Substring(0, nSize - 1)
    lpReturnedString.Length = 0
    lpReturnedString.Append(V)
    Return V.Length
  End Function

  Public Function GetPrivateProfileInt(lpAppName As String, lpKeyName As String, nDefault As Integer, lpFileName As String) As Integer
    Dim V As String = ReadValue(lpAppName, lpKeyName, lpFileName)
    If V Is Nothing Then Return nDefault
    Return CInt(Val(V))
  End Function

  ' Replaces the key's value, or adds the key (and the section) when missing; creates the file.
  Public Function WritePrivateProfileString(lpAppName As String, lpKeyName As String, lpString As String, lpFileName As String) As Integer
    Dim Lines As List(Of String) = ReadLines(lpFileName)
    Dim K As Integer
    Dim S As Integer = FindKey(Lines, lpAppName, lpKeyName, K)
    If K >= 0 Then
      Lines(K) = Lines(K).Substring(0, Lines(K).IndexOf("="c) + 1) & lpString
    ElseIf S >= 0 Then
      Lines.Insert(S + 1, lpKeyName & "=" & lpString)
    Else
      Lines.Add("[" & lpAppName & "]")
      Lines.Add(lpKeyName & "=" & lpString)
    End If
    IO.File.WriteAllLines(lpFileName, Lines)
    Return 1
  End Function

  Public Function GetUserDefaultLCID() As Integer
    Return Globalization.CultureInfo.CurrentCulture.LCID
  End Function
End Module
