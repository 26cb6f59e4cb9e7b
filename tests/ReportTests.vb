Imports System.Reflection
Imports Elvira

''' <summary>
''' The selection reports (J18) and the option list (J24) of a committed motor: a project with a ball screw, a
''' table, a speed pattern and LX1A10NS committed is opened through FormMain's own load, the motor is judged as
''' its detail form does, and the report data, the CSV and the option list are built by the program's classes.
''' Each test ends with the program's New project.
''' </summary>
<Collection("Program")>
Public Class ReportTests
    Implements IDisposable
    Private ReadOnly P As ProgramFixture
    Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Private Const Project As String = "<RENBEBEX><Commit><MsvID>3</MsvID><MxcID>1</MxcID></Commit>
<FrameChoiceFactor>
<Factor><FactorID>21</FactorID><InputData><Value InputDataID=""202"">0.9</Value><Value InputDataID=""208"">7850</Value>
<Value InputDataID=""210"">10</Value><Value InputDataID=""211"">16</Value><Value InputDataID=""212"">500</Value></InputData></Factor>
<Factor><FactorID>31</FactorID><InputData><Value InputDataID=""215"">10</Value><Value InputDataID=""216"">0.1</Value>
<Value InputDataID=""217"">0.15</Value></InputData></Factor></FrameChoiceFactor>
<FrameInputPattern><SelectedInputType>Speed</SelectedInputType><Grid><PatternBehavior>Straight</PatternBehavior><InputType>Speed</InputType><MeasureList />
<Row><Value>0.1</Value><Value>0.1</Value><Value>3000</Value><Value>30000</Value><Value>25</Value><Value>5</Value></Row>
<Row><Value>0.4</Value><Value>0.3</Value><Value>3000</Value><Value>30000</Value><Value>175</Value><Value>0</Value></Row>
<Row><Value>0.5</Value><Value>0.1</Value><Value>0</Value><Value>0</Value><Value>200</Value><Value>-5</Value></Row>
<Row><Value>0.7</Value><Value>0.2</Value><Value>0</Value><Value>0</Value><Value>200</Value><Value>0</Value></Row></Grid></FrameInputPattern>
<FrameChoiceMotor><Function>1</Function><Series>1</Series><InputSupply>100</InputSupply><PositionRange>10</PositionRange></FrameChoiceMotor>
</RENBEBEX>"

    Public Sub New(P As ProgramFixture)
        Me.P = P
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Invoke(P.Main, "ActionMenuFileCreateExecute", Nothing, EventArgs.Empty)
    End Sub

    Private Shared Function Field(Owner As Object, Name As String) As Object
        Return Owner.GetType.GetField(Name, Flags).GetValue(Owner)
    End Function

    Private Shared Function Invoke(Owner As Object, Name As String, ParamArray Args As Object()) As Object
        Return Owner.GetType.GetMethod(Name, Flags).Invoke(Owner, Args)
    End Function

    ''' <summary>Opens the project as File > Open does after its dialog, and judges the committed motor.</summary>
    Private Function JudgedMotor() As TMotor
        CType(Field(P.Main, "FXMLDocument"), Xml.XmlDocument).LoadXml(Project)
        Invoke(P.Main, "LoadFromXML")
        Dim Frame = CType(Field(P.Main, "FFrameChoiceMotor"), TFrameChoiceMotor)
        Dim Pattern = CType(Field(P.Main, "FrameInputPattern"), FrameInputPattern)
        Pattern.UpdateCarryValue()
        Pattern.Recalc()
        Dim Motor = P.Main.CommitMotor
        Assert.True(Frame.AdjudicateMotor(Motor))
        Return Motor
    End Function

    <Fact>
    Public Sub FiveReportsOfTheCommittedMotorAndTheirCsv()
        Dim Motor = JudgedMotor(), Q = P.Main.ADOQueryMotor
        Assert.Equal("LX1A10NS", Motor.Model)
        Dim Summary = PrintData.TPrintData.GetSummuryData(Q, Motor, 0.01, "10")
        Assert.Equal("LX1A10NS", Summary.Header("MotorNumber"))
        Assert.Equal("30.3712", Summary.Header("EffectiveTorquePercent"))
        Assert.Equal("-", Summary.Header("ExternalResistor"))
        Assert.Equal({"Table", "Ball screw"}, Summary.Body.ConvertAll(Function(R) R("FactorName")).ToArray)
        Dim Pattern = PrintData.TPrintData.GetDrivePatternData(Q)
        Assert.Equal(5, Pattern.Body.Count)
        Assert.Equal("3000.0000", Pattern.Body(2)("Value2"))
        Assert.Equal(FormMain.TPatternType.ptStraight, CType(P.Main.GetDrivePatternType, FormMain.TPatternType))
        Dim Block = PrintData.TPrintData.GetBlockData(Q)
        Assert.Equal("0.5058 kg·cm²", Block.Body(1)("JLout"))
        Dim Torque = PrintData.TPrintData.GetTorqueData(Q, Motor)
        Assert.Equal(4, Torque.Body.Count)
        Assert.Equal("0.2009", Torque.Body(0)("IntervalTorque"))
        Assert.Equal("0.0972", Torque.Footer("EffectiveTorque"))
        Dim Discharge = PrintData.TPrintData.GetDischargeData(Q, Motor)
        Assert.Equal({"Forward", "Forward", "Forward", "Stop"}, Discharge.Body.ConvertAll(Function(R) R("Behavior")).ToArray)
        Assert.Equal("0", Discharge.Footer("DischargeLoadFactor"))

        ' The torque CSV as the print menu writes it: header, one body line a row, footer.
        Dim Template = PrintData.TTemplate.GetTorqueCSVTemplate(Q), CSV As New TCSVTemplate
        CSV.Add(Template.Header, Torque.Header)
        Torque.Body.ForEach(Sub(R) CSV.Add(Template.Body, R))
        CSV.Add(Template.Footer, Torque.Footer)
        Dim Lines = SaveAndRead(CSV)
        Assert.Equal(8, Lines.Length)
        Assert.Equal("Row 0,0.1000,0.0000,3000.0000,30000.0000,Forward,0.0173,0.1749,0.0087,0.0000,0.2009", Lines(1))
        Assert.Equal("Effective torque,0.0972,Load factor,30.3712", Lines(5))
    End Sub

    Private Shared Function SaveAndRead(CSV As TCSVTemplate) As String()
        Dim Name = IO.Path.GetTempFileName
        Using Dialog As New SaveFileDialog With {.FileName = Name}
            CSV.SaveToFile(Dialog)
        End Using
        Dim Bytes = IO.File.ReadAllBytes(Name)
        IO.File.Delete(Name)
        Assert.Equal(New Byte() {&HEF, &HBB, &HBF}, New Byte() {Bytes(0), Bytes(1), Bytes(2)})
        Return Text.Encoding.UTF8.GetString(Bytes, 3, Bytes.Length - 3).Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    <Fact>
    Public Sub CsvTemplateFillsEachPlaceholderAndLeavesUnknownOnesEmpty()
        Dim CSV As New TCSVTemplate
        CSV.Add("{[%]Waout[%]};{[%]JLout[%]}|{[%]A[%]}{[%]A[%]};{[%]Missing[%]}.",
                New Dictionary(Of String, String) From {{"WAout", "1 kg"}, {"JLout", "2"}, {"A", "x"}})
        Assert.Equal({"1 kg;2|xx;."}, SaveAndRead(CSV))
    End Sub

    <Fact>
    Public Sub OptionListOfTheCommittedMotorWithItsTotal()
        JudgedMotor()
        Dim Detail = CType(Field(P.Main, "FrameSelectOptionDetail"), FrameSelectOptionDetail)
        Dim Values As New Dictionary(Of String, String)(StringComparer.CurrentCultureIgnoreCase), Rows As New List(Of Dictionary(Of String, String))
        Detail.GetPrinterValue(Values, Rows)
        Using Form As New TFormPrinterSelectOption
            Form.Init(P.Main.ADOQueryMotor, Values, Rows)
            Assert.Equal(2, Form.ComboBoxSelectPaperSize.Items.Count)
            Assert.Equal("Letter", Form.ComboBoxSelectPaperSize.Items(1))
            Form.ComboBoxSelectPaperSize.SelectedIndex = 1
            Assert.Equal(Utility.TReportFile.TPaperSize.psLetter, Utility.TPrinterUtility.GetPageSize(Form.ComboBoxSelectPaperSize))
            Invoke(Form, "PrepareReport")
            Dim Preview = CType(Field(Form, "_FormPrintPreview"), _ReportSelectOptionForm)
            Dim Table = Preview._UserDataSetSelectOption.DataTable1
            Assert.Equal(2, Table.Rows.Count)
            Assert.Equal({"Encoder cable", "ELC-E03", "1", "$6,000", "$6,000", "Encoder cable 3 m"}, Table.Rows(0).ItemArray)
            Assert.Equal("$97,000", Values("PanelAllPrice"))
            ' Printing on a printer the machine does not have fails before any page is sent; the print handlers show it.
            Assert.ThrowsAny(Of Exception)(
                Sub() Utility.TReportFile.PrintReport(Preview.ReportViewer1.LocalReport, Utility.TReportFile.TPaperSize.psA4, "NoSuchPrinter"))
            Preview.Dispose()
        End Using
    End Sub
End Class
