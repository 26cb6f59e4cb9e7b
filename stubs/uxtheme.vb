' Stands in for uxtheme.dll's SetWindowTheme: there are no visual styles to switch, so it answers S_OK.
Public Module UxTheme
  Public Function SetWindowTheme(hwnd As IntPtr, subAppName As String, subIdList As String) As Integer
    Return 0
  End Function
End Module
