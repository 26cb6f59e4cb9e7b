' Stands in for user32.dll's SystemParametersInfo and SendMessage (WM_SETREDRAW only).
Public Module User32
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
End Module
