' Stands in for shfolder.dll's SHGetFolderPath: the CSIDL numbers are those of Environment.SpecialFolder.
Public Module ShFolder
  Public Function SHGetFolderPath(hwndOwner As Integer, nFolder As Integer, hToken As Integer, dwReserved As Integer, lpszPath As Text.StringBuilder) As Integer
    lpszPath.Length = 0
    lpszPath.Append(Environment.GetFolderPath(CType(nFolder, Environment.SpecialFolder)))
    Return 0
  End Function
End Module
