' Shared helpers for a WinForms application whose settings live in an INI file under a per-user
' data folder. That file is reached through IIniFile, whose TIniFileImpl forwards each call to
' TMemIniFile and the Windows profile API. TUserLanguage holds the language, read from that file
' or taken from the system locale, and uses it to pick fonts, the picture folder and the localized
' Access database, while TDbResource reads configuration rows and messages through TADOQuery.
' TFormater keeps one shared instance, built by Init, whose Input and Output formatters parse and
' format numbers. Other helpers fill control text, show a wait cursor, run VBScript, list printers
' and print local reports page by page. Option Compare Text makes every string = and Select Case
' below case-insensitive.
Option Compare Text
Imports System.Collections.Specialized
Imports System.Runtime.InteropServices

Public Class Utility

  ''' <summary>
  ''' Walks CC's child controls depth-first and sets the Text of each Button, Label, GroupBox,
  ''' CheckBox or RadioButton from the entry in Str keyed by the control's Name. A control is
  ''' changed only when its name has exactly one value; a missing name (GetValues returns Nothing)
  ''' or a name with two or more values leaves the text as it was.
  ''' </summary>
  Public Shared Sub AutoPaster(Str As NameValueCollection, CC As Control)
    For i As Integer = 0 To CC.Controls.Count - 1
      Dim cntr As Control = CC.Controls(i)
      If TypeOf cntr Is Control Then
        If TypeOf cntr Is Button _
        Or TypeOf cntr Is Label _
        Or TypeOf cntr Is GroupBox _
        Or TypeOf cntr Is CheckBox _
        Or TypeOf cntr Is RadioButton _
        Then
          If Not IsNothing(Str.GetValues(cntr.Name)) Then
            Dim Cs As String() = Str.GetValues(cntr.Name)
            If Cs.Count = 1 Then
              For Each d As String In Cs
                cntr.Text = d
              Next
            End If
          End If
        End If
      End If
      ' Recursion runs for any control that has children, whatever its type, so buttons inside a
      ' Panel or a GroupBox are reached as well.
      If (cntr.Controls.Count > 0) Then
        AutoPaster(Str, cntr)
      End If
    Next
  End Sub

  ''' <summary>
  ''' The returned object is a TCursorHourGlass typed as its charting Cursor base, so the wait
  ''' cursor is already on when this returns. Callers restore the old cursor by disposing it through
  ''' IDisposable.
  ''' </summary>
  Public Function CreateCursorHourGlass(Cursor As Cursor, cnt As Control) As System.Windows.Forms.DataVisualization.Charting.Cursor
    Dim C As New TCursorHourGlass(Cursor, cnt)
    CreateCursorHourGlass = C
  End Function

  Public Class TUtility
    ''' <summary>
    ''' Hands a file or URL to the desktop's handler. Mono runs none itself, so there it goes to xdg-open.
    ''' </summary>
    Shared Sub ShellExecute(Target As String)
      Try
        Process.Start(Target)
      Catch ex As System.ComponentModel.Win32Exception When Environment.OSVersion.Platform = PlatformID.Unix
        Process.Start("xdg-open", """" & Target & """")
      End Try
    End Sub
    Shared Function ChangeReturn(S As String) As String
      Dim _S As String = ""
      _S = S
      ChangeReturn = _S
    End Function
    ''' <summary>
    ''' Upper-cases and trims S, then keeps only the runs of A–Z and 0–9 and joins them. For
    ''' example, "ab-12 c" becomes "AB-12 C" and then "AB12C". Accented letters and other non-ASCII
    ''' characters are dropped even after UCase.
    ''' </summary>
    Shared Function Sanitizing(S As String) As String
      Dim SS As String = ""
      Dim ST As String = ""
      ST = UCase(Trim(S))
      Dim RegEx As New System.Text.RegularExpressions.Regex("[A-Z0-9]+")
      Dim mc As System.Text.RegularExpressions.MatchCollection
      mc = RegEx.Matches(ST)
      For Each ms As System.Text.RegularExpressions.Match In mc
        SS = SS & ms.Groups(0).Value
      Next
      Sanitizing = SS
    End Function
    Shared Sub ClearList(Of T)(ByVal List As List(Of T))
      For i As Integer = 0 To List.Count - 1
      Next
      List.Clear()
    End Sub
    ''' <summary>
    ''' Rounds away from zero at iDigits decimals: 1.231 with 2 gives Ceiling(123.1)/100 = 1.24, and
    ''' -1.231 gives Floor(-123.1)/100 = -1.24. A negative iDigits works on tens, hundreds and so
    ''' on, because the coefficient becomes a fraction.
    ''' </summary>
    Shared Function ToRoundUp(ByVal dValue As Double, ByVal iDigits As Integer) As Double
      Dim dCoef As Double
      dCoef = Math.Pow(10, iDigits)
      If dValue > 0 Then
        Return Math.Ceiling(dValue * dCoef) / dCoef
      Else
        Return Math.Floor(dValue * dCoef) / dCoef
      End If
    End Function
  End Class

  Public Class TConfigFile
    Enum TSaveDirType
      sdRoot
      sdCustomFactor
    End Enum
    Shared Function GetConfigFile(SaveDirType As TSaveDirType) As IIniFile
      Dim C As New TIniFileImpl(GetFileName(SaveDirType))
      GetConfigFile = C
    End Function
    Shared Function GetConfigFile(FileName As String) As IIniFile
      Dim C As New TIniFileImpl(FileName)
      GetConfigFile = C
    End Function
    ''' <summary>
    ''' Builds the INI path as the chosen data folder plus the executable's name with ".ini"; for an
    ''' executable App.exe this is Dir\App.ini. sdCustomFactor selects the custom-factor folder, and
    ''' every other value selects the software-data folder.
    ''' </summary>
    Shared Function GetFileName(SaveDirType As TSaveDirType) As String
      Dim Dir As String
      If SaveDirType = TSaveDirType.sdCustomFactor Then
        Dir = TSpecialFolder.GetCustomFactor()
      Else
        Dir = TSpecialFolder.GetSoftwareData()
      End If
      ' If the folder cannot be created, the user sees a message box, but the path is still
      ' returned; later reads then get their defaults, and writes fail inside the profile API.
      If Not System.IO.Directory.Exists(Dir) Then
        Try
          System.IO.Directory.CreateDirectory(Dir)
        Catch ex As Exception
          MsgBox("Can not create folder. " + Dir)
        End Try
      End If
      Dim f As String
      f = System.IO.Path.GetFileNameWithoutExtension(System.Windows.Forms.Application.ExecutablePath) & ".ini"
      GetFileName = Dir + "\" + f
    End Function
  End Class
  ''' <summary>
  ''' Abstraction over INI access used by TFormater and TDirectoryConfig. Get_ exposes the
  ''' underlying TMemIniFile for code that needs it directly, such as TUserLanguage.Load and Save.
  ''' </summary>
  Public Interface IIniFile
    Function ReadInteger(Section As String, Ident As String, Dflt As Long) As Long
    Function ReadString(Section As String, Ident As String, Dflt As String) As String
    Sub WriteInteger(Section As String, Ident As String, Value As Long)
    Sub WriteString(Section As String, Ident As String, Value As String)
    Function Get_() As TMemIniFile
  End Interface

  Public Class TIniFileImpl
    Implements IIniFile
    Private FiniFile As TMemIniFile

    Public Sub New(Filename As String)
      FiniFile = New TMemIniFile(Filename)
    End Sub
    Function Get_() As TMemIniFile Implements IIniFile.Get_
      Get_ = FiniFile
    End Function
    Function ReadInteger(Section As String, Ident As String, Dflt As Long) As Long Implements IIniFile.ReadInteger
      Return FiniFile.ReadInteger(Section, Ident, Dflt)
    End Function
    Function ReadString(Section As String, Ident As String, Dflt As String) As String Implements IIniFile.ReadString
      Return FiniFile.ReadString(Section, Ident, Dflt)
    End Function
    Sub WriteInteger(Section As String, Ident As String, Value As Long) Implements IIniFile.WriteInteger
      FiniFile.WriteInteger(Section, Ident, Value)
    End Sub
    Sub WriteString(Section As String, Ident As String, Value As String) Implements IIniFile.WriteString
      FiniFile.WriteString(Section, Ident, Value)
    End Sub
  End Class

  ''' <summary>
  ''' Reads and writes go straight to the file through the profile API; nothing is held in
  ''' memory, so there is nothing to flush.
  ''' </summary>
  Public Class TMemIniFile
    Private _FileName As String
    Public Sub New(FileName As String)
      _FileName = FileName
    End Sub
    Function ReadInteger(Section As String, Ident As String, Dflt As Long) As Long
      Return GetPrivateProfileInt(Section, Ident, Dflt, _FileName)
    End Function
    Function ReadString(Section As String, Ident As String, Dflt As String) As String
      ' The profile API fills at most this 260-character buffer, so a longer stored value comes
      ' back cut short. When the key is missing, Dflt is copied instead.
      Dim RS As New System.Text.StringBuilder(260)
      Dim ReadStr As String
      GetPrivateProfileString(Section, Ident, Dflt, RS, RS.Capacity, _FileName)
      ReadStr = RS.ToString
      ReadString = ReadStr
    End Function
    Sub WriteString(Section As String, Ident As String, Value As String)
      WritePrivateProfileString(Section, Ident, Value, _FileName)
    End Sub
    Sub WriteInteger(Section As String, Ident As String, Value As Long)
      WritePrivateProfileString(Section, Ident, Value, _FileName)
    End Sub
  End Class

  ''' <summary>
  ''' Holds process-wide language and font state in shared fields. The language is set through Load
  ''' or UserLanguageType; font name, size and charset are set only by InitFormFont, so SetChartFont
  ''' and the FontName, FontSize and FontCharset properties return empty values until InitFormFont
  ''' has run.
  ''' </summary>
  Public Class TUserLanguage
    Enum TUserLanguageType
      ultNone = -1
      ultEnglish = 0
      ultJapanese = 1
      ultChinese = 2
    End Enum

    Private Shared FType As TUserLanguageType
    Private Shared FFontCharset As Integer
    Private Shared FFontName As String
    Private Shared FFontSize As Integer

    Const LOGPIXELSX As Integer = 88
    Const LOGPIXELSY As Integer = 90
    ''' <summary>
    ''' Returns 8 when the desktop reports more than 100 pixels per logical inch (for example 120)
    ''' and 9 otherwise, including 96 and the -1 error result from Are2. Every language branch
    ''' returns the same value.
    ''' </summary>
    Private Shared Function GetFontSize() As Integer
      Dim DefaultFontSize As Integer = 9
      If Are2() > 100 Then
        DefaultFontSize = 8
      End If

      If FType = TUserLanguageType.ultJapanese Then
        GetFontSize = DefaultFontSize
      ElseIf FType = TUserLanguageType.ultChinese Then
        GetFontSize = DefaultFontSize
      Else
        GetFontSize = DefaultFontSize
      End If
    End Function
    ''' <summary>
    ''' Reads the horizontal pixels per logical inch from the desktop window's device context and
    ''' releases the context before returning. Any runtime error jumps to L0 and yields -1.
    ''' </summary>
    Shared Function Are2() As Integer
      On Error GoTo L0
      Dim deskwin As Integer
      Dim mDc As Integer
      Dim mHPixels As Integer
      deskwin = GetDesktopWindow()
      mDc = GetDC(deskwin)
      mHPixels = GetDeviceCaps(mDc, LOGPIXELSX)
      ReleaseDC(deskwin, mDc)

      Are2 = mHPixels
      Exit Function
L0:
      Are2 = -1
    End Function

    Shared Property UserLanguageType As TUserLanguageType
      Set(value As TUserLanguageType)
        Set_Type(value)
      End Set
      Get
        Return Get_Type()
      End Get
    End Property
    Shared ReadOnly Property FontName As String
      Get
        Return FFontName
      End Get
    End Property
    Shared ReadOnly Property FontSize As Integer

      Get
        Return FFontSize
      End Get
    End Property
    Shared ReadOnly Property FontCharset As Integer
      Get
        Return FFontCharset
      End Get
    End Property
    Private Shared Function Get_Type() As TUserLanguageType
      Get_Type = FType
    End Function
    Private Shared Sub Set_Type(UserLanguageType As TUserLanguageType)
      FType = UserLanguageType
    End Sub
    ''' <summary>
    ''' Maps the user's default LCID to a language: one ID maps to Japanese, four map to Chinese,
    ''' and any other locale falls back to English. The result is never ultNone.
    ''' </summary>
    Shared Function SystemLanguage() As TUserLanguageType
      Dim l As Integer = GetUserDefaultLCID()
      If l = &H411 Then
        SystemLanguage = TUserLanguageType.ultJapanese
      ElseIf l = &H804 Then
        SystemLanguage = TUserLanguageType.ultChinese
      ElseIf l = &HC04 Then
        SystemLanguage = TUserLanguageType.ultChinese
      ElseIf l = &H1004 Then
        SystemLanguage = TUserLanguageType.ultChinese
      ElseIf l = &H404 Then
        SystemLanguage = TUserLanguageType.ultChinese
      Else
        SystemLanguage = TUserLanguageType.ultEnglish
      End If
    End Function

    ''' <summary>
    ''' Reads [UserLanguage] UserLanguageType with -1 as the default. A stored 0, 1 or 2 selects
    ''' English, Japanese or Chinese. A missing key, -1 or any other number uses the system locale
    ''' instead, so the stored type is never ultNone after Load.
    ''' </summary>
    Shared Sub Load(IniFile As TMemIniFile)
      Dim Lang As Long
      Lang = IniFile.ReadInteger("UserLanguage", "UserLanguageType", -1)
      If Lang <= 2 AndAlso Lang >= 0 Then
        Dim L As TUserLanguageType
        Select Case Lang
          Case 0
            L = TUserLanguageType.ultEnglish
          Case 1
            L = TUserLanguageType.ultJapanese
          Case 2
            L = TUserLanguageType.ultChinese
        End Select
        Set_Type(L)
      Else
        Set_Type(SystemLanguage())
      End If
    End Sub
    ''' <summary>
    ''' Writes the enum's numeric value (0, 1 or 2, or -1 for ultNone), which Load reads back.
    ''' Saving ultNone therefore makes the next Load fall back to the system locale.
    ''' </summary>
    Shared Sub Save(IniFile As TMemIniFile, UserLanguageType As TUserLanguageType)
      IniFile.WriteInteger("UserLanguage", "UserLanguageType", UserLanguageType)
    End Sub
    ''' <summary>
    ''' Stores the font settings in the shared fields first, then applies the same regular font to
    ''' the main form, its menu and its toolbar. FontCharset must fit in a Byte (0–255); a larger
    ''' value raises an OverflowException on the conversion below.
    ''' </summary>
    Shared Sub InitFormFont(FontCharset As Integer, FontName As String)
      FFontSize = GetFontSize()
      FFontCharset = FontCharset
      FFontName = FontName
      Dim FC As Byte
      FC = FFontCharset

      Formmain.Font = New System.Drawing.Font(FFontName, FFontSize, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, FC)
      Formmain.MainMenu1.Font = New System.Drawing.Font(FFontName, FFontSize, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, FC)
      Formmain.MainToolStrip.Font = New System.Drawing.Font(FFontName, FFontSize, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, FC)
    End Sub

    ''' <summary>
    ''' Uses the shared font set by InitFormFont and assumes the chart has at least one ChartArea
    ''' and one Title, because both are accessed at index 0.
    ''' </summary>
    Shared Sub SetChartFont(Chart As System.Windows.Forms.DataVisualization.Charting.Chart)
      Dim FontName As String = TUserLanguage.FontName
      Chart.ChartAreas(0).AxisX.TitleFont = New System.Drawing.Font(FontName, FontSize, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, FontCharset)
      Chart.ChartAreas(0).AxisY.TitleFont = New System.Drawing.Font(FontName, FontSize, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, FontCharset)
      Chart.Titles(0).Font = New System.Drawing.Font(FontName, FontSize, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, FontCharset)
    End Sub

    Shared Function ImageDir() As String
      Dim PictureDir As String = System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "picture")
      ' Paths end with a slash so a file name can be appended directly; ultNone and any other
      ' value use the English folder.
      If Get_Type() = TUserLanguageType.ultJapanese Then
        ImageDir = System.IO.Path.Combine(PictureDir, "ja/")
      ElseIf Get_Type() = TUserLanguageType.ultEnglish Then
        ImageDir = System.IO.Path.Combine(PictureDir, "en/")
      ElseIf Get_Type() = TUserLanguageType.ultChinese Then
        ImageDir = System.IO.Path.Combine(PictureDir, "cn/")
      Else
        ImageDir = System.IO.Path.Combine(PictureDir, "en/")
      End If
    End Function

    ''' <summary>
    ''' Fills {0} in the Jet 4.0 connection string with the database file chosen by language, taken
    ''' from the "db" folder under the startup path. ultNone and any other unmatched value use the
    ''' English file.
    ''' </summary>
    Shared Sub SetADOConnectionString(ADOConnection As System.Data.OleDb.OleDbConnection, PARTdataManagerConnection As System.Data.OleDb.OleDbConnection)
      Dim ConnectionStringFormat As String = ""

      Dim DBPath As String = System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "db")
      Dim MS3_1 As String = ""
      ConnectionStringFormat = _
              "Provider=Microsoft.Jet.OLEDB.4.0" +
              ";Data Source={0};" +
              "Persist Security Info=False;User ID=Admin;Jet OLEDB:Database Password=<DATABASE_PASSWORD>"
      If UserLanguageType = TUserLanguageType.ultJapanese Then
        MS3_1 = System.IO.Path.Combine(DBPath, "Renbebex3_1J.mdb")
        ADOConnection.ConnectionString = String.Format(ConnectionStringFormat, MS3_1)
      ElseIf UserLanguageType = TUserLanguageType.ultEnglish Then
        MS3_1 = System.IO.Path.Combine(DBPath, "Renbebex3_1E.mdb")
        ADOConnection.ConnectionString = String.Format(ConnectionStringFormat, MS3_1)
      ElseIf UserLanguageType = TUserLanguageType.ultChinese Then
        MS3_1 = System.IO.Path.Combine(DBPath, "Renbebex3_1Cn.mdb")
        ADOConnection.ConnectionString = String.Format(ConnectionStringFormat, MS3_1)
      Else
        MS3_1 = System.IO.Path.Combine(DBPath, "Renbebex3_1E.mdb")
        ADOConnection.ConnectionString = String.Format(ConnectionStringFormat, MS3_1)
      End If
    End Sub
  End Class

  Public Class TDbResource
    ''' <summary>
    ''' Plain holder for the values that GetConfig collects from s_config; the constructor only
    ''' copies its arguments.
    ''' </summary>
    Structure TDbConfig
      Public Sub New(
      UserFactorVisible As Boolean,
      MdbTrueApplicationVersion As String,
      FontCharset As Integer,
      FontName As String,
      DebugVisible As Boolean,
      MaxFactorCount As Integer,
      intProductType As Integer
      )
        Me.UserFactorVisible = UserFactorVisible
        Me.MdbTrueApplicationVersion = MdbTrueApplicationVersion
        Me.FontCharset = FontCharset
        Me.FontName = FontName
        Me.DebugVisible = DebugVisible
        Me.MaxFactorCount = MaxFactorCount
        Me.intProductType = intProductType
      End Sub
      Public UserFactorVisible As Boolean
      Public MdbTrueApplicationVersion As String
      Public FontCharset As Integer
      Public FontName As String
      Public DebugVisible As Boolean
      Public MaxFactorCount As Integer
      Public intProductType As Integer
    End Structure
    ''' <summary>
    ''' Runs SELECT * FROM s_config and dispatches each row on cfg_class. Numeric settings come from
    ''' cfg_value, converted to Integer, and the two text settings come from cfg_name. Keys that are
    ''' absent keep their defaults (False, 0 or an empty string), and if a key appears more than
    ''' once, the last row wins.
    ''' </summary>
    Shared Function GetConfig(Query As TADOQuery) As TDbConfig
      Dim D As TDbConfig
      Dim DebugVisible As Boolean
      Dim FontCharSet As Integer
      Dim A As String = ""
      Dim FontName As String
      Dim C As Integer
      Dim MaxConfigCount As Integer
      Dim UserFactorVisible As Boolean

      A = ""
      FontName = ""
      Query.DatasetClear()
      Query.SQLClear()
      Query.SQL = "SELECT * FROM s_config "
      Query.SetAdapter()
      Query.Open()

      For i As Integer = 0 To Query.DataTable.Rows.Count - 1
        Dim R As DataRow
        R = Query.DataTable.Rows(i)
        Dim Name As String
        Dim Value As Integer
        Dim T As Integer
        Name = R("cfg_class")
        Value = R("cfg_value")
        ' Because of Option Compare Text, a cfg_class written as "Debug_Mode" or "FONT_NAME"
        ' matches these cases too.
        Select Case Name
          Case "user_define_factor"
            If Value = 1 Then
              UserFactorVisible = True
            Else
              UserFactorVisible = False
            End If
          Case "debug_mode"
            If Value = 1 Then
              DebugVisible = True
            Else
              DebugVisible = False
            End If
          Case "font_charset"
            int32.TryParse(Value, T)
            FontCharSet = T
          Case "max_factor_count"
            int32.TryParse(Value, T)
            MaxConfigCount = T
          Case "product_type"
            C = Value
          Case "font_name"
            FontName = R("cfg_name").ToString
          Case "true_application_version"
            A = R("cfg_name").ToString
        End Select
      Next
      D = New TDbConfig(UserFactorVisible, A, FontCharSet, FontName, DebugVisible, MaxConfigCount, C)
      Return D
    End Function
    ''' <summary>
    ''' Looks up msg_value for a class and control pair. With no match it returns an empty string;
    ''' with several matches the last row read wins.
    ''' </summary>
    Shared Function GetMessage(Query As TADOQuery, ClassParam As String, ControlParam As String) As String
      Dim Msg As String = ""
      Query.DatasetClear()
      Query.SQLClear()
      Query.SQL = "select msg_value from s_message where msg_class=? and msg_control=?"
      Query.SetAdapter()
      ' OleDb binds ? placeholders by position, not by name, so these two Add calls must stay in
      ' the same order as msg_class and msg_control in the SQL.
      Query.SetParam.SelectCommand.Parameters.Add("@msg_class", OleDb.OleDbType.VarChar).Value = ClassParam
      Query.SetParam.SelectCommand.Parameters.Add("@msg_control", OleDb.OleDbType.VarChar).Value = ControlParam
      Query.Open()
      For i As Integer = 0 To Query.DataTable.Rows.Count - 1
        Msg = Query.DataTable.Rows(i)("msg_value")
      Next
      GetMessage = Msg
    End Function
  End Class
  Partial Public Class TFormater
    ''' <summary>
    ''' One parse and format setting: a copy of the current culture's number format with the
    ''' thousands and decimal separators replaced, plus a precision. Being a Structure, it is copied
    ''' whenever it is returned by Input, Output or the properties.
    ''' </summary>
    Public Structure TSettingFormater
      Private FSettings As System.Globalization.NumberFormatInfo
      Private FPrec As Integer
      Public ReadOnly Property FormatSettings As System.Globalization.NumberFormatInfo
        Get
          Return FSettings
        End Get
      End Property
      Public ReadOnly Property Prec As Integer
        Get
          Return FPrec
        End Get
      End Property
      Public Sub New(ThousandSeparator As Char, DecimalSeparator As Char, Prec As Integer)
        ' A CultureInfo built from the culture's name has a writable NumberFormat, so the
        ' separators can be overridden without touching CurrentCulture.
        FSettings = New System.Globalization.CultureInfo(System.Globalization.CultureInfo.CurrentCulture.Name).NumberFormat()
        FSettings.NumberGroupSeparator = ThousandSeparator
        FSettings.NumberDecimalSeparator = DecimalSeparator
        FPrec = Prec
      End Sub
      ''' <summary>
      ''' When the decimal separator is ".", commas are turned into dots first, so "1,5" parses as
      ''' 1.5. Invalid text still throws from Double.Parse.
      ''' </summary>
      Function StrToFloat(S As String) As Double
        If FSettings.NumberDecimalSeparator = "." Then
          S = S.Replace(",", ".")
        End If
        StrToFloat = Double.Parse(S, FSettings)
      End Function
      ''' <summary>
      ''' Returns Default_ when S does not parse as a float with thousands separators allowed.
      ''' Otherwise it parses S again with the same settings, because Double.Parse defaults to those
      ''' same styles.
      ''' </summary>
      Function StrToFloatDef(S As String, Default_ As Double) As Double
        Dim _S As Double
        If Double.TryParse(S, System.Globalization.NumberStyles.Float Or System.Globalization.NumberStyles.AllowThousands, FSettings, _S) Then
          StrToFloatDef = Double.Parse(S, FSettings)
        Else
          StrToFloatDef = Default_
        End If

      End Function
      ''' <summary>
      ''' Fixed-point output at FPrec decimals: with FPrec 4, 3.14159 becomes "3.1416" using the
      ''' configured decimal separator.
      ''' </summary>
      Function Format(Args As Double) As String
        Dim _Format As String = ""
        _Format = Args.ToString("F" + FPrec.ToString, FSettings)
        Format = _Format
      End Function
      ''' <summary>
      ''' Values that format to 10 or more characters are cut to their first 8. With FPrec 4,
      ''' 123456.789 formats as "123456.7890" (11 characters) and is returned as "123456.7". No
      ''' rounding is done at the cut.
      ''' </summary>
      Function FormatNarrow(Args As Double) As String
        Dim _Format As String = ""
        Dim _FormatSub As String = ""
        _Format = Args.ToString("F" + FPrec.ToString, FSettings)
        If _Format.Length >= 10 Then
          _FormatSub = Left(_Format, 8)
          _Format = _FormatSub
        End If
        FormatNarrow = _Format
      End Function
      ''' <summary>
      ''' Supports one to six arguments. An empty list or more than six arguments returns an empty
      ''' string. A bad format string shows a message box and also returns an empty string.
      ''' </summary>
      Function Format(_Format As String, args As List(Of String)) As String
        Try
          Select Case args.Count
            Case 1
              Format = String.Format(FSettings, _Format, args(0))
            Case 2
              Format = String.Format(FSettings, _Format, args(0), args(1))
            Case 3
              Format = String.Format(FSettings, _Format, args(0), args(1), args(2))
            Case 4
              Format = String.Format(FSettings, _Format, args(0), args(1), args(2), args(3))
            Case 5
              Format = String.Format(FSettings, _Format, args(0), args(1), args(2), args(3), args(4))
            Case 6
              Format = String.Format(FSettings, _Format, args(0), args(1), args(2), args(3), args(4), args(5))
            Case Else
              Format = ""
          End Select
        Catch ex As Exception
          MessageBox.Show(ex.Message, "Utility.vb.TsettingFormater.Format")
          Format = ""
        End Try
      End Function
      ''' <summary>
      ''' If formatting throws, the user sees the error in a message box and str is returned as it
      ''' came in.
      ''' </summary>
      Function Format(_Format As String, str As String) As String
        Try
          Format = String.Format(FSettings, _Format, str)
        Catch ex As Exception
          MessageBox.Show(ex.Message + ": " + str + " をそのまま返します", "Utility.vb.TsettingFormater.Format")
          Format = str
        End Try
      End Function
      Function FloatToStr(value As Double) As String
        FloatToStr = value.ToString(FSettings)
      End Function
      Function FormatFloat(Format As String, Value As Double) As String
        FormatFloat = String.Format(FSettings, Format, Value)
      End Function
      ''' <summary>
      ''' Snaps values that sit within 0.00001 of a whole number to that number and leaves others
      ''' unchanged. Fix truncates toward zero into an Integer, so ValueS keeps the sign of Value.
      ''' </summary>
      Function FormatIntZero(Value As Double) As Double
        Dim ValueB As Integer
        Dim ValueS As Double
        ValueB = Fix(Value)
        ValueS = Value - ValueB
        If ValueS = 0.0 Then
          FormatIntZero = Value
        Else
          ' The first test is true for small positive or near-one fractions, the second for small
          ' negative or near-minus-one fractions. For 2.999995, ValueS is 0.999995, so both tests
          ' hold and the result is 3. For -1.000003, ValueS is -0.000003, which also rounds,
          ' giving -1. For 2.5, ValueS is 0.5, which fails the first test, so 2.5 is returned as
          ' is.
          If (ValueS < 0.00001 Or ValueS > 0.9999) And (ValueS > -0.00001 Or ValueS < -0.9999) Then
            Value = System.Math.Round(Value, 0)
          End If
          FormatIntZero = Value
        End If
      End Function
      Function FormatDateTime(Format As String, Datetime As System.DateTime) As String
        FormatDateTime = String.Format(FSettings, Format, Datetime)
      End Function
      ''' <summary>
      ''' Builds a zero-padded custom format with 15 - FPrec integer digits and FPrec decimals. With
      ''' FPrec 4 the pattern is eleven zeros, ".", four zeros, so 3.5 becomes "00000000003.5000".
      ''' The "." in the pattern prints as the configured decimal separator.
      ''' </summary>
      Function FixedFormat(value As Double) As String
        Dim CalcValue As String
        Dim N As Integer = 15 - FPrec
        Dim TLeft As String = ""
        Dim TRight As String = ""
        Dim i As Integer
        Dim j As Integer
        For i = 0 To N - 1
          TLeft = TLeft + "0"
        Next
        For j = 0 To FPrec - 1
          TRight = TRight + "0"
        Next
        CalcValue = TLeft + "." + TRight
        FixedFormat = value.ToString(CalcValue, FSettings)
      End Function
    End Structure
    Private FThousandSeparator As Char
    Private FDecimalSeparator As Char
    Private FPrec As Integer
    Private FInputFormater As TSettingFormater
    Private FOutputFormater As TSettingFormater
    Public ReadOnly Property Prec As Integer
      Get
        Return FPrec
      End Get
    End Property
    Public ReadOnly Property ThousandSeparator As Char
      Get
        Return FThousandSeparator
      End Get
    End Property
    Public ReadOnly Property DecimalSeparator As Char
      Get
        Return FDecimalSeparator
      End Get
    End Property
    Public ReadOnly Property InputFormater As TSettingFormater
      Get
        Return FInputFormater
      End Get
    End Property
    Public ReadOnly Property OutputFormater As TSettingFormater
      Get
        Return FOutputFormater
      End Get
    End Property
    Public Const MAX_PREC As Integer = 12          '最大精度
    Public Const DEFAULT_PREC As Integer = 4       '数値の表示精度(INIファイルにない場合)
    Public Const VALUE_FORMAT_SECTION As String = "ValueFormat"
    Public Const PREC_KEY As String = "Prec"
    Public Const TRUNC_POINT As Integer = 12
    ''' <summary>
    ''' Single shared instance replaced on each Init; Input and Output read it, so calling either
    ''' before Init fails because the instance is still Nothing.
    ''' </summary>
    Shared FFormater As TFormater
    Public Sub New(ThousandSeparator As Char, DecimalSeparator As Char, Prec As Integer)
      FPrec = Prec
      FThousandSeparator = ThousandSeparator
      FDecimalSeparator = DecimalSeparator
    End Sub
    ''' <summary>
    ''' Takes both separators from the current culture. Assigning the separator strings to Char
    ''' keeps only their first character.
    ''' </summary>
    Shared Sub Init(IniFile As IIniFile)
      Dim D As System.Globalization.NumberFormatInfo
      Dim ThousandSeparator As Char
      Dim DecimalSeparator As Char
      D = New System.Globalization.CultureInfo(System.Globalization.CultureInfo.CurrentCulture.Name).NumberFormat()
      ThousandSeparator = D.NumberGroupSeparator
      DecimalSeparator = D.NumberDecimalSeparator
      Init(ThousandSeparator, DecimalSeparator, IniFile)
    End Sub

    ''' <summary>
    ''' The input formatter always uses MAX_PREC (12) decimals so typed values keep their digits,
    ''' while output uses the precision read from the INI file.
    ''' </summary>
    Sub MakeSettings()
      FInputFormater = New TSettingFormater(FThousandSeparator, FDecimalSeparator, MAX_PREC)
      FOutputFormater = New TSettingFormater(FThousandSeparator, FDecimalSeparator, FPrec)
    End Sub
    Shared Sub Init(ThousandSeparator As Char, DecimalSeparator As Char, IniFile As IIniFile)
      ' LoadPrec is passed through unclamped, so a hand-edited INI value outside 0–12 reaches the
      ' output formatter as it is.
      FFormater = New TFormater(ThousandSeparator, DecimalSeparator, LoadPrec(IniFile))
      FFormater.MakeSettings()
    End Sub
    Shared Function LoadPrec(IniFile As IIniFile) As Integer
      LoadPrec = IniFile.ReadInteger(VALUE_FORMAT_SECTION, PREC_KEY, DEFAULT_PREC)
    End Function
    ''' <summary>
    ''' Clamps to 0..MAX_PREC before writing: 15 is saved as 12 and -3 as 0. The new value takes
    ''' effect only after the next Init.
    ''' </summary>
    Shared Sub SavePrec(Inifile As IIniFile, Prec As Integer)
      If Prec < 0 Then
        Prec = 0
      ElseIf Prec > MAX_PREC Then
        Prec = MAX_PREC
      End If
      Inifile.WriteInteger(VALUE_FORMAT_SECTION, PREC_KEY, Prec)
    End Sub

    ''' <summary>
    ''' Returns a copy of the shared instance's formatter, so changes to the returned structure do
    ''' not reach later callers.
    ''' </summary>
    Shared Function Input() As TSettingFormater
      Input = FFormater.FInputFormater
    End Function
    Shared Function Output() As TSettingFormater
      Output = FFormater.FOutputFormater
    End Function
    ''' <summary>
    ''' Cuts to 12 decimals by flooring, so negative values move toward negative infinity:
    ''' -0.0000000000005 becomes -0.000000000001.
    ''' </summary>
    Shared Function Truncate(value As Double) As Double
      Dim A As Double = 10 ^ TRUNC_POINT
      Truncate = Math.Floor(value * A) / A
    End Function

  End Class
  ''' <summary>
  ''' Directory settings kept under the [Dir] section of the INI file. Save and Load use the same
  ''' four keys.
  ''' </summary>
  Public Class TDirectoryConfig
    Public SaveFile As String
    Public UserFactorFile As String
    Public UserFactorImage As String
    Public PARTdataManager As String
    Sub Save(IniFile As IIniFile)
      IniFile.WriteString("Dir", "SaveFile", SaveFile)
      IniFile.WriteString("Dir", "UserFactorFile", UserFactorFile)
      IniFile.WriteString("Dir", "UserFactorImage", UserFactorImage)
      IniFile.WriteString("Dir", "PARTdataManager", Me.PARTdataManager)
    End Sub
    Sub New(SaveFile As String, UserFactorFile As String, UserFactorImage As String, PARTdataManager As String)
      Me.SaveFile = SaveFile
      Me.UserFactorFile = UserFactorFile
      Me.UserFactorImage = UserFactorImage
      Me.PARTdataManager = PARTdataManager
    End Sub
    ''' <summary>
    ''' Each value falls back to a default when its key is missing. UserFactorImage uses the same
    ''' custom-factor folder default as UserFactorFile, and PARTdataManager uses the caller's value.
    ''' </summary>
    Shared Function Load(IniFile As IIniFile, PARTdataManager As String) As TDirectoryConfig
      Load = New TDirectoryConfig(
        IniFile.ReadString(
          "Dir",
          "SaveFile",
          DefaultSaveFile()
        ),
        IniFile.ReadString(
          "Dir",
          "UserFactorFile",
          DefaultUserFactorFile()
        ),
       IniFile.ReadString(
          "Dir",
          "UserFactorImage",
          DefaultUserFactorFile()
        ),
      IniFile.ReadString(
          "Dir",
          "PARTdataManager",
          PARTdataManager
        )
      )
    End Function
    Shared Function DefaultSaveFile() As String
      DefaultSaveFile = TSpecialFolder.GetMyDocuments()
    End Function
    Shared Function DefaultUserFactorFile() As String
      DefaultUserFactorFile = TSpecialFolder.GetCustomFactor
    End Function
  End Class
  Public Class TApplicationVersionInfo
    Public Major As Integer
    Public Minor As Integer
    Public Revision As Integer
    Public Build As Integer
    Public StringVersion As String
    Private Sub New(AMajor As Integer, AMinor As Integer, ARevision As Integer, ABuild As Integer, AStringVersion As String)
      Major = AMajor
      Minor = AMinor
      Revision = ARevision
      Build = ABuild
      StringVersion = AStringVersion
    End Sub
    ''' <summary>
    ''' Reads the file version of the assembly that contains this class. Revision takes
    ''' FilePrivatePart, the fourth part of the version, and Build takes FileBuildPart, the third.
    ''' </summary>
    Shared Function Get_() As TApplicationVersionInfo
      Dim V As System.Diagnostics.FileVersionInfo
      V = System.Diagnostics.FileVersionInfo.GetVersionInfo(GetType(TApplicationVersionInfo).Assembly.Location)
      Get_ = New TApplicationVersionInfo(
        V.FileMajorPart,
        V.FileMinorPart,
        V.FilePrivatePart,
        V.FileBuildPart,
        V.FileVersion
      )
    End Function
  End Class
  Public Class TCursorHourGlass
    Inherits System.Windows.Forms.DataVisualization.Charting.Cursor
    Implements IDisposable
    Private FCursor As System.Windows.Forms.Cursor
    Private FCtl As System.Windows.Forms.Control = Nothing

    Public Sub New(Cursor As System.Windows.Forms.Cursor, ctl As Control)
      ' The wait cursor is set both application-wide and on ctl; the cursor passed in is kept in
      ' FCursor, and Dispose puts it back.
      System.Windows.Forms.Application.UseWaitCursor = True
      FCursor = Cursor
      FCtl = ctl
      ctl.Cursor = System.Windows.Forms.Cursors.WaitCursor
    End Sub

    ''' <summary>
    ''' Turns the application-wide wait cursor off even if it was on before this object was created,
    ''' and puts the stored cursor back on the control.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
      System.Windows.Forms.Application.UseWaitCursor = False
      FCtl.Cursor = FCursor
    End Sub
  End Class

  Public Interface IVBScript
    Sub ExecuteStatement(ByVal Statement As String)
    Function Eval(ByVal Expression As String) As Object
  End Interface

  Public Class TVBScript
    ''' <summary>
    ''' Each call builds a new wrapper, but all wrappers share one script engine.
    ''' </summary>
    Shared Function GetScript() As IVBScript
      Dim m_ScriptControl As IVBScript
      m_ScriptControl = New TVBScriptImple()
      GetScript = m_ScriptControl
    End Function

  End Class
  Private Class TVBScriptImple
    Implements IVBScript
    ''' <summary>
    ''' Created once per process by the shared constructor through COM late binding, with the
    ''' language set to VBScript.
    ''' </summary>
    Shared FScriptControl As MSScriptControl.ScriptControl
    Shared Sub New()
      FScriptControl = CreateObject("MSScriptControl.ScriptControl")
      FScriptControl.Language = "VBScript"
    End Sub
    Sub New()
      ' Reset clears code and state from the shared engine, so getting a new script wipes whatever
      ' earlier instances had defined.
      FScriptControl.Reset()
    End Sub
    Function Eval(expression As String) As Object Implements IVBScript.Eval
      Dim S As Object
      S = FScriptControl.Eval(expression)
      Eval = S
    End Function
    Sub ExecuteStatement(Statement As String) Implements IVBScript.ExecuteStatement
      ' Every comma becomes a dot, which turns decimal commas into points but also changes commas
      ' that separate arguments or appear inside string literals. Eval does not do this
      ' replacement.
      Statement = Statement.Replace(",", ".")
      FScriptControl.ExecuteStatement(Statement)
    End Sub
  End Class
  Public Class TPrinterUtility
    ''' <summary>
    ''' Fills the combo box with printer names from the WMI Win32_Printer class and selects the
    ''' default printer. If no printer is found, the method returns before clearing the box, so its
    ''' old items stay.
    ''' </summary>
    Shared Sub SetPrinterList(ComboBox As ComboBox)
      Dim DefaultPrinter As String = 0
      Dim PrinterIndex As Int64
      Dim WMIObject As System.Management.ManagementObject
      Dim WMIObjectSearch As System.Management.ManagementObjectSearcher =
      New System.Management.ManagementObjectSearcher(
      "Select * from Win32_Printer")
      Dim WMIObjectCollection As System.Management.ManagementObjectCollection =
      WMIObjectSearch.Get()

      ' Count on the collection returned by Get runs the query, so an empty result ends the method
      ' here.
      If WMIObjectCollection.Count < 1 Then Exit Sub

      ComboBox.Items.Clear()
      For Each WMIObject In WMIObjectCollection
        ComboBox.Items.Add(WMIObject("Name").ToString)
        PrinterIndex = Convert.ToInt64(WMIObject("Attributes"))

        ' Attribute bit 4 marks the default printer in Win32_Printer, so its position in the list
        ' becomes the selection. If no printer has that bit, index 0 is selected.
        If (PrinterIndex And 4) = 4 Then
          DefaultPrinter = ComboBox.Items.IndexOf(WMIObject("Name"))
        End If
        WMIObject.Dispose()
      Next
      ComboBox.SelectedIndex = DefaultPrinter
    End Sub
    ''' <summary>
    ''' Selected index 1 means Letter; every other index, including -1 for no selection, means A4.
    ''' </summary>
    Shared Function GetPageSize(ComboBox As ComboBox) As TReportFile.TPaperSize
      Dim Index As Integer
      Index = ComboBox.SelectedIndex
      If Index = 1 Then
        GetPageSize = TReportFile.TPaperSize.psLetter
      Else
        GetPageSize = TReportFile.TPaperSize.psA4
      End If
    End Function
  End Class

  Public Class TReportFile
    Enum TReportFileType
      rtfSummuryMotor = 0
      rtfSummuryMechanism = 1
      rtfDrivePatternStraight = 2
      rtfDrivePatternRolling = 3
      rtfBlockPpatternFactor = 4
      rtfBlockPatternLast = 5
      rtfTorque = 6
      rtfDischarge = 7
      rtfOption = 8
    End Enum
    Enum TPaperSize
      psA4
      psLetter
    End Enum
    ''' <summary>
    ''' Prints synchronously and disposes the page streams afterwards; the result of Print is not
    ''' checked here.
    ''' </summary>
    Shared Sub PrintReport(Report As Microsoft.Reporting.WinForms.LocalReport, Papersize As TPaperSize, PrinterName As String)
      Dim PrintObj As New DirectPrint
      PrintObj.Print(Report, Papersize, PrinterName)
      PrintObj.Dispose()
    End Sub

  End Class


  Public Class DirectPrint
    Implements IDisposable

    Private m_currentPageIndex As Integer
    Private m_streams As IList(Of IO.Stream)

    ''' <summary>
    ''' Renders the report to in-memory EMF pages, resets the page counter, and prepares printer
    ''' settings with the chosen paper size. DoPrint then sends the pages to the printer. It returns
    ''' False when there are no pages or the printer name is not valid.
    ''' </summary>
    Public Function Print(Report As Microsoft.Reporting.WinForms.LocalReport, PaperSize As TReportFile.TPaperSize, PrinterName As String) As Boolean

      Export(Report)

      m_currentPageIndex = 0

      Dim PKind As Drawing.Printing.PaperKind
      Dim DvSize As Drawing.Printing.PaperSize

      Dim pDoc As New Drawing.Printing.PrinterSettings()
      pDoc.PrinterName = PrinterName
      pDoc.PrintFileName = Report.DisplayName

      Select Case PaperSize
        Case TReportFile.TPaperSize.psA4
          PKind = Drawing.Printing.PaperKind.A4
        Case TReportFile.TPaperSize.psLetter
          PKind = Drawing.Printing.PaperKind.Letter
        Case Else
          PKind = Drawing.Printing.PaperKind.A4
      End Select
      Dim P As New System.Drawing.Printing.PaperSize
      ' Uses the first paper size the printer reports with the matching Kind. If the printer lists
      ' none, its own default paper size stays in place.
      For Each DvSize In pDoc.PaperSizes
        If DvSize.Kind = PKind Then
          pDoc.DefaultPageSettings.PaperSize = DvSize
          Exit For
        End If
      Next

      Return DoPrint(pDoc)

    End Function

    Private Sub Export(report As Microsoft.Reporting.WinForms.LocalReport)
      Dim deviceInfo As String = "<DeviceInfo>" +
          "<OutputFormat>EMF</OutputFormat>" +
          "</DeviceInfo>"
      Dim warnings() As Microsoft.Reporting.WinForms.Warning

      m_streams = New List(Of System.IO.Stream)()
      ' The "Image" renderer with EMF output calls CreateStream once per page, in page order.
      report.Render("Image", deviceInfo,
                    AddressOf CreateStream, warnings)

      ' Rendering leaves each stream at its end; rewinding lets PrintPage read each page from the
      ' start.
      For Each stream As IO.Stream In m_streams
        stream.Position = 0
      Next
    End Sub

    ''' <summary>
    ''' Each new MemoryStream is appended, so a stream's index in m_streams equals its page number
    ''' counting from 0, which is how PrintPage finds pages.
    ''' </summary>
    Private Function CreateStream(name As String,
        fileNameExtension As String, encoding As System.Text.Encoding,
        mimeType As String, willSeek As Boolean) As IO.Stream
      Dim stream As IO.Stream = New IO.MemoryStream()
      m_streams.Add(stream)
      Return stream
    End Function

    Private Function DoPrint(PrinterSettings As System.Drawing.Printing.PrinterSettings) As Boolean
      ' Printing goes ahead only when Export produced at least one page stream; an empty list
      ' returns False.
      If Not ((m_streams Is Nothing = False) And (m_streams.Count = 0) = False) Then
        Return False
      End If
      Dim m_doc As New System.Drawing.Printing.PrintDocument()
      m_doc.DocumentName = PrinterSettings.PrintFileName
      m_doc.PrinterSettings = PrinterSettings
      ' A printer name that is not installed makes IsValid false; the message goes only to the
      ' console and the method returns False.
      If Not m_doc.PrinterSettings.IsValid Then
        Dim msg As String = String.Format("Can't find printer""{0}"".",
                                           m_doc.PrinterSettings.PrinterName)
        Console.WriteLine(msg)
        Return False
      End If
      m_doc.DefaultPageSettings.PaperSize = PrinterSettings.DefaultPageSettings.PaperSize
      AddHandler m_doc.PrintPage, AddressOf PrintPage
      m_doc.Print()
      Return True
    End Function

    ''' <summary>
    ''' Called once per page by PrintDocument. It decodes the current stream as an image and
    ''' stretches it over the full page bounds, margins included. It then reports more pages while
    ''' unread streams remain.
    ''' </summary>
    Private Sub PrintPage(sender As Object, ev As System.Drawing.Printing.PrintPageEventArgs)
      Dim pageImage As System.Drawing.Image = System.Drawing.Image.FromStream(
            m_streams(m_currentPageIndex))
      ev.Graphics.DrawImage(pageImage, ev.PageBounds)
      pageImage.Dispose()

      m_currentPageIndex += 1
      ev.HasMorePages = (m_currentPageIndex < m_streams.Count)
    End Sub

    ''' <summary>
    ''' Closes every page stream and clears the list, so a second Dispose does nothing.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
      If m_streams IsNot Nothing Then
        For Each stream As IO.Stream In m_streams
          stream.Close()
        Next
        m_streams = Nothing
      End If
    End Sub

  End Class
End Class
