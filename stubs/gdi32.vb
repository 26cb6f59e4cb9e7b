' Stands in for gdi32.dll's GetDeviceCaps: the resolution (LOGPIXELSX, LOGPIXELSY) of a device context that
' User32.GetDC made.
Public Module Gdi32
  Public Function GetDeviceCaps(hdc As Integer, nIndex As Integer) As Integer
    Select Case nIndex
      Case 88 : Return CInt(User32.DeviceContexts(hdc).DpiX)
      Case 90 : Return CInt(User32.DeviceContexts(hdc).DpiY)
    End Select
    Return 0
  End Function
End Module
