' Shows a factor's input items as a three-column grid (caption, value, unit) and edits them in
' place through the grid's own editor or a single shared combobox. Row 0 is a header whose
' captions come from the database in Initialize; each later row N shows FFactor.GetInputData(N -
' 1), and its look and edit behaviour depend on that item's runtime type. Mouse and key handlers
' decide per cell whether to unlock grid editing or to place the combobox over the cell. The
' combobox's LostFocus and SelectionChangeCommitted handlers write the choice back, and both edit
' paths end in FFactor.CalcInputData and a repaint. SetComboBox must run before SetFactor. The
' managers must be set before value or unit cells are opened.
Option Compare Text

Imports Elvira.Block
Imports Elvira.InputData
Imports Elvira.Measure

''' <summary>
''' Acts as the enclosing scope for the grid and combobox classes below.
''' </summary>
Public Class UserFactorGrid
    Private MAX_LENGTH As Integer = 12

''' <summary>
''' 入力データ－グリッド
''' </summary>
Public Class TInputDataGird
    Inherits System.Windows.Forms.DataGridView
    'Private property
    Private FHeaders As List(Of String)
    ''' <summary>
    ''' Source of every row after the header; Nothing means the grid shows only blank body cells and
    ''' ignores mouse and key input.
    ''' </summary>
    Private FFactor As TFactor
    ''' <summary>
    ''' Supplies the materials per measure ID; a non-empty list turns the value cell into a material
    ''' combobox instead of a text edit.
    ''' </summary>
    Private FMaterialManager As TMaterialManager
    ''' <summary>
    ''' Supplies the measure classes whose member measures fill the unit combobox.
    ''' </summary>
    Private FMeasureManager As TMeasureManager
    ''' <summary>
    ''' Shared with the owning form and wired in SetComboBox; one instance is moved over whichever
    ''' cell is being chosen.
    ''' </summary>
    Private FComboBox As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Column the combobox was last opened for; ComboBoxOnExit and ComboBoxOnChange branch on it,
    ''' so it must be set before the combobox gains focus.
    ''' </summary>
    Private FComboBoxCol As Integer
    ''' <summary>
    ''' Row the combobox was last opened for; the commit handlers read the current row instead of
    ''' this value.
    ''' </summary>
    Private FComboBoxRow As Integer

    ''' <summary>
    ''' データグリッド編集値の登録
    ''' </summary>
    Private FPreviousEditorValue As String
    ''' <summary>
    ''' Copies the edited cell text back into the model, recalculates the factor and empties the
    ''' cell so painting shows the model value again.
    ''' </summary>
    Private Sub TInputDataGird_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Me.CellEndEdit
        ' The cell held the model value only for the editor's lifetime, seeded by CellBeginEdit.
        FPreviousEditorValue = CType(Me(e.ColumnIndex, e.RowIndex).Value, String)
        Dim InputData As TInputData
        Dim MemoInputData As TMemoInputData
        Dim CurrentInputData As Object = GetCurrentInputData(e.RowIndex)
        If TypeOf (CurrentInputData) Is TInputData Then
            InputData = CType(CurrentInputData, TInputData)
            ' Numeric rows take the parsed number, so "12.5" stores 12.5, while "abc" or an empty
            ' cell stores 0 rather than keeping the old value.
            If Not Double.TryParse(FPreviousEditorValue, InputData.DisplayValue) Then
                InputData.DisplayValue = 0
            End If
        ElseIf TypeOf (CurrentInputData) Is TMemoInputData Then
            MemoInputData = CType(CurrentInputData, TMemoInputData)
            MemoInputData.Memo = FPreviousEditorValue
        End If

        ' Dependent calculated rows change with this input, so the factor is recalculated before
        ' the repaint.
        FFactor.CalcInputData()

        Me.Refresh()
        With Me
            ' Clearing the cell keeps stale text out of it; CellPainting draws the model's value
            ' rather than the cell's.
            .Item(e.ColumnIndex, e.RowIndex).Value = ""
        End With
        FPreviousEditorValue = ""
    End Sub

    ''' <summary>
    ''' Seeds the editor with the model's current value, because cells normally hold no text and the
    ''' editor would otherwise start empty.
    ''' </summary>
    Private Sub TInputDataGird_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Me.CellBeginEdit
        Dim Value As String = ""
        Dim InputData As TInputData
        Dim MemoInputData As TMemoInputData

        If Not IsNothing(FFactor) Then
            ' Uses the current row rather than e.RowIndex; the two match because editing starts on
            ' the selected cell.
            If TypeOf GetCurrentInputData Is TInputData Then
                InputData = CType(GetCurrentInputData, TInputData)
                Value = InputData.DisplayValue.ToString
            ElseIf TypeOf GetCurrentInputData Is TMemoInputData Then
                MemoInputData = CType(GetCurrentInputData, TMemoInputData)
                Value = MemoInputData.Memo
            End If
        End If

        With Me
            .Item(e.ColumnIndex, e.RowIndex).Value = Value
        End With

    End Sub

    ''' <summary>
    ''' 結果グリッド－描画
    ''' </summary>
    Protected Sub TInputDataGird_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles Me.CellPainting
        ' Draws every cell itself from the model: header row, caption column, value and unit, each
        ' with its own background and alignment, then lets the grid draw only the remaining parts.
        Dim MeasureName As String = ""
        Dim myBrush As System.Drawing.Brush = New SolidBrush(e.CellStyle.ForeColor)
        Dim sf As New StringFormat
        Dim IsHeader As Boolean = False
        Dim IsCurrent As Boolean = False
        Dim Color1 As Color = Color.WhiteSmoke     '背景色(外側の色)
        Dim Color2 As Color = Color.LightGray         '背景色(内側の色)
        ' Gradient shared by the header row and the caption column so both read as headers.
        Dim gb As New Drawing2D.LinearGradientBrush(e.CellBounds, Color1, Color2, Drawing2D.LinearGradientMode.Vertical)
        Dim myBackBrush As New System.Drawing.SolidBrush(e.CellStyle.BackColor)

        Dim CurrentInputData As Object
        Dim InputData As TInputData
        Dim CalcInputData As TCalcInputData
        Dim ForceInputData As TExternalForceInputData
        Dim MemoInputData As TMemoInputData
        Dim BackBrush As Brush
        Dim Measure As TMeasure

        Try
            Select Case e.RowIndex
                Case 0
                    BackBrush = gb
                    ' Header captions are indexed by column, so FHeaders needs at least three
                    ' entries; fewer makes this throw and the Catch below shows the message.
                    MeasureName = FHeaders(e.ColumnIndex)
                    sf.LineAlignment = StringAlignment.Center
                    sf.Alignment = StringAlignment.Center
                    IsHeader = True
                Case Else
                    BackBrush = myBackBrush
                    sf.LineAlignment = StringAlignment.Center
                    sf.Alignment = StringAlignment.Center
                    ' Column 0 of every body row is drawn as a row header, which also drops its
                    ' border further down.
                    If e.ColumnIndex = 0 Then
                        BackBrush = gb
                        IsHeader = True
                    End If

                    ' With no factor, body cells still get their background, but the text is
                    ' empty.
                    If IsNothing(FFactor) Then
                        MeasureName = ""
                        GoTo DrawString
                    End If
                    CurrentInputData = GetCurrentInputData(e.RowIndex)

                    If TypeOf CurrentInputData Is TInputData Then
                        '入力データ
                        InputData = CType(CurrentInputData, TInputData)
                        Select Case e.ColumnIndex
                            Case 0
                                BackBrush = gb
                                MeasureName = InputData.Caption
                                sf.LineAlignment = StringAlignment.Center
                                sf.Alignment = StringAlignment.Near
                            Case 1
                                '単位を除いた表示用
                                MeasureName = InputData.DisplayValue.ToString
                                sf.LineAlignment = StringAlignment.Center
                                sf.Alignment = StringAlignment.Far
                            Case 2
                                ' A Nothing measure leaves the unit cell blank; the same check
                                ' gates the unit combobox in the mouse and key handlers.
                                Measure = InputData.DisplayMeasure
                                If IsNothing(Measure) Then
                                    MeasureName = ""
                                Else
                                    MeasureName = InputData.DisplayMeasure.Caption
                                    sf.LineAlignment = StringAlignment.Center
                                    sf.Alignment = StringAlignment.Near
                                End If
                        End Select
                    ElseIf TypeOf CurrentInputData Is TExternalForceInputData Then
                        ' 構成
                        ForceInputData = CType(CurrentInputData, TExternalForceInputData)
                        Select Case e.ColumnIndex
                            Case 0
                                BackBrush = gb
                                MeasureName = ForceInputData.Caption
                                sf.LineAlignment = StringAlignment.Center
                                sf.Alignment = StringAlignment.Near
                            Case 1
                                ' ItemIndex selects which of the item's strings is shown; it is
                                ' the same index the external-force combobox reads and writes.
                                MeasureName = ForceInputData.ValueStrings(ForceInputData.ItemIndex)
                                sf.LineAlignment = StringAlignment.Center
                                sf.Alignment = StringAlignment.Far
                            Case 2
                                MeasureName = ""
                        End Select
                    ElseIf TypeOf CurrentInputData Is TMemoInputData Then
                        ' 文字列入力データ
                        MemoInputData = CType(CurrentInputData, TMemoInputData)
                        Select Case e.ColumnIndex
                            Case 0
                                BackBrush = gb
                                MeasureName = MemoInputData.Caption
                                sf.LineAlignment = StringAlignment.Center
                                sf.Alignment = StringAlignment.Near
                            Case 1
                                MeasureName = MemoInputData.Memo
                                sf.LineAlignment = StringAlignment.Center
                                sf.Alignment = StringAlignment.Near
                            Case 2
                                MeasureName = ""
                        End Select
                    ElseIf TypeOf CurrentInputData Is TCalcInputData Then
                        CalcInputData = CType(CurrentInputData, TCalcInputData)
                        IsCurrent = True
                        Select Case e.ColumnIndex
                            Case 0
                                BackBrush = gb
                                MeasureName = CalcInputData.Caption
                                sf.LineAlignment = StringAlignment.Center
                                sf.Alignment = StringAlignment.Near
                            Case 1
                                ' Silver marks value and unit cells of calculated rows; value
                                ' cells of these rows never become editable.
                                BackBrush = Brushes.Silver
                                MeasureName = Utility.TFormater.Output.Format(CalcInputData.DisplayValue)
                                sf.LineAlignment = StringAlignment.Center
                                sf.Alignment = StringAlignment.Far
                            Case 2
                                BackBrush = Brushes.Silver
                                Measure = CalcInputData.DisplayMeasure
                                If IsNothing(Measure) Then
                                    MeasureName = ""
                                Else
                                    MeasureName = CalcInputData.DisplayMeasure.Caption
                                    sf.LineAlignment = StringAlignment.Center
                                    sf.Alignment = StringAlignment.Near
                                End If
                        End Select
                    End If
            End Select

DrawString:
            ' The background is filled here, so Background is removed from the parts handed to
            ' e.Paint.
            e.Graphics.FillRectangle(BackBrush, e.CellBounds)
            e.Graphics.DrawString(MeasureName, _
                                  e.CellStyle.Font, _
                                  myBrush, _
                                  e.CellBounds, sf)

            Dim paintParts As DataGridViewPaintParts
            If IsHeader Then
                ' Header-style cells also lose their border, which lets adjacent gradient cells
                ' run together.
                paintParts = e.PaintParts _
                      And Not DataGridViewPaintParts.Background _
                      And Not DataGridViewPaintParts.Border
            Else
                paintParts = e.PaintParts And Not DataGridViewPaintParts.Background
            End If
            ' Paints what remains, such as focus or selection parts, then e.Handled stops the
            ' grid's default painting from overwriting this drawing.
            e.Paint(e.ClipBounds, paintParts)
            e.Handled = True
        Catch et As System.Exception
            MessageBox.Show(et.Message, "UserFactorGrid.vb: TInputDataGird.TInputDataGird_CellPainting")
        Finally
            ' These brushes are created on every paint call, so they are released here even when
            ' drawing throws.
            gb.Dispose()
            myBrush.Dispose()
            myBackBrush.Dispose()
        End Try
    End Sub


#Region "コンボボックス"
    ''' <summary>
    ''' コンボボックスポジション
    ''' </summary>
    Private Sub SetComboBoxPosition(ByVal ACol As Integer, ByVal ARow As Integer)
        ' Covers the cell exactly in position and width; the combobox keeps its own height.
        Dim Rect As Rectangle = GetCellDisplayRectangle(ACol, ARow, False)
        FComboBox.Top = Rect.Top
        FComboBox.Left = Rect.Left
        FComboBox.Width = Rect.Right - Rect.Left
    End Sub
    ''' <summary>
    ''' コンボボックス-表示(構成)
    ''' </summary>
    Private Sub ShowExternalForceComboBox(ByVal ColumnIndex As Integer, ByVal RowIndex As Integer)
        'コンボボックス表示
        SetComboBoxPosition(ColumnIndex, RowIndex)
        ' The DataSource is cleared first because the Items collection cannot be changed while a
        ' data source is bound, and another show method may have bound one.
        FComboBox.DataSource = Nothing
        FComboBox.Items.Clear()
        ' DropDownList restricts the choice to the listed strings.
        FComboBox.DropDownStyle = ComboBoxStyle.DropDownList

        '選択データ取得
        If TypeOf GetCurrentInputData(RowIndex) Is TExternalForceInputData Then
            Dim CurrentData As TExternalForceInputData = CType(GetCurrentInputData(RowIndex), TExternalForceInputData)
            FComboBox.Items.Clear()
            For i As Integer = 0 To CurrentData.ValueStrings.Count - 1
                FComboBox.Items.Add(CurrentData.ValueStrings(i))
            Next

            ' Preselects the item's current choice; ComboBoxOnExit writes SelectedIndex back to
            ' ItemIndex.
            FComboBox.SelectedIndex = CurrentData.ItemIndex
        End If

        '現在値設定
        FComboBoxCol = ColumnIndex
        FComboBoxRow = RowIndex
        FComboBox.Visible = True
        FComboBox.Select()
    End Sub
    ''' <summary>
    ''' コンボボックス-表示(値)
    ''' </summary>
    Private Sub ShowValueComboBox(ByVal ColumnIndex As Integer, ByVal RowIndex As Integer)
        'コンボボックス表示
        SetComboBoxPosition(ColumnIndex, RowIndex)
        FComboBox.DataSource = Nothing
        ' DropDown allows either typing a number or picking a material; ComboBoxOnExit tells the
        ' two apart by SelectedIndex.
        FComboBox.DropDownStyle = ComboBoxStyle.DropDown
        If TypeOf GetCurrentInputData(RowIndex) Is TInputData Then
            Dim CurrentData As TInputData = CType(GetCurrentInputData(RowIndex), TInputData)
            Dim Measure As TMeasure = CurrentData.DisplayMeasure
            ' Assumes the caller has checked that DisplayMeasure is not Nothing and the list is
            ' non-empty, as the mouse and key handlers do.
            Dim MaterialList As List(Of TMaterial) = FMaterialManager.GetMaterialList(Measure.ID)

            Dim DT As New DataTable("Values")
            ' The display column holds the material name and the value column holds the material
            ' object itself, so SelectedValue returns a TMaterial.
            DT.Columns.Add("MateiralName", GetType(System.String))
            DT.Columns.Add("Material", GetType(TMaterial))

            Dim Material As TMaterial
            For i As Integer = 0 To MaterialList.Count - 1
                Material = CType(MaterialList(i), TMaterial)
                DT.Rows.Add(Material.Name, Material)
            Next

            FComboBox.DataSource = DT
            FComboBox.ValueMember = "Material"
            FComboBox.DisplayMember = "MateiralName"

            '現在値設定
            FComboBoxCol = ColumnIndex
            FComboBoxRow = RowIndex
            FComboBox.Visible = True
            ' No material is selected, so the box shows the plain current number and leaving it
            ' untouched re-parses that same number.
            FComboBox.SelectedIndex = -1
            FComboBox.Text = CurrentData.DisplayValue.ToString
            FComboBox.Select()
        End If
    End Sub
    ''' <summary>
    ''' コンボボックス-表示(単位)
    ''' </summary>
    Private Sub ShowMeasureComboBox(ByVal ColumnIndex As Integer, ByVal RowIndex As Integer)
        'コンボボックスのポジション
        SetComboBoxPosition(ColumnIndex, RowIndex)
        FComboBox.DropDownStyle = ComboBoxStyle.DropDownList

        ' Only numeric and calculated rows carry a unit; for other types the method returns after
        ' moving the combobox but without showing it.
        Dim CurrentData As Object = GetCurrentInputData(RowIndex)
        Dim Measure As TMeasure
        If TypeOf CurrentData Is TInputData Then
            Dim Data As TInputData = CType(CurrentData, TInputData)
            Measure = Data.DisplayMeasure
        ElseIf TypeOf CurrentData Is TCalcInputData Then
            Dim Data As TCalcInputData = CType(CurrentData, TCalcInputData)
            Measure = Data.DisplayMeasure
        Else
            Exit Sub
        End If

        Dim DT As DataTable
        Dim MeasureList As List(Of TMeasure)
        Dim index As Integer
        DT = New DataTable("Values")
        DT.Columns.Add("MeasureName", GetType(System.String))
        DT.Columns.Add("Measure", GetType(TMeasure))

        Dim CurrentID As Integer = Measure.ID
        ' Lists every measure in the current measure's class, so a length unit, for example,
        ' offers only other length units.
        MeasureList = FMeasureManager.GetMeasureClass(Measure.MeasureClass.ID).MeasureList

        index = 0
        For i As Integer = 0 To MeasureList.Count - 1
            Measure = CType(MeasureList(i), TMeasure)
            DT.Rows.Add(Measure.Caption, Measure)
            ' Remembers the position of the current unit so it shows preselected; if the ID is
            ' absent, the first entry is selected.
            If Measure.ID = CurrentID Then
                index = i
            End If
        Next

        'データソース設定
        FComboBox.DataSource = DT
        ' SelectedValue returns the TMeasure object, which ComboBoxOnChange assigns directly to
        ' the row.
        FComboBox.ValueMember = "Measure"
        FComboBox.DisplayMember = "MeasureName"

        FComboBoxCol = ColumnIndex
        FComboBoxRow = RowIndex

        '現在値設定
        FComboBox.SelectedIndex = index

        '表示
        FComboBox.Visible = True
        FComboBox.Select()

    End Sub
#End Region

#Region "マウス・キーボードイベント"
    ''' <summary>
    ''' マウスダウン
    ''' </summary>
    Protected Sub TInputFactorGrid_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        ' Locks editing before every click; only the branches below unlock it, so a click
        ' elsewhere never starts an edit.
        Me.ReadOnly = True
        Dim Info As System.Windows.Forms.DataGridView.HitTestInfo = HitTest(e.X, e.Y)
        If IsNothing(FFactor) Then Exit Sub
        ' Rejects the header row (0) and hits outside any row (-1).
        If Info.RowIndex <= 0 Then Exit Sub

        Dim CurrentInputData As Object = GetCurrentInputData(Info.RowIndex)

        ' Acts only when the click lands on the already-current cell, so the first click selects
        ' and a second click opens the editor or combobox.
        If CurrentCell.ColumnIndex = Info.ColumnIndex AndAlso _
           CurrentCell.RowIndex = Info.RowIndex Then
            If Info.ColumnIndex = 1 Then '値セル
                '単位コードによって、コンボボックスを表示する
                If TypeOf CurrentInputData Is TInputData Then
                    Dim InputData As TInputData = CType(CurrentInputData, TInputData)
                    Dim Measure As TMeasure = InputData.DisplayMeasure
                    If Not IsNothing(Measure) Then
                        Dim MaterialList As List(Of TMaterial) = FMaterialManager.GetMaterialList(Measure.ID)
                        ' Values with known materials get the combobox; otherwise control falls
                        ' through to unlocking plain text editing.
                        If MaterialList.Count > 0 Then
                            ShowValueComboBox(Info.ColumnIndex, Info.RowIndex)
                            Exit Sub
                        End If
                    End If
                    Me.ReadOnly = False
                ElseIf TypeOf CurrentInputData Is TExternalForceInputData Then
                    ShowExternalForceComboBox(Info.ColumnIndex, Info.RowIndex)
                    Exit Sub
                ElseIf TypeOf CurrentInputData Is TMemoInputData Then
                    Me.ReadOnly = False
                    Exit Sub
                End If
            End If

            ' Column 2 is handled independently of the column 1 branch, which cannot match the
            ' same click.
            If Info.ColumnIndex = 2 Then '単位選択セル
                Dim Measure As TMeasure
                If TypeOf CurrentInputData Is TInputData Then
                    Dim InputData As TInputData = CType(CurrentInputData, TInputData)
                    Measure = InputData.DisplayMeasure
                    If IsNothing(Measure) Then Exit Sub
                    ShowMeasureComboBox(Info.ColumnIndex, Info.RowIndex)
                ElseIf TypeOf CurrentInputData Is TCalcInputData Then
                    Dim InputData As TCalcInputData = CType(CurrentInputData, TCalcInputData)
                    Measure = InputData.DisplayMeasure
                    If IsNothing(Measure) Then Exit Sub
                    ShowMeasureComboBox(Info.ColumnIndex, Info.RowIndex)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' キーダウン
    ''' </summary>
    Private Sub TInputFactorGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Mirrors the mouse handler for the current cell, but combobox-based editors open only on
        ' Enter or F2.
        If IsNothing(FFactor) Then Exit Sub
        Me.ReadOnly = True
        If CurrentCell.RowIndex <= 0 Then Exit Sub

        ' Uses the current row, since key input targets the selected cell.
        Dim CurrentInputData As Object = GetCurrentInputData()
        Dim Measure As TMeasure
        'データ型ぶんけ
        If CurrentCell.ColumnIndex = 1 Then
            If TypeOf CurrentInputData Is TInputData Then
                Dim InputData As TInputData = CType(CurrentInputData, TInputData)
                Measure = InputData.DisplayMeasure
                If Not IsNothing(Measure) Then
                    If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.F2 Then
                        Dim MaterialList As List(Of TMaterial) = FMaterialManager.GetMaterialList(Measure.ID)
                        If MaterialList.Count > 0 Then
                            ShowValueComboBox(CurrentCell.ColumnIndex, CurrentCell.RowIndex)
                            Exit Sub
                        End If
                    End If
                End If
                ' Any other key on a numeric value cell unlocks editing, so typing starts a text
                ' edit; calculated rows stay locked.
                Me.ReadOnly = False
            ElseIf TypeOf CurrentInputData Is TMemoInputData Then
                Me.ReadOnly = False
            End If
        End If

        ' External-force rows get no keyboard path to their combobox; they open only by mouse.
        If CurrentCell.ColumnIndex = 2 Then
            If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.F2 Then
                If TypeOf CurrentInputData Is TInputData Then
                    Dim InputData As TInputData = CType(CurrentInputData, TInputData)
                    Measure = InputData.DisplayMeasure
                    If IsNothing(Measure) Then Exit Sub
                    ShowMeasureComboBox(CurrentCell.ColumnIndex, CurrentCell.RowIndex)
                    Exit Sub
                ElseIf TypeOf CurrentInputData Is TCalcInputData Then
                    Dim InputData As TCalcInputData = CType(CurrentInputData, TCalcInputData)
                    Measure = InputData.DisplayMeasure
                    If IsNothing(Measure) Then Exit Sub
                    ShowMeasureComboBox(CurrentCell.ColumnIndex, CurrentCell.RowIndex)
                    Exit Sub
                End If
            End If
        End If
    End Sub
#End Region

#Region "入力データ参照"
    ''' <summary>
    ''' GetCurrentInputData
    ''' </summary>
    Private Function GetCurrentInputData() As TCustomInputData
        ' Row indexes are offset by one because grid row 0 is the header.
        Return GetCurrentInputData(CurrentRow.Index)
    End Function
    ''' <summary>
    ''' GetCurrentInputData
    ''' </summary>
    Private Function GetCurrentInputData(ByVal RowIndex As Integer) As TCustomInputData
        ' Example: grid row 3 maps to the factor's input item at index 2.
        Return FFactor.GetInputData(RowIndex - 1)
    End Function
#End Region

#Region "コンボボックス - 値変更"
    ''' <summary>
    ''' コンボボックス-非表示
    ''' </summary>
    Private Sub ComboBoxOnExit()
        '背景を描画しなおす必要がある
        FComboBox.Visible = False
        Dim CurrentInputData As Object
        Dim InputData As TInputData
        Dim ExternalForceInputData As TExternalForceInputData

        Select Case FComboBoxCol
            Case 1 '値
                ' Reads the grid's current row, so the current row must still be the row the
                ' combobox was opened for.
                CurrentInputData = GetCurrentInputData()
                If TypeOf CurrentInputData Is TInputData Then
                    InputData = CType(GetCurrentInputData(), TInputData)
                    If FComboBox.SelectedIndex = -1 Then
                        ' Typed text is parsed into the value; unparseable text such as "abc"
                        ' stores 0.
                        Double.TryParse(FComboBox.Text, InputData.DisplayValue)
                    Else
                        Dim FMaterial As TMaterial = TryCast(FComboBox.SelectedValue, TMaterial)
                        ' A chosen material supplies its own Value, e.g. a material with Value
                        ' 7.85 sets the row to 7.85.
                        InputData.DisplayValue = FMaterial.Value
                    End If
                    FFactor.CalcInputData()
                ElseIf TypeOf CurrentInputData Is TExternalForceInputData Then
                    ExternalForceInputData = TryCast(GetCurrentInputData(), TExternalForceInputData)
                    ' External-force choices are stored without a call to CalcInputData.
                    ExternalForceInputData.ItemIndex = FComboBox.SelectedIndex
                End If
        End Select
        ' Repaint is needed because the combobox covered the cell and the model may have changed.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' コンボボックス－変更
    ''' </summary>
    Private Sub ComboBoxOnChange()
        ' Runs on SelectionChangeCommitted, which fires on user choices only, so assigning
        ' SelectedIndex in the show methods does not reach here.
        Dim Data As Object = GetCurrentInputData()
        Select Case FComboBoxCol
            Case 1
                If TypeOf Data Is TExternalForceInputData Then
                    '構成の変更
                    If FComboBox.SelectedIndex = 1 Then FComboBox.SelectedIndex = 0
                End If
            Case 2
                If TypeOf Data Is TInputData Then
                    Dim InputData As TInputData = CType(Data, TInputData)
                    Dim SelectMeasure As TMeasure = TryCast(FComboBox.SelectedValue, TMeasure)
                    ' Measures are compared by caption, which Option Compare Text makes
                    ' case-insensitive; an equal caption leaves the measure and its flag
                    ' untouched.
                    If InputData.DisplayMeasure.Caption <> SelectMeasure.Caption Then
                        InputData.DisplayMeasure = SelectMeasure
                        ' The flag records that the row's display unit changed.
                        InputData.ChangeMeasureFlag = True
                    End If
                ElseIf TypeOf Data Is TCalcInputData Then
                    Dim InputData As TCalcInputData = CType(Data, TCalcInputData)
                    Dim SelectMeasure As TMeasure = TryCast(FComboBox.SelectedValue, TMeasure)
                    If InputData.DisplayMeasure.Caption <> SelectMeasure.Caption Then
                        InputData.DisplayMeasure = SelectMeasure
                        InputData.ChangeMeasureFlag = True
                    End If
                End If
                Me.Refresh()
        End Select
    End Sub

    ''' <summary>
    ''' 表示中の値をコミット
    ''' </summary>
    Private Sub CommitCombobox()
        ' Only hides the combobox; value writes happen in the handlers wired in SetComboBox.
        If FComboBox.Visible Then
            FComboBox.Visible = False
        End If
    End Sub

#End Region

#Region "プレセット・設定・コミット"
    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New(ByVal AOwner As Panel)
        '2行、3列
        Me.AutoSize = False
        ' The grid starts with three columns and two rows, the header plus one body row; column
        ' and row headers are hidden because row 0 and column 0 play those roles.
        Me.AllowDrop = True
        RowHeadersVisible = False
        ColumnHeadersVisible = False
        AllowUserToResizeColumns = False
        AllowUserToResizeRows = False
        AllowUserToAddRows = False
        BackgroundColor = Color.White
        ScrollBars = ScrollBars.None

        ColumnCount = 3
        RowCount = 2

        FHeaders = New List(Of String)
    End Sub

    ''' <summary>
    ''' 初期化処理（グリッドヘッダー項目取得）
    ''' </summary>
    Public Sub Initialize(ByVal Query As TADOQuery)
        ' Loads header captions in msg_cd order; painting uses entry 0, 1 and 2 for the three
        ' columns.
        FHeaders.Clear()
        Query.DatasetClear()
        Query.SQLClear()
        Query.SQL = "select msg_value from s_message where msg_class=? and msg_control=? order by msg_cd"
        Query.SetAdapter()
        ' OleDb binds "?" markers by position, so these parameters must be added in the same order
        ' as the markers.
        Query.SetParam.SelectCommand.Parameters.Add("@msg_class", OleDb.OleDbType.VarChar).Value = "form_user_factor"
        Query.SetParam.SelectCommand.Parameters.Add("@msg_control", OleDb.OleDbType.VarChar).Value = "PopertyGrid"
        Query.Open()

        For i As Integer = 0 To Query.DataTable.Rows.Count - 1
            FHeaders.Add(Query.DataTable.Rows(i).Item(0).ToString)
        Next
        ' Clears the query afterwards so the same query object can be reused by other callers.
        Query.DatasetClear()
        Query.SQLClear()
    End Sub

    ''' <summary>
    ''' セルのリサイズ
    ''' </summary>
    Public Sub ResizeCell()
        ' Splits the client width 40/30/remainder, minus 4 pixels; for a width of 300 the columns
        ' are 120, 90 and 86.
        Columns(0).Width = CInt(Me.ClientSize.Width * 0.4)
        Columns(1).Width = CInt(Me.ClientSize.Width * 0.3)
        Columns(2).Width = Me.ClientSize.Width - Columns(0).Width - Columns(1).Width - 4
    End Sub

    ''' <summary>
    ''' 材料選択の設定
    ''' </summary>
    Public Sub SetMaterialManager(ByVal MaterialManager As TMaterialManager)
        Me.FMaterialManager = MaterialManager
    End Sub

    ''' <summary>
    ''' 単位選択の設定
    ''' </summary>
    Public Sub SetMeasureManager(ByVal MeasureManager As TMeasureManager)
        Me.FMeasureManager = MeasureManager
    End Sub


    ''' <summary>
    ''' コンボボックス設定
    ''' </summary>
    ''' <param name="ComboBox"></param>
    ''' <remarks></remarks>
    Public Sub SetComboBox(ByVal ComboBox As System.Windows.Forms.ComboBox)
        FComboBox = ComboBox
        ' LostFocus commits values and SelectionChangeCommitted commits units; both depend on
        ' FComboBoxCol set by the show methods.
        AddHandler FComboBox.LostFocus, AddressOf ComboBoxOnExit
        AddHandler FComboBox.SelectionChangeCommitted, AddressOf ComboBoxOnChange
    End Sub

    ''' <summary>
    ''' Factor設定
    ''' </summary>
    ''' <param name="Factor"></param>
    ''' <remarks></remarks>
    Public Sub SetFactor(ByVal Factor As TFactor)
        ' Rebinds the grid to a new factor: hides the combobox, sizes the rows, recalculates and
        ' repaints.
        Try
            '前の項目をコミット
            CommitEditingValue()
            CommitCombobox()

            'プロパティ変更
            FFactor = Factor
            If IsNothing(FFactor) Then
                ' With no factor, one blank body row is kept under the header.
                RowCount = 2
                Exit Sub
            End If

            'データ設定
            If Factor.GetInputDataCount < 1 Then
                RowCount = 2
            Else
                ' One row per input item plus the header; for 5 items this gives 6 rows.
                RowCount = Factor.GetInputDataCount + 1
            End If

            '計算
            Factor.CalcInputData()

        Catch et As System.Exception
            MessageBox.Show(et.Message, "UserFactorGrid.vb: TInputDataGird.SetFactor")
        Finally
            ' Runs on every exit, including the early Exit Sub and after an error, so the grid
            ' always redraws.
            Me.Refresh()
            Application.DoEvents()
        End Try

    End Sub

    ''' <summary>
    ''' 表示中の値をコミット
    ''' </summary>
    Public Sub CommitEditingValue()
        ' Has the same body as CommitCombobox but is public.
        If FComboBox.Visible Then
            FComboBox.Visible = False
        End If
    End Sub
#End Region

End Class

''' <summary>
''' 入力データ－コンボボックス
''' </summary>
''' <remarks></remarks>
Public Class TComboBoxInputData
    Inherits System.Windows.Forms.ComboBox
    '親データグリッドを保持
    Protected FParentControl As Control

#Region "プロパティ"
    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' コンボボックスキーダウン時にグリッドにキーダウンを引き渡す
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TComboBoxProperty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
        End If
    End Sub

#End Region

#Region "メソッド"
    ''' <summary>
    ''' 親コントローラーの設定
    ''' </summary>
    ''' <param name="ParentControl"></param>
    ''' <remarks></remarks>
    Public Sub SetParentControl(ByVal ParentControl As Control)
        ' Replaces any stored parent; no check for Nothing is made.
        FParentControl = ParentControl
    End Sub
#End Region

End Class

End Class
