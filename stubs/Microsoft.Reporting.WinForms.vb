' Stand-in for Microsoft.Reporting.WinForms (the ReportViewer WinForms control and its LocalReport),
' which no package registry reachable here serves. Only the members the program calls. LocalReport
' holds what the code gives it, reads the declared report parameters and data set fields from the
' .rdlc layout (an embedded resource) and shows the report as plain text: the title, each visible
' parameter with its value, then the rows of each data set. No report renderer is rebuilt: the
' layout's body is not drawn, and Render("Image") writes that text as one PNG page per stream,
' whatever OutputFormat the device info asks for.
Imports System.Xml

Namespace Global.Microsoft.Reporting.WinForms

    Public Enum DisplayMode
        PrintLayout = 1
    End Enum

    Public Delegate Function CreateStreamCallback(name As String, extension As String, encoding As System.Text.Encoding, mimeType As String, willSeek As Boolean) As System.IO.Stream

    Public Class Warning
    End Class

    Public Class ReportParameter
        Friend ReadOnly Name As String, Value As String
        Public Sub New(name As String, value As String)
            Me.Name = name
            Me.Value = value
        End Sub
    End Class

    Public Class ReportParameterInfo
        Public ReadOnly Property Name As String
        Friend Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class ReportDataSource
        Friend ReadOnly Name As String, Value As DataTable
        Public Sub New(name As String, value As DataTable)
            Me.Name = name
            Me.Value = value
        End Sub
    End Class

    Public Class LocalReport
        Public Property EnableExternalImages As Boolean
        Public ReadOnly Property DataSources As New System.Collections.ObjectModel.Collection(Of ReportDataSource)
        Private FDisplayName, FResource As String
        Private FAssembly As System.Reflection.Assembly
        Private FLayout As XmlDocument
        Private FInfos As List(Of ReportParameterInfo)
        ' Declared parameters in layout order with their current values; hidden ones are not shown.
        Private ReadOnly FValues As New Dictionary(Of String, String), FHidden As New List(Of String)

        ''' <summary>Defaults to the layout's name.</summary>
        Public Property DisplayName As String
            Get
                Dim Parts = Split(FResource, ".")
                Return If(FDisplayName, Parts(Parts.Length - 2))
            End Get
            Set(value As String)
                FDisplayName = value
            End Set
        End Property

        ''' <summary>The layout is read from this resource of the assembly that sets it.</summary>
        Public Property ReportEmbeddedResource As String
            Get
                Return FResource
            End Get
            Set(value As String)
                FResource = value
                FAssembly = System.Reflection.Assembly.GetCallingAssembly()
            End Set
        End Property

        Private Function Layout() As XmlDocument
            If FLayout Is Nothing Then
                FLayout = New XmlDocument
                Using S = FAssembly.GetManifestResourceStream(FResource)
                    FLayout.Load(S)
                End Using
                FInfos = New List(Of ReportParameterInfo)
                For Each P As XmlElement In FLayout.SelectNodes("//*[local-name()='ReportParameter']")
                    FInfos.Add(New ReportParameterInfo(P.GetAttribute("Name")))
                    FValues(P.GetAttribute("Name")) = ""
                    If P.SelectSingleNode("*[local-name()='Hidden' and .='true']") IsNot Nothing Then FHidden.Add(P.GetAttribute("Name"))
                Next
            End If
            Return FLayout
        End Function

        Public Function GetParameters() As System.Collections.ObjectModel.ReadOnlyCollection(Of ReportParameterInfo)
            Layout()
            Return FInfos.AsReadOnly()
        End Function

        ''' <summary>A name the layout does not declare is refused; a repeated name keeps its last value.</summary>
        Public Sub SetParameters(parameters As IEnumerable(Of ReportParameter))
            Layout()
            For Each P In parameters
                If Not FValues.ContainsKey(P.Name) Then Throw New ArgumentException("An attempt was made to set a report parameter '" & P.Name & "' that is not defined in this report.")
                FValues(P.Name) = P.Value
            Next
        End Sub

        ''' <summary>
        ''' The report as text. A data set of up to 12 fields is a table with one line a row; a
        ''' wider one lists each row's non-blank fields, one a line.
        ''' </summary>
        Friend Function Text() As String
            Dim B As New System.Text.StringBuilder(DisplayName & vbCrLf & vbCrLf)
            For Each P In FValues
                If Not FHidden.Contains(P.Key) Then B.AppendLine(P.Key & ": " & Replace(P.Value, vbLf, vbLf & "    "))
            Next
            For Each D As XmlElement In Layout.SelectNodes("//*[local-name()='DataSet']")
                Dim Fields As New List(Of String), Table As DataTable = Nothing
                For Each F As XmlNode In D.SelectNodes(".//*[local-name()='DataField']")
                    Fields.Add(F.InnerText)
                Next
                For Each S In DataSources
                    If S.Name = D.GetAttribute("Name") Then Table = S.Value
                Next
                B.AppendLine().AppendLine(D.GetAttribute("Name"))
                If Fields.Count <= 12 Then
                    Dim Cells As New List(Of String()) From {Fields.ToArray}, Widths(Fields.Count - 1) As Integer
                    For Each R As DataRow In Table.Rows
                        Cells.Add(Fields.ConvertAll(Function(F) R(F).ToString.Replace(vbCr, "").Replace(vbLf, " ")).ToArray)
                    Next
                    For Each C In Cells
                        For I = 0 To C.Length - 1
                            Widths(I) = Math.Max(Widths(I), C(I).Length)
                        Next
                    Next
                    For Each C In Cells
                        Dim Line = ""
                        For I = 0 To C.Length - 1
                            Line &= C(I).PadRight(Widths(I) + 1)
                        Next
                        B.AppendLine(Line.TrimEnd)
                    Next
                Else
                    For Each R As DataRow In Table.Rows
                        B.AppendLine("[" & (Table.Rows.IndexOf(R) + 1) & "]")
                        For Each F In Fields
                            If R(F).ToString.Trim <> "" Then B.AppendLine("  " & F & ": " & Replace(R(F).ToString, vbLf, vbLf & "    "))
                        Next
                    Next
                End If
            Next
            Return B.ToString
        End Function

        ''' <summary>The text on A4 pages at 100 dpi, 95 lines a page.</summary>
        Private Function Pages() As List(Of Bitmap)
            Dim Lines = Text().Replace(vbCr, "").Split(CChar(vbLf)), Result As New List(Of Bitmap)
            Using F As New Font(FontFamily.GenericMonospace, 7)
                For First = 0 To Lines.Length - 1 Step 95
                    Dim Page As New Bitmap(827, 1169)
                    Page.SetResolution(100, 100)
                    Using G = Graphics.FromImage(Page)
                        G.Clear(Color.White)
                        For I = First To Math.Min(First + 95, Lines.Length) - 1
                            G.DrawString(Lines(I), F, Brushes.Black, 40, 40 + (I - First) * 11)
                        Next
                    End Using
                    Result.Add(Page)
                Next
            End Using
            Return Result
        End Function

        Public Sub Render(format As String, deviceInfo As String, createStream As CreateStreamCallback, ByRef warnings As Warning())
            Dim Number = 0
            For Each Page In Pages()
                Number += 1
                Page.Save(createStream(DisplayName & "_" & Number, "png", Nothing, "image/png", True), Imaging.ImageFormat.Png)
                Page.Dispose()
            Next
            warnings = New Warning() {}
        End Sub
    End Class

    ''' <summary>Shows its LocalReport's text in a read-only box filling the control.</summary>
    Public Class ReportViewer
        Inherits UserControl
        Public ReadOnly Property LocalReport As New LocalReport
        Private ReadOnly FBox As New TextBox With {.Multiline = True, .ReadOnly = True, .BackColor = Color.White, .WordWrap = False,
            .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill, .TabStop = False, .Font = New Font(FontFamily.GenericMonospace, 9)}

        Public Sub New()
            Controls.Add(FBox)
        End Sub

        ''' <summary>The text view is the only layout there is.</summary>
        Public Sub SetDisplayMode(mode As DisplayMode)
        End Sub

        Public Sub RefreshReport()
            FBox.Text = LocalReport.Text()
        End Sub
    End Class

End Namespace
