Imports Elvira

''' <summary>
''' The option tab (search or direct input, option detail with its prices, connection diagram), a
''' committed motor on the option and CAD pages, and the CAD page's links, through the frames that
''' FormMain holds and the handlers it joins to their buttons. Each test ends with the program's own
''' New project and drops the option and CAD motors it chose.
''' </summary>
<Collection("Program")>
Public Class OptionTests
    Implements IDisposable

    Private ReadOnly P As ProgramFixture
    Private ReadOnly Series As FrameSelectOptionSeries
    Private ReadOnly Detail As FrameSelectOptionDetail

    Public Sub New(P As ProgramFixture)
        Me.P = P
        Series = CType(Member(P.Main, "FrameSelectOptionSeries"), FrameSelectOptionSeries)
        Detail = CType(Member(P.Main, "FrameSelectOptionDetail"), FrameSelectOptionDetail)
        P.Main.TabControlMenu.SelectedIndex = 1
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Run(P.Main, "ActionMenuFileCreateExecute", Nothing, EventArgs.Empty)
        SetMember(P.Main, "FOptionMotor", Nothing)
        SetMember(P.Main, "FCadMotor", Nothing)
        P.Main.TabControlMenu.SelectedIndex = 0
    End Sub

    ' A user's choice in a combo: the selection, then the event the program handles.
    Private Shared Sub Pick(Combo As ComboBox, Index As Integer)
        Combo.SelectedIndex = Index
        Run(Combo, "OnSelectionChangeCommitted", EventArgs.Empty)
    End Sub

    Private Function Box(Panel As Panel, Slot As Integer) As FrameSelectOptionDetail.TOptionSelectGroupBox
        Return CType(Panel.Controls(Panel.Name & "_GBox_" & Slot), FrameSelectOptionDetail.TOptionSelectGroupBox)
    End Function

    Private Sub DirectInput(Motor As String, Amp As String, Radio As Integer)
        Series.EditDIMotorModel.Text = Motor
        Series.EditDIAmpModel.Text = Amp
        CType(Series.RadioGroupAmp.Controls(Radio), RadioButton).Checked = True
    End Sub

    <Fact>
    Public Sub SearchedMotorReachesTheDetailWhoseTotalFollowsQuantitiesAndOptions()
        ' Function 2 lists its own series; function 1, series 2 (LX2) finds LX2B20NS with SDB20.
        Series.ComboBoxMotorFunction.SelectedIndex = 1
        Assert.Equal({"MX1 series", "MX1G series"}, Series.ComboBoxMotorSeries.Items.Cast(Of String)().ToArray())
        Series.ComboBoxMotorFunction.SelectedIndex = 0
        Pick(Series.ComboBoxMotorSeries, 1)
        Assert.Equal("LX2B20NS", Series.StaticTextMotorNumber.Text)
        Assert.Equal("$42,000", Series.StaticTextMotorPrice.Text)
        Assert.Equal("$54,000", Series.StaticTextAmpPrice.Text)

        Series.ButtonSelectOption.PerformClick()
        Assert.True(Detail.Visible)
        ' Motor, amplifier, 3 m encoder cable with battery box, motor cable and battery.
        Assert.Equal("$112,000", Detail.PanelAllPrice.Text)
        Pick(Detail.ComboBoxMotorQty, 2)
        Assert.Equal("$154,000", Detail.PanelAllPrice.Text)
        Pick(Detail.ComboBoxAmpQty, 2)
        Assert.Equal("$208,000", Detail.PanelAllPrice.Text)
        Pick(Box(Detail.PanelSoftware, 0).FComboBoxPriceNumber, 1)
        Assert.Equal("$223,000", Detail.PanelAllPrice.Text)
        Pick(Box(Detail.PanelRS232C, 0).FComboBoxPriceNumber, 1)
        Assert.Equal("$227,000", Detail.PanelAllPrice.Text)
        Pick(Box(Detail.PanelPowerBox, 1).FComboBoxPriceNumber, 2)
        Assert.Equal("ELF-2A10", Box(Detail.PanelPowerBox, 1).PartsName)
        Assert.Equal("$243,000", Detail.PanelAllPrice.Text)

        ' What Clear does once the user says yes; then Return goes back to the search.
        Detail.Init()
        Assert.Equal("$112,000", Detail.PanelAllPrice.Text)
        Detail.ButtonReturn.PerformClick()
        Assert.True(Series.Visible)
        Assert.False(Detail.Visible)
    End Sub

    <Fact>
    Public Sub DirectInputPricesAGoodPairAndSelectsIt()
        Series.ButtonDirectInput.PerformClick()
        DirectInput("lx1a10nk", "SDA10", 0)
        Series.ButtonDISelectPrice.PerformClick()
        Assert.Equal("LX1A10NK", Series.EditDIMotorModel.Text)
        Assert.True(Series.ButtonDISelectOption.Enabled)
        Series.ButtonDISelectOption.PerformClick()
        Assert.Equal("LX1A10NK", Detail.PanelMotorNumber.Text)
        ' Incremental encoder: plain encoder and motor cables, no battery.
        Assert.Equal("$99,000", Detail.PanelAllPrice.Text)
        Assert.False(Detail.CheckBoxBatteryFolder.Enabled)
    End Sub

    ' Radio 0 = 1-phase 100 V, 1 = 1-phase 200 V, 2 = 3-phase 200 V.
    <Theory>
    <InlineData("XX100", "SDB20", 1, OptionChoice.TSelectOptionError.oeNotFoundMotor)>
    <InlineData("LX2B20NS", "SDX99", 1, OptionChoice.TSelectOptionError.oeNotFoundApm)>
    <InlineData("LX2B20NS", "SDA05", 0, OptionChoice.TSelectOptionError.oeIllegalParing)>
    <InlineData("LX2B20NS", "SDB20", 0, OptionChoice.TSelectOptionError.oe200V)>
    <InlineData("LX1A02NS", "SDA05", 1, OptionChoice.TSelectOptionError.oe100V)>
    <InlineData("LX2B75NS", "SDB75", 1, OptionChoice.TSelectOptionError.oeThree200V)>
    <InlineData("LX2B20NS", "SDB20", 2, OptionChoice.TSelectOptionError.oeHaploid100V)>
    Public Sub DirectInputCheckNamesTheFirstFault(Motor As String, Amp As String, Radio As Integer, Expected As OptionChoice.TSelectOptionError)
        Series.ButtonDirectInput.PerformClick()
        DirectInput(Motor, Amp, Radio)
        Assert.Equal(Expected, Series.CheckError())
        Assert.Equal(Expected = OptionChoice.TSelectOptionError.oeNONE, Series.ButtonDISelectOption.Enabled)
    End Sub

    <Fact>
    Public Sub ConnectorKitAndBatteryBoxSwapTheCableParts()
        Pick(Series.ComboBoxMotorSeries, 1)
        Series.ButtonSelectOption.PerformClick()
        ' Connector kit: its only length is "-"; ELK-EB 4,500 + ELK-MS 2,500 replace 9,000 + 5,000.
        Pick(Detail.ComboBoxCableConector, 1)
        Assert.Equal("-", Detail.ComboBoxCableLength.Text)
        Assert.Equal("ELK-EB", Box(Detail.PanelCable, 0).PartsName)
        Assert.Equal("$105,000", Detail.PanelAllPrice.Text)
        ' Without the battery box: ELK-E 3,000 and no battery.
        Detail.CheckBoxBatteryFolder.Checked = False
        Assert.Equal("ELK-E", Box(Detail.PanelCable, 0).PartsName)
        Assert.Equal("$101,500", Detail.PanelAllPrice.Text)
        Dim Picture = Function()
                          Using M As New IO.MemoryStream
                              Series.ImageMotor.Image.Save(M, Drawing.Imaging.ImageFormat.Png)
                              Return M.ToArray
                          End Using
                      End Function
        Dim SeriesPicture = Picture()
        ' The project keeps that choice: File > Save, File > New, then the saved file's load.
        Dim FileName = IO.Path.Combine(IO.Path.GetTempPath(), "elvira-battery-box.pmb")
        SetMember(P.Main, "FConfigFileName", FileName)
        Run(P.Main, "ActionMenuFileSaveExecute", Nothing, EventArgs.Empty)
        Run(P.Main, "ActionMenuFileCreateExecute", Nothing, EventArgs.Empty)
        CType(Member(P.Main, "FXMLDocument"), Xml.XmlDocument).Load(FileName)
        IO.File.Delete(FileName)
        Assert.True(CBool(Run(P.Main, "LoadFromXML")))
        Assert.Equal(SeriesPicture, Picture())
        Assert.False(Detail.CheckBoxBatteryFolder.Checked)
        Assert.Equal("$101,500", Detail.PanelAllPrice.Text)
        Pick(Detail.ComboBoxCableConector, 0)
        Assert.Equal("$112,000", Detail.PanelAllPrice.Text)
    End Sub

    <Fact>
    Public Sub ConnectionDiagramOpensWithTheMotorsPicture()
        Series.ButtonSelectOption.PerformClick()
        Detail.ButtonConnectImage.PerformClick()
        Dim Diagram As TForrenbeBexOptionImage = Application.OpenForms.OfType(Of TForrenbeBexOptionImage)().Single()
        Assert.NotNull(Diagram.ImageConnect.Image)
        Diagram.ButtonClose.PerformClick()
        Assert.Empty(Application.OpenForms.OfType(Of TForrenbeBexOptionImage)())
    End Sub

    <Fact>
    Public Sub CommittedMotorOpensTheDetailAndTheCadPageUntilReleased()
        Dim Cad As FramePowerParts = CType(Member(P.Main, "FramePowerParts"), FramePowerParts)
        ' Entering the motor tab loads the detail frame before any commit; the Select button does too.
        Series.ButtonSelectOption.PerformClick()
        P.Main.SetCommitMotor(Series.GetData())
        Assert.True(Detail.Visible)
        Assert.False(Detail.ButtonReturn.Enabled)
        Assert.Equal("$91,000", Detail.PanelAllPrice.Text)
        P.Main.TabControlMenu.SelectedIndex = 2
        Assert.True(Cad.Visible)
        Assert.False(Cad.ButtonReturn.Enabled)
        Assert.Equal("LX1A02NS", Cad.TextBoxMotorNumber.Text)

        P.Main.FrameChoiceMotorButtonMotorCommitOnClick(Nothing)
        Assert.Null(P.Main.CommitMotor)
        Assert.True(CType(Member(P.Main, "FrameSelectPowerParts"), FrameSelectPowerParts).Visible)
        P.Main.TabControlMenu.SelectedIndex = 1
        Assert.True(Series.Visible)
        Assert.True(Detail.ButtonReturn.Enabled)
    End Sub

    <Fact>
    Public Sub CadPageLooksUpTheLinksOfMotorAndAmplifier()
        Dim Cad As FramePowerParts = CType(Member(P.Main, "FramePowerParts"), FramePowerParts)
        Dim Search As FrameSelectPowerParts = CType(Member(P.Main, "FrameSelectPowerParts"), FrameSelectPowerParts)
        P.Main.TabControlMenu.SelectedIndex = 2
        Pick(Search.ComboBoxMotorSeries, 1)
        Search.ButtonSelectOption.PerformClick()
        Assert.True(Cad.Visible)
        Assert.Equal("LX2B20NS", Cad.TextBoxMotorNumber.Text)
        Assert.Equal("SDB20", Cad.TextBoxAmpNumber.Text)
        Assert.True(Cad.ButtonPcomMotor.Enabled)
        Assert.True(Cad.ButtonPcomAmp.Enabled)
        ' The amplifier's link, with the English language appended, is what its button opens.
        Assert.Equal("https://cad.example.com/amplifier?lina=SDB20&language=en", Run(Cad, "_ModifyURLToSelectedLanguage", Member(Cad, "FAmpURL")))
        Cad.ButtonReturn.PerformClick()
        Assert.True(Search.Visible)

        ' The page's state with the second function's second series comes back after Init.
        Search.ComboBoxMotorFunction.SelectedIndex = 1
        Pick(Search.ComboBoxMotorSeries, 1)
        Dim Outputs = Search.ComboBoxOutput.Items.Cast(Of Object).ToArray
        Dim Doc As New Xml.XmlDocument
        Dim Node = CType(Doc.AppendChild(Doc.CreateElement("PowerParts")), Xml.XmlElement)
        Search.SaveStatus(Node, Doc)
        Search.Init()
        Search.SetStatus(Node)
        Assert.Equal({1, 1}, {Search.ComboBoxMotorFunction.SelectedIndex, Search.ComboBoxMotorSeries.SelectedIndex})
        Assert.Equal(Outputs, Search.ComboBoxOutput.Items.Cast(Of Object).ToArray)
        Search.Init()
    End Sub
End Class
