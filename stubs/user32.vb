' Stands in for user32.dll's SystemParametersInfo, SendMessage (WM_SETREDRAW only), GetDesktopWindow, GetDC and
' ReleaseDC. A device context is a Graphics of the window (0: the screen), kept under its number until ReleaseDC.
Public Module User32
  Friend ReadOnly DeviceContexts As New Dictionary(Of Integer, Graphics)
  Private LastDeviceContext As Integer

  ' No system setting to change here: answers as Windows does on success.
  Public Function SystemParametersInfo(uAction As Integer, uParam As Integer, lpFilename As Boolean, fuWinIni As Integer) As Integer
    Return 1
  End Function

  ' WM_SETREDRAW: wParam 0 suspends the control's layout, 1 resumes it and invalidates it.
  Public Function SendMessage(hWnd As IntPtr, msg As Integer, wParam As Integer, lParam As Integer) As IntPtr
    Dim C As Control = Control.FromHandle(hWnd)
    If msg = &HB AndAlso C IsNot Nothing Then
      If wParam = 0 Then C.SuspendLayout() Else C.ResumeLayout() : C.Invalidate(True)
    End If
    Return IntPtr.Zero
  End Function

  Public Function GetDesktopWindow() As Integer
    Return 0
  End Function

  Public Function GetDC(hWnd As Integer) As Integer
    LastDeviceContext += 1
    DeviceContexts(LastDeviceContext) = Graphics.FromHwnd(New IntPtr(hWnd))
    Return LastDeviceContext
  End Function

  Public Function ReleaseDC(hWnd As Integer, hdc As Integer) As Integer
    If Not DeviceContexts.ContainsKey(hdc) Then Return 0
    DeviceContexts(hdc).Dispose()
    DeviceContexts.Remove(hdc)
    Return 1
  End Function
End Module
