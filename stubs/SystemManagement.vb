' Stands in for System.Management (WMI), for the one query the program makes: "Select * from Win32_Printer",
' answered from the printers the framework knows (Name, and Attributes with bit 4 on the default printer).
Namespace Global.System.Management
  Public Class ManagementObjectSearcher
    Private FQuery As String

    Public Sub New(queryString As String)
      FQuery = queryString
    End Sub

    Public Function [Get]() As ManagementObjectCollection
      If Not FQuery.ToLower().EndsWith("from win32_printer") Then Throw New NotSupportedException(FQuery)
      [Get] = New ManagementObjectCollection
      Dim DefaultName As String = New Drawing.Printing.PrinterSettings().PrinterName
      For Each Name As String In Drawing.Printing.PrinterSettings.InstalledPrinters
        Dim O As New ManagementObject
        O("Name") = Name
        O("Attributes") = If(Name = DefaultName, 4, 0)
        [Get].Add(O)
      Next
    End Function
  End Class

  Public Class ManagementObjectCollection
    Inherits List(Of ManagementObject)
  End Class

  Public Class ManagementObject
    Implements IDisposable
    Private ReadOnly FProperties As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

    Default Public Property Item(propertyName As String) As Object
      Get
        Return FProperties(propertyName)
      End Get
      Set(value As Object)
        FProperties(propertyName) = value
      End Set
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
  End Class
End Namespace
