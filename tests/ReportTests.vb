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

    ''' <summary>
    ''' The project as FormMain's load reads it: a committed motor given by IDs, two factors with
    ''' their input values, a straight speed pattern of four rows, and the motor choice frame's
    ''' function, series, supply and range.
    ''' </summary>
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
        ' File > New through its own handler, so the next test in the shared collection starts
        ' from an empty project.
        Run(P.Main, "ActionMenuFileCreateExecute", Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>Opens the project as File > Open does after its dialog, and judges the committed motor.</summary>
    Private Function JudgedMotor() As TMotor
        ' The XML goes into the document LoadFromXML reads, so no file or dialog is involved.
        CType(Member(P.Main, "FXMLDocument"), Xml.XmlDocument).LoadXml(Project)
        Run(P.Main, "LoadFromXML")
        Dim Frame = CType(Member(P.Main, "FFrameChoiceMotor"), TFrameChoiceMotor)
        Dim Pattern = CType(Member(P.Main, "FrameInputPattern"), FrameInputPattern)
        ' Carry values are updated and the pattern recalculated before the motor is judged.
        Pattern.UpdateCarryValue()
        Pattern.Recalc()
        Dim Motor = P.Main.CommitMotor
        ' Every test that calls this helper stops here if the committed motor fails the judgement.
        Assert.True(Frame.AdjudicateMotor(Motor))
        Return Motor
    End Function

    <Fact>
    Public Sub FiveReportsOfTheCommittedMotorAndTheirCsv()
        ' Q is the query every PrintData builder below reads from.
        Dim Motor = JudgedMotor(), Q = P.Main.ADOQueryMotor
        Assert.Equal("LX1A10NS", Motor.Model)
        Dim Summary = PrintData.TPrintData.GetSummuryData(Q, Motor, 0.01, "10")
        Assert.Equal("LX1A10NS", Summary.Header("MotorNumber"))
        Assert.Equal("30.3712", Summary.Header("EffectiveTorquePercent"))
        Assert.Equal("-", Summary.Header("ExternalResistor"))
        ' The summary body holds one row per factor, table first, then ball screw.
        Assert.Equal({"Table", "Ball screw"}, Summary.Body.ConvertAll(Function(R) R("FactorName")).ToArray)
        Dim Pattern = PrintData.TPrintData.GetDrivePatternData(Q)
        Assert.Equal(5, Pattern.Body.Count)
        Assert.Equal("3000.0000", Pattern.Body(2)("Value2"))
        ' The project's Straight pattern behaviour comes back as ptStraight.
        Assert.Equal(FormMain.TPatternType.ptStraight, CType(P.Main.GetDrivePatternType, FormMain.TPatternType))
        Dim Block = PrintData.TPrintData.GetBlockData(Q)
        Assert.Equal("0.5058 kg・cm2", Block.Body(1)("JLout"))
        Dim Torque = PrintData.TPrintData.GetTorqueData(Q, Motor)
        Assert.Equal(4, Torque.Body.Count)
        Assert.Equal("0.2009", Torque.Body(0)("IntervalTorque"))
        Assert.Equal("0.0972", Torque.Footer("EffectiveTorque"))
        Dim Discharge = PrintData.TPrintData.GetDischargeData(Q, Motor)
        ' Four behaviours match the torque report's four rows, and the discharge load factor is
        ' zero for this pattern.
        Assert.Equal({"Forward", "Forward", "Forward", "Stop"}, Discharge.Body.ConvertAll(Function(R) R("Behavior")).ToArray)
        Assert.Equal("0", Discharge.Footer("DischargeLoadFactor"))

        ' The torque CSV as the print menu writes it: header, one body line a row, footer.
        Dim Template = PrintData.TTemplate.GetTorqueCSVTemplate(Q), CSV As New TCSVTemplate
        CSV.Add(Template.Header, Torque.Header)
        Torque.Body.ForEach(Sub(R) CSV.Add(Template.Body, R))
        CSV.Add(Template.Footer, Torque.Footer)
        Dim Lines = SaveAndRead(CSV)
        ' Blank lines are dropped when the file is read, so this count holds only non-empty lines.
        Assert.Equal(8, Lines.Length)
        Assert.Equal("Row 0,0.1000,0.0000,3000.0000,30000.0000,Forward,0.0173,0.1749,0.0087,0.0000,0.2009", Lines(1))
        Assert.Equal("Effective torque,0.0972,Load factor,30.3712", Lines(5))
    End Sub

    ''' <summary>
    ''' SaveToFile takes a dialog and writes to its FileName, so the dialog here only carries a
    ''' temporary file name.
    ''' </summary>
    Private Shared Function SaveAndRead(CSV As TCSVTemplate) As String()
        Dim Name = IO.Path.GetTempFileName
        Using Dialog As New SaveFileDialog With {.FileName = Name}
            CSV.SaveToFile(Dialog)
        End Using
        Dim Bytes = IO.File.ReadAllBytes(Name)
        IO.File.Delete(Name)
        ' The file must start with the UTF-8 byte order mark; it is skipped before decoding.
        Assert.Equal(New Byte() {&HEF, &HBB, &HBF}, New Byte() {Bytes(0), Bytes(1), Bytes(2)})
        ' vbCrLf comes before vbLf among the separators, so a CRLF ending counts as one break and
        ' not as a break plus an empty line.
        Return Text.Encoding.UTF8.GetString(Bytes, 3, Bytes.Length - 3).Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    <Fact>
    Public Sub CsvTemplateFillsEachPlaceholderAndLeavesUnknownOnesEmpty()
        Dim CSV As New TCSVTemplate
        ' Waout still picks up the WAout entry although the dictionary is case-sensitive, A filled
        ' twice gives "xx", and Missing, which has no entry, leaves nothing between ";" and ".".
        CSV.Add("{[%]Waout[%]};{[%]JLout[%]}|{[%]A[%]}{[%]A[%]};{[%]Missing[%]}.",
                New Dictionary(Of String, String) From {{"WAout", "1 kg"}, {"JLout", "2"}, {"A", "x"}})
        Assert.Equal({"1 kg;2|xx;."}, SaveAndRead(CSV))
    End Sub

    <Fact>
    Public Sub OptionListOfTheCommittedMotorWithItsTotal()
        JudgedMotor()
        Dim Detail = CType(Member(P.Main, "FrameSelectOptionDetail"), FrameSelectOptionDetail)
        ' Values ignores case, so the keys GetPrinterValue writes can be looked up as
        ' PanelAllPrice whatever their case.
        Dim Values As New Dictionary(Of String, String)(StringComparer.CurrentCultureIgnoreCase), Rows As New List(Of Dictionary(Of String, String))
        ' The comma in the remark is read back whole from the saved CSV further down.
        Detail.MemoComment.Text = "Cable, 3 m"
        Detail.GetPrinterValue(Values, Rows)
        Using Form As New TFormPrinterSelectOption
            Form.Init(P.Main.ADOQueryMotor, Values, Rows)
            Assert.Equal(2, Form.ComboBoxSelectPaperSize.Items.Count)
            Assert.Equal("Letter", Form.ComboBoxSelectPaperSize.Items(1))
            Form.ComboBoxSelectPaperSize.SelectedIndex = 1
            Assert.Equal(Utility.TReportFile.TPaperSize.psLetter, Utility.TPrinterUtility.GetPageSize(Form.ComboBoxSelectPaperSize))
            ' PrepareReport fills the preview form held in _FormPrintPreview; the test disposes
            ' that form itself.
            Run(Form, "PrepareReport")
            Dim Preview = CType(Member(Form, "_FormPrintPreview"), _ReportSelectOptionForm)
            Dim Table = Preview._UserDataSetSelectOption.DataTable1
            Assert.Equal(2, Table.Rows.Count)
            ' One 3 m encoder cable at $6,000 gives a $6,000 subtotal.
            Assert.Equal({"Encoder cable", "ELC-E03", "1", "$6,000", "$6,000", "Encoder cable 3 m"}, Table.Rows(0).ItemArray)
            Assert.Equal("$97,000", Values("PanelAllPrice"))
            Preview.Dispose()

            ' Save CSV: every line reads back as CSV, the item lines with the header's six columns and the shown
            ' prices, a title and a comment with commas whole.
            Form.EditInputTitle.Text = "Line A, plant 7"
            Dim Name = IO.Path.Combine(IO.Path.GetTempPath, Guid.NewGuid.ToString & ".csv")
            Form.SaveDialogCsv.FileName = Name
            ' The click's modal windows are answered with Save or OK, and the save dialog keeps
            ' the file name set above.
            Answering(Sub() Run(Form, "ButtonSaveCsvClick", Nothing, EventArgs.Empty))
            Dim Lines As New List(Of String())
            ' Quoted fields are parsed as such, so commas inside the title or the remark stay in
            ' one field.
            Using Reader As New FileIO.TextFieldParser(Name, Text.Encoding.UTF8) With {.Delimiters = {","}, .HasFieldsEnclosedInQuotes = True}
                While Not Reader.EndOfData
                    Lines.Add(Reader.ReadFields)
                End While
            End Using
            IO.File.Delete(Name)
            ' The first field of each line reads title, series, type, item header, four item
            ' lines, total and remarks.
            Assert.Equal({"Line A, plant 7", "Series", "Type", "Item", "Motor", "Amplifier", "Encoder cable", "Motor cable", "Total", "Remarks"},
                         Lines.ConvertAll(Function(L) L(0)).ToArray)
            Assert.All(Lines.GetRange(3, 6), Sub(L) Assert.Equal(6, L.Length))
            ' The motor line must show the same price and subtotal as the detail frame's panels.
            Assert.Equal({"Motor", "LX1A10NS", "1", Detail.PanelMotorPrice.Text, Detail.PanelMotorSubTotal.Text}, Lines(4).Take(5))
            Assert.Equal({"Encoder cable", "ELC-E03", "1", "$6,000", "$6,000", "Encoder cable 3 m"}, Lines(6))
            ' The total stands in the fifth field, under the subtotal column.
            Assert.Equal({"Total", "", "", "", "$97,000", ""}, Lines(8))
            Assert.Equal({"Remarks", "Cable, 3 m"}, Lines(9))
        End Using
    End Sub

    ''' <summary>The debug window's Save (Shift-JIS) after Carry values, Interval torques and Chosen motor values of the
    ''' committed motor, whose texts hold the units: the file reads back whole.</summary>
    <Fact>
    Public Sub DebugTextOfTheCommittedMotorSavesWhole()
        JudgedMotor()
        ' Each menu handler runs as if chosen by the user, with no sender, and appends its text to
        ' the debug window's memo.
        For Each Menu In {"ActionMenuOptionCarryValueExecute", "ActionMenuOptionDrivePatternExecute", "ActionMenuOptionCommitMotorValueExecute"}
            Run(P.Main, Menu, Nothing, EventArgs.Empty)
        Next
        Dim Memo = CType(Member(P.Main.TFormDebug, "Memo1"), TextBox), Name = IO.Path.Combine(IO.Path.GetTempPath, Guid.NewGuid.ToString & ".txt")
        ' The save dialog gets its file name in advance, so the answered dialog writes to this
        ' temporary file.
        CType(Member(P.Main.TFormDebug, "SaveDialog1"), SaveFileDialog).FileName = Name
        Answering(Sub() Run(P.Main.TFormDebug, "Button2_Click", Nothing, EventArgs.Empty))
        ' When the bytes decode from Shift-JIS back to exactly the memo text, the unit characters
        ' came through the save whole.
        Assert.Equal(Memo.Text, Text.Encoding.GetEncoding("Shift-JIS").GetString(IO.File.ReadAllBytes(Name)))
        IO.File.Delete(Name)
        ' The debug window is closed so that it does not stay open into the next test.
        P.Main.TFormDebug.Close()
    End Sub
End Class
