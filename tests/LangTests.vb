Imports System.Data
Imports System.Drawing
Imports System.Linq
Imports System.Text.RegularExpressions
Imports Elvira
Imports Lang = Elvira.Utility.TUserLanguage

''' <summary>
''' The language switch: the Japanese and Chinese databases the program opens after the switch, their texts and
''' font, and the element tabs, which show the block names as text in those languages.
''' The program's language is set back to what it was after each test.
''' </summary>
<Collection("Program")>
Public Class LangTests
    Private ReadOnly P As ProgramFixture

    Public Sub New(P As ProgramFixture)
        Me.P = P
    End Sub

    ''' <summary>A query on the database the program opens for Language, as SetADOConnectionString sets it (the
    ''' connection of the program's own OleDb type).</summary>
    Private Function QueryFor(Language As Lang.TUserLanguageType) As TADOQuery
        Dim Saved = Lang.UserLanguageType, Conn As Object = Activator.CreateInstance(P.Main.ADOConnection.GetType())
        Lang.UserLanguageType = Language
        Try
            Utility.TUserLanguage.SetADOConnectionString(Conn, Activator.CreateInstance(P.Main.ADOConnection.GetType()))
        Finally
            Lang.UserLanguageType = Saved
        End Try
        Return New TADOQuery(Conn)
    End Function

    Private Shared Function Messages(Q As TADOQuery) As Dictionary(Of Integer, String)
        Q.DatasetClear()
        Q.SQLClear()
        Q.SQL = "select msg_cd, msg_value from s_message"
        Q.SetAdapter()
        Q.Open()
        Dim D As New Dictionary(Of Integer, String)
        For Each R As DataRow In Q.DataTable.Rows
            D(CInt(R("msg_cd"))) = If(IsDBNull(R("msg_value")), "", CStr(R("msg_value")))
        Next
        Return D
    End Function

    <Theory>
    <InlineData(Lang.TUserLanguageType.ultJapanese, "ファイル(&F)", "モーター選択", "IPAPGothic", 128)>
    <InlineData(Lang.TUserLanguageType.ultChinese, "文件(&F)", "电机选择", "WenQuanYi Micro Hei", 134)>
    Public Sub TheLanguageDatabaseHasItsTextsAndFont(Language As Lang.TUserLanguageType, MenuFile As String, MotorTab As String, Font As String, Charset As Integer)
        Dim Q = QueryFor(Language)
        Assert.Equal(MenuFile, Utility.TDbResource.GetMessage(Q, "main_window", "MenuFile"))
        Assert.Equal(MotorTab, Utility.TDbResource.GetMessage(Q, "1", "TabPageChoiceMotor"))
        Dim Config = Utility.TDbResource.GetConfig(Q)
        Assert.Equal(Font, Config.FontName)
        Assert.Equal(Charset, Config.FontCharset)
    End Sub

    ''' <summary>Every translated row keeps the English row's format placeholders (%s, %%s, %d, {0}, the CSV
    ''' templates' keys), its accelerator, the file filters' bars and patterns, the CSV commas, the line breaks and
    ''' the leading and trailing spaces that the code joins texts with.</summary>
    <Fact>
    Public Sub TranslationsKeepEveryPlaceholderOfTheEnglishText()
        Dim Keep As New Regex("%%s|%s|%d|\{\d\}|\{\[%\]\w+\[%\]\}|&(?=\w)|\||\*\.[\w*]+|\r\n|,|^\s+|\s+$")
        Dim Tokens = Function(S As String) String.Join(" ", Keep.Matches(S).Cast(Of Match).Select(Function(M) M.Value))
        Dim English = Messages(QueryFor(Lang.TUserLanguageType.ultEnglish))
        For Each Language In {Lang.TUserLanguageType.ultJapanese, Lang.TUserLanguageType.ultChinese}
            Dim Other = Messages(QueryFor(Language))
            Assert.Equal(English.Keys.OrderBy(Function(K) K), Other.Keys.OrderBy(Function(K) K))
            For Each Row In English
                Assert.True(Tokens(Row.Value) = Tokens(Other(Row.Key)), Language.ToString & " msg_cd " & Row.Key & ": " & Other(Row.Key))
            Next
            Assert.NotEqual(English(12), Other(12))
        Next
    End Sub

    ''' <summary>In Japanese and Chinese the element tabs on the left show the block name drawn upright along the
    ''' tab (in English they show pictures); an unselected tab, as narrow as the tab strip, must show it too.</summary>
    <Fact>
    Public Sub ElementTabsDrawTheBlockNameAlongTheTab()
        Dim Factors = CType(Member(P.Main, "FrameChoiceFactor"), FrameChoiceFactor)
        Dim Tabs = Factors.TabControlBlock, Page = Tabs.TabPages(1), SavedText = Page.Text, Saved = Lang.UserLanguageType
        Dim Picture As New Bitmap(16, 90)
        Dim G = Graphics.FromImage(Picture)
        G.Clear(Color.White)
        Page.Text = "Rotary load"
        Lang.UserLanguageType = Lang.TUserLanguageType.ultJapanese
        Try
            Run(Factors, "TabControlBlock_DrawItem", Tabs, New DrawItemEventArgs(G, Tabs.Font, New Rectangle(0, 0, 16, 90), 1, DrawItemState.None))
        Finally
            Lang.UserLanguageType = Saved
            Page.Text = SavedText
        End Try
        Dim Inked As Integer, Top As Integer = 90, Bottom As Integer
        For Y As Integer = 0 To 89
            For X As Integer = 0 To 15
                If Picture.GetPixel(X, Y).GetBrightness < 0.5 Then Inked += 1 : Top = Math.Min(Top, Y) : Bottom = Y
            Next
        Next
        Assert.True(Inked > 20, "ink " & Inked)
        Assert.True(Bottom - Top > 40, "the text runs along the tab: " & Top & ".." & Bottom)
    End Sub
End Class
