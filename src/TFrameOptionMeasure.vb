' Lets the user choose one unit from a unit class and save it as their default. SetMeasureClass
' must run first: it keeps the class in FMeasureClass, fills the combo from a table of caption and
' unit object, and selects the user's current unit. Save and ShowDefaultValue then work from that
' stored class. Init sizes and places the label and combo for the user's language.
Imports Measure
Imports Utility

Public Class TFrameOptionMeasure
	''' <summary>
	''' Set only by SetMeasureClass; Save and ShowDefaultValue read it without checking, so that
	''' call must come first.
	''' </summary>
	Dim FMeasureClass As TMeasureClass

	Public Sub New()

		' この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()

		' InitializeComponent() 呼び出しの後で初期化を追加します。

	End Sub

#Region "多言語対応関連"
    Private Sub InitChinese()
        '表示位置やサイズを言語用に合わせる
        '=====================================================
        Me.Size = New Size(320, 35)

        Me.LabelName.Location = New Point(8, 13)                      '名称
        Me.LabelName.Size = New Size(145, 15)

        Me.ComboBoxValue.Location = New Point(158, 8)
        Me.ComboBoxValue.Size = New Size(150, 20)

    End Sub

    Private Sub InitEnglish()
        '表示位置やサイズを言語用に合わせる
        '=====================================================
        Me.Size = New Size(392, 28)


        ' The label runs 277 px from x=5 to x=282, leaving a gap before the combo at x=292.
        Dim Base As Integer = 291 - 14                              'ベース
        LabelName.Size = New Size(Base, 15)
        Me.LabelName.TextAlign = ContentAlignment.MiddleRight
        Me.LabelName.AutoSize() = False
        Me.LabelName.Location = New Point(5, 6)             '水平位置

        Me.ComboBoxValue.Location = New Point(292, 3)
        Me.ComboBoxValue.Size = New Size(90, 21)

    End Sub

    Private Sub InitJapanese()
        '表示位置やサイズを言語用に合わせる
        '=====================================================
        Me.Size = New Size(320, 35)

        Me.LabelName.Location = New Point(8, 13)                      '名称
        Me.LabelName.Size = New Size(145, 15)

        Me.ComboBoxValue.Location = New Point(158, 8)
        Me.ComboBoxValue.Size = New Size(150, 20)

    End Sub

    Public Sub Init()
        Select Case TUserLanguage.UserLanguageType
            Case TUserLanguage.TUserLanguageType.ultJapanese : InitJapanese()
            Case TUserLanguage.TUserLanguageType.ultEnglish : InitEnglish()
            Case TUserLanguage.TUserLanguageType.ultChinese : InitChinese()
            ' Any unrecognised language falls back to the English layout.
            Case Else : InitEnglish()
        End Select
    End Sub
#End Region


	'オプション単位クラスの設定
	Public Sub SetMeasureClass(ByVal MeasureClass As TMeasureClass)
		Dim i As Integer, CurrentMeasureIndex As Integer, Table As DataTable

		' If no unit's ID matches UserMeasureID, the first entry stays selected.
		CurrentMeasureIndex = 0
		FMeasureClass = MeasureClass
		LabelName.Text = FMeasureClass.Name
		Table = New DataTable("Measure")
		Table.Columns.Add("MeasureName", GetType(String))
		' This column is the ValueMember, so SelectedValue gives Save the unit object itself
		' rather than its caption.
		Table.Columns.Add("Measure", GetType(TMeasure))
		For i = 0 To MeasureClass.MeasureList.Count - 1
			Dim MeasureItem As TMeasure = MeasureClass.MeasureList.Item(i)
			Table.Rows.Add(MeasureItem.Caption, MeasureItem)
			' There is no Exit For, so if IDs repeat, the last match is selected.
			If MeasureItem.ID = MeasureClass.UserMeasureID Then
				CurrentMeasureIndex = i
			End If
		Next i
		ComboBoxValue.DataSource = Table
		ComboBoxValue.ValueMember = "Measure"
		ComboBoxValue.DisplayMember = "MeasureName"
		ComboBoxValue.SelectedIndex = CurrentMeasureIndex
		ComboBoxValue.DropDownStyle = ComboBoxStyle.DropDownList
		ComboBoxValue.ImeMode = ImeMode.NoControl
	End Sub

	'データを保存する
	Public Sub Save(ByVal IniFile As IIniFile)
		Dim Measure As TMeasure

		Measure = TryCast(ComboBoxValue.SelectedValue, TMeasure)
		' Nothing is written when the selected value is not a unit.
		If Not IsNothing(Measure) Then
			FMeasureClass.SaveUserDefaultMeasure(IniFile, Measure.ID)
		End If
	End Sub

	'デフォルト単位を表示する
	Public Sub ShowDefaultValue()
		Dim i As Integer, DefaultMeasureIndex As Integer = 0

		For i = 0 To FMeasureClass.MeasureList.Count - 1
			If FMeasureClass.MeasureList.Item(i).ID = FMeasureClass.DefaultMeasureID Then
				DefaultMeasureIndex = i
				' Stops at the first match; with no match, index 0 is shown. This only changes the
				' selection, and nothing is stored until Save.
				Exit For
			End If
		Next i
		ComboBoxValue.SelectedIndex = DefaultMeasureIndex
	End Sub
End Class
