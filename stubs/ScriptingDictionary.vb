' Stands in for the COM object Scripting.Dictionary (scrrun.dll), found by CreateObject through its ProgId.
<Runtime.InteropServices.ProgId("Scripting.Dictionary")>
Public Class ScriptingDictionary
  Private ReadOnly FItems As New Dictionary(Of Object, Object)

  ' As in COM, reading a missing key adds it with an empty value.
  Default Public Property Item(Key As Object) As Object
    Get
      If Not FItems.ContainsKey(Key) Then FItems(Key) = Nothing
      Return FItems(Key)
    End Get
    Set(value As Object)
      FItems(Key) = value
    End Set
  End Property
End Class
