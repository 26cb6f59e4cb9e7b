' Shows and edits a set of display conditions (torques, frequencies, inertia) in a two-column grid
' inside a dialog. TGridDisplayCondition paints header row 0 and label column 0 with a gradient
' and keeps the values in column 1. Its rows grow from six to seven for the brushless product
' type, which adds a minimum frequency row and shifts the later values down by one.
' TFormDisplayCondition owns the grid and one TDisplayCondition object. Initialize fills captions
' from the s_message table, the DisplayCondition setter pushes values into the grid, and the OK
' button reads them back into the owned object before closing.
Option Explicit On
Imports System.Data.OleDb
Imports System.Windows.Forms.DataVisualization.Charting
Partial Public Class FormDisplayCondition
    Public Class TGridDisplayCondition
        Inherits DataGridView

        ''' <summary>
        ''' Product type code compared with FormMain.intProductType to choose the seven-row layout.
        ''' </summary>
        Private Const BRUSHLESS As Integer = 2

        Public Sub New(ByVal Owner As Control)
            MyBase.AutoSize = False
            MyBase.RowHeadersVisible = False
            MyBase.ColumnHeadersVisible = False
            MyBase.AllowUserToResizeColumns = True
            MyBase.AllowUserToResizeRows = False
            MyBase.AllowUserToAddRows = False
            MyBase.BackgroundColor = Color.White
            MyBase.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            MyBase.Dock = DockStyle.Top
            ' Six rows hold a header and five values; the brushless type adds one row.
            MyBase.RowCount = 6
            If FormMain.intProductType = BRUSHLESS Then
                MyBase.RowCount = 7
            End If
            ' Row height divides the grid's height at construction time evenly among the rows; the
            ' owning form sets the grid's size only after this constructor returns.
            MyBase.RowTemplate.Height = MyBase.Height / MyBase.RowCount
            MyBase.ColumnCount = 2

        End Sub

        Private Sub TGridDisplayCondition_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles Me.CellPainting

            Dim drawArea As Rectangle
            drawArea = New Rectangle(e.CellBounds.X + 1, e.CellBounds.Y + 1, e.CellBounds.Width - 4, e.CellBounds.Height - 4)
            ' Every cell paint goes through DrawCell, which decides whether the cell is
            ' custom-painted.
            DrawCell(e.ColumnIndex, e.RowIndex, drawArea, e)

        End Sub

        Protected Sub DrawCell(ByVal ACol As Integer, ByVal ARow As Integer, ByVal ARect As Rectangle, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs)

            ' Row 0 is the caption row, centered and read-only in both columns.
            If ARow = 0 Then
                Me.Rows.Item(ARow).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                Me.Item(ACol, ARow).ReadOnly = True
                ' A caption repaint drops the current cell when it is that caption, so a caption
                ' never stays current (Mono repaints captions while a value cell is edited).
                If Me.CurrentCell Is Me.Item(ACol, ARow) Then Me.CurrentCell = Nothing
            ElseIf ACol = 0 Then
                ' Label cells in column 0 get the same read-only, never-current treatment as the
                ' caption row.
                Me.Item(ACol, ARow).ReadOnly = True
                If Me.CurrentCell Is Me.Item(ACol, ARow) Then Me.CurrentCell = Nothing
            Else
                ' Value cells are right-aligned and left to the grid's default painting, because
                ' e.Handled stays unset on this path.
                Me.Columns(ACol).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                Exit Sub
            End If

            Dim lgbrush As New System.Drawing.Drawing2D.LinearGradientBrush( _
                e.CellBounds, Color.WhiteSmoke, Color.LightGray, _
                System.Drawing.Drawing2D.LinearGradientMode.Vertical)
            ' The gradient goes down first, then the grid paints every part except its background
            ' on top, so text and borders stay visible; Handled stops the default paint from
            ' covering the gradient.
            e.Graphics.FillRectangle(lgbrush, e.CellBounds)
            Dim parts As DataGridViewPaintParts = e.PaintParts And Not DataGridViewPaintParts.Background
            e.Paint(e.ClipBounds, parts)
            e.Handled = True

        End Sub

        ''' <summary>
        ''' Reads column 1 into DisplayCondition. A cell holding Nothing converts to 0, and text
        ''' that is not a number throws. In the brushless layout, row 3 becomes MinFrequency, and
        ''' MaxFrequency, RunningTorque and Inertia move down one row, replacing what the first
        ''' reads took from rows 3 to 5.
        ''' </summary>
        Public Sub GetDisplayCondition(ByVal DisplayCondition As TDisplayCondition)

            DisplayCondition.MaxTorque = CType(Item(1, 1).Value, Double)
            DisplayCondition.EffectiveTorque = CType(Item(1, 2).Value, Double)
            DisplayCondition.MaxFrequency = CType(Item(1, 3).Value, Double)
            DisplayCondition.RunningTorque = CType(Item(1, 4).Value, Double)
            DisplayCondition.Inertia = CType(Item(1, 5).Value, Double)

            If FormMain.intProductType = BRUSHLESS Then
                DisplayCondition.MinFrequency = CType(Item(1, 3).Value, Double)
                DisplayCondition.MaxFrequency = CType(Item(1, 4).Value, Double)
                DisplayCondition.RunningTorque = CType(Item(1, 5).Value, Double)
                DisplayCondition.Inertia = CType(Item(1, 6).Value, Double)
            End If

        End Sub

        ''' <summary>
        ''' Mirrors GetDisplayCondition with the same row mapping; the brushless writes replace rows
        ''' 3 to 5 and fill row 6, which exists only in that layout.
        ''' </summary>
        Public Sub SetDisplayCondition(ByVal DisplayCondition As TDisplayCondition)

            Item(1, 1).Value = DisplayCondition.MaxTorque
            Item(1, 2).Value = DisplayCondition.EffectiveTorque
            Item(1, 3).Value = DisplayCondition.MaxFrequency
            Item(1, 4).Value = DisplayCondition.RunningTorque
            Item(1, 5).Value = DisplayCondition.Inertia

            If FormMain.intProductType = BRUSHLESS Then
                Item(1, 3).Value = DisplayCondition.MinFrequency
                Item(1, 4).Value = DisplayCondition.MaxFrequency
                Item(1, 5).Value = DisplayCondition.RunningTorque
                Item(1, 6).Value = DisplayCondition.Inertia
            End If

        End Sub

    End Class

    Public Class TFormDisplayCondition
        Inherits FormDisplayCondition
        Private FGridDisplayCondition As TGridDisplayCondition
        Private FDisplayCondition As TDisplayCondition

        Public Property DisplayCondition() As TDisplayCondition
            Get
                ' The getter returns the owned object itself, which BtnOkClick fills from the
                ' grid, so reading it after the dialog closes gives the edited values.
                Return FDisplayCondition
            End Get
            Set(ByVal value As TDisplayCondition)
                SetDisplayCondition(value)
            End Set
        End Property

        Public Sub New()
            MyBase.New()
            FormCreate()
        End Sub

        Public Sub FormCreate()

            FGridDisplayCondition = New TGridDisplayCondition(Owner:=Me)
            FGridDisplayCondition.Parent = Me
            FGridDisplayCondition.Left = 8
            FGridDisplayCondition.Top = 8
            FGridDisplayCondition.Width = 320
            FGridDisplayCondition.Height = 173
            ' The owned condition object is created once here, and the property, setter and OK
            ' button all work on this same instance.
            FDisplayCondition = New TDisplayCondition

        End Sub

        ''' <summary>
        ''' Captions come from s_message for class form_display_condition, ordered by msg_cd, so
        ''' each label depends on its row position in the result. The shared Query is cleared before
        ''' and after each lookup. The first FormTitle row becomes the window title.
        ''' </summary>
        Public Sub Initialize(ByVal Query As TADOQuery)

            Query.DatasetClear()
            Query.SQLClear()
            Query.SQL = "select msg_value from s_message where msg_class=? and msg_control=? order by msg_cd"
            Query.SetAdapter()
            Query.SetParam.SelectCommand.Parameters.Add("@msg_class", OleDbType.VarChar).Value = "form_display_condition"
            Query.SetParam.SelectCommand.Parameters.Add("@msg_control", OleDbType.VarChar).Value = "FormTitle"
            Query.Open()
            Me.Text = Query.DataTable.Rows(0)("msg_value").ToString
            Query.DatasetClear()
            Query.SQLClear()

            Query.SQL = "select msg_value from s_message where msg_class=? and msg_control=? order by msg_cd"
            Query.SetAdapter()
            Query.SetParam.SelectCommand.Parameters.Add("@msg_class", OleDbType.VarChar).Value = "form_display_condition"
            Query.SetParam.SelectCommand.Parameters.Add("@msg_control", OleDbType.VarChar).Value = "GridDisplayCondition"
            Query.Open()
            ' Result rows 0 and 1 are the two header captions, and rows 2 and 3 label the first
            ' two values.
            FGridDisplayCondition.Item(0, 0).Value = Query.DataTable.Rows(0)("msg_value")
            FGridDisplayCondition.Item(1, 0).Value = Query.DataTable.Rows(1)("msg_value")
            FGridDisplayCondition.Item(0, 1).Value = Query.DataTable.Rows(2)("msg_value")
            FGridDisplayCondition.Item(0, 2).Value = Query.DataTable.Rows(3)("msg_value")
            FGridDisplayCondition.Item(0, 3).Value = Query.DataTable.Rows(4)("msg_value")
            FGridDisplayCondition.Item(0, 4).Value = Query.DataTable.Rows(5)("msg_value")
            ' This branch tests DisplayCondition.IsBrushless, not FormMain.intProductType. For
            ' brushless, label row 3 takes result row 10, rows 4 and 5 take result rows 4 and 5,
            ' and row 6 takes result row 9, so at least eleven result rows are needed. Otherwise,
            ' row 5 takes result row 6.
            If DisplayCondition.IsBrushless Then
                FGridDisplayCondition.Item(0, 3).Value = Query.DataTable.Rows(10)("msg_value")
                FGridDisplayCondition.Item(0, 4).Value = Query.DataTable.Rows(4)("msg_value")
                FGridDisplayCondition.Item(0, 5).Value = Query.DataTable.Rows(5)("msg_value")
                FGridDisplayCondition.Item(0, 6).Value = Query.DataTable.Rows(9)("msg_value")
            Else
                FGridDisplayCondition.Item(0, 5).Value = Query.DataTable.Rows(6)("msg_value")
            End If
            Query.DatasetClear()
            Query.SQLClear()

        End Sub

        Private Sub SetDisplayCondition(ByVal DisplayCondition As TDisplayCondition)

            ' CopyValues is called on the given object with the owned instance, and the grid is
            ' then filled from the owned instance.
            DisplayCondition.CopyValues(FDisplayCondition)
            FGridDisplayCondition.SetDisplayCondition(FDisplayCondition)

        End Sub

        Private Sub BtnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnOk.Click
            BtnOkClick(sender)
        End Sub

        Public Sub BtnOkClick(ByVal Sender As Object)

            ' Writes the grid back to the owned object before closing; closing without OK leaves
            ' it as last set.
            FGridDisplayCondition.GetDisplayCondition(FDisplayCondition)
            Me.Close()

        End Sub

        Private Sub TFormDisplayCondition_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
            FormShow(sender)
            ' FormShow selects row 1 and focuses the grid; ClearSelection then removes the
            ' highlight, while focus stays on the grid.
            FGridDisplayCondition.ClearSelection()
        End Sub

        Public Sub FormShow(ByVal Sender As Object)

            FGridDisplayCondition.Rows(1).Selected = True
            FGridDisplayCondition.Columns(1).Selected = False
            FGridDisplayCondition.Focus()

        End Sub

    End Class

End Class
