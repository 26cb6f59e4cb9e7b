' Stands in for System.Windows.Forms.DataVisualization.Charting (Mono's throws NotImplementedException once a
' chart area is added): a Chart control that draws its enabled series over the first chart area's axes, with
' the axis titles and the chart titles. Only the members the program uses.
Namespace Global.System.Windows.Forms.DataVisualization.Charting
  Public Enum ChartDashStyle
    NotSet
    Dash
  End Enum
  Public Enum IntervalAutoMode
    FixedCount
    VariableCount
  End Enum
  Public Enum GradientStyle
    None
    Center
  End Enum
  Public Enum SeriesChartType
    Line
    FastLine
    Area
  End Enum

  ' Base of the program's hour-glass cursor holder.
  Public Class Cursor
  End Class

  ' A list whose changes repaint the chart that owns it.
  Public Class ChartCollection(Of T)
    Inherits ObjectModel.Collection(Of T)
    Friend Owner As Control

    Protected Overrides Sub InsertItem(index As Integer, item As T)
      MyBase.InsertItem(index, item)
      If TypeOf item Is Series Then CType(CObj(item), Series).Points.Owner = Owner
      If Owner IsNot Nothing Then Owner.Invalidate()
    End Sub
    Protected Overrides Sub ClearItems()
      MyBase.ClearItems()
      If Owner IsNot Nothing Then Owner.Invalidate()
    End Sub
  End Class

  Public Class DataPoint
    Friend XValue, YValue As Double
    Public Property MarkerBorderColor As Color
    Public Sub New(xValue As Double, yValue As Double)
      Me.XValue = xValue
      Me.YValue = yValue
    End Sub
  End Class

  Public Class DataPointCollection
    Inherits ChartCollection(Of DataPoint)
    Public Function AddXY(xValue As Double, yValue As Double) As Integer
      Add(New DataPoint(xValue, yValue))
      Return Count - 1
    End Function
  End Class

  Public Class Series
    Public Property Name As String
    Public Property ChartArea As String
    Public Property ChartType As SeriesChartType
    Public Property Color As Color
    Public Property Enabled As Boolean = True
    Public Property IsVisibleInLegend As Boolean = True
    Public Property MarkerBorderColor As Color
    Public Property BackImageTransparentColor As Color
    Public Property BackSecondaryColor As Color
    Public Property LabelBackColor As Color
    Public Property ShadowColor As Color
    Public Property YValuesPerPoint As Integer = 1
    Public ReadOnly Property Points As New DataPointCollection
  End Class

  Public Class Title
    Public Property Name As String
    Public Property Text As String = ""
    Public Property ForeColor As Color = Color.Black
    Public Property Font As Font
  End Class

  Public Class Grid
    Public Property Enabled As Boolean = True
    Public Property Interval As Double
    Public Property IntervalOffset As Double
    Public Property LineColor As Color = Color.Black
    Public Property LineDashStyle As ChartDashStyle
  End Class

  Public Class TickMark
    Inherits Grid
    Public Property Size As Single = 1
  End Class

  Public Class LabelStyle
    Public Property Format As String = ""
  End Class

  Public Class Axis
    Public Property Minimum As Double = Double.NaN
    Public Property Maximum As Double = Double.NaN
    Public Property Title As String = ""
    Public Property TitleFont As Font
    Public Property LineWidth As Integer = 1
    Public Property IntervalAutoMode As IntervalAutoMode
    Public Property LabelAutoFitMaxFontSize As Integer = 10
    Public ReadOnly Property LabelStyle As New LabelStyle
    Public ReadOnly Property MajorGrid As New Grid
    Public ReadOnly Property MinorGrid As New Grid With {.Enabled = False}
    ''' <summary>
    ''' Draw never draws either tick mark in this stub, unlike the library, which draws major tick
    ''' marks by default.
    ''' </summary>
    Public ReadOnly Property MajorTickMark As New TickMark
    Public ReadOnly Property MinorTickMark As New TickMark With {.Enabled = False}

    ' The range drawn: Minimum/Maximum where set, else the data's; Lo = Hi is widened by 1.
    Friend Sub Range(DataLo As Double, DataHi As Double, ByRef Lo As Double, ByRef Hi As Double)
      ' The range is the bare data range, unlike the library, which by default rounds an automatic
      ' range out to interval boundaries and starts the Y axis from zero.
      Lo = If(Double.IsNaN(Minimum), DataLo, Minimum)
      Hi = If(Double.IsNaN(Maximum), DataHi, Maximum)
      If Hi <= Lo Then Hi = Lo + 1
    End Sub

    ' Grid values: multiples of a 1-2-5 step that gives about five intervals.
    Friend Function Ticks(Lo As Double, Hi As Double) As List(Of Double)
      ' Grid Interval, IntervalOffset and the axis IntervalAutoMode are ignored here, so the
      ' spacing always comes from this 1-2-5 rule, whereas the library places grid lines at a set
      ' Interval.
      Dim Stp As Double = 10 ^ Math.Floor(Math.Log10((Hi - Lo) / 5))
      For Each M As Double In {2, 5, 10}
        If (Hi - Lo) / Stp <= 7 Then Exit For
        Stp = 10 ^ Math.Floor(Math.Log10((Hi - Lo) / 5)) * M
      Next
      Ticks = New List(Of Double)
      For V As Double = Math.Ceiling(Lo / Stp - 0.000001) * Stp To Hi + Stp * 0.000001 Step Stp
        Ticks.Add(If(Math.Abs(V) < Stp * 0.000001, 0, V))
      Next
    End Function
  End Class

  Public Class ChartArea
    Public Property Name As String
    Public Property BackColor As Color
    Public ReadOnly Property AxisX As New Axis
    Public ReadOnly Property AxisY As New Axis
  End Class

  Public Class BorderSkin
    Public Property BorderColor As Color
    Public Property BorderDashStyle As ChartDashStyle
    Public Property PageColor As Color
  End Class

  Public Class Chart
    Inherits Control
    Implements Global.System.ComponentModel.ISupportInitialize
    Public ReadOnly Property ChartAreas As New ChartCollection(Of ChartArea)
    Public ReadOnly Property Series As New ChartCollection(Of Series)
    Public ReadOnly Property Titles As New ChartCollection(Of Title)
    Public ReadOnly Property BorderSkin As New BorderSkin
    Public Property BackGradientStyle As GradientStyle
    Public Property BackImageTransparentColor As Color
    Public Property BackSecondaryColor As Color

    Public Sub New()
      ChartAreas.Owner = Me
      Series.Owner = Me
      Titles.Owner = Me
      DoubleBuffered = True
      ResizeRedraw = True
    End Sub
    Public Sub BeginInit() Implements Global.System.ComponentModel.ISupportInitialize.BeginInit
    End Sub
    Public Sub EndInit() Implements Global.System.ComponentModel.ISupportInitialize.EndInit
      Invalidate()
    End Sub

    ' Mono's DrawToBitmap paints through OnPaint too, so saved charts look as shown.
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
      MyBase.OnPaint(e)
      Draw(e.Graphics)
    End Sub

    Private Shared Function DashPen(C As Color, Width As Single, Style As ChartDashStyle) As Pen
      DashPen = New Pen(C, Width)
      If Style = ChartDashStyle.Dash Then DashPen.DashStyle = Drawing2D.DashStyle.Dash
    End Function

    Private Sub Draw(G As Graphics)
      G.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
      Dim Top As Single = 4
      For Each T As Title In Titles
        Dim F As Font = If(T.Font, Font)
        Dim Sz As SizeF = G.MeasureString(T.Text, F)
        Using B As New SolidBrush(T.ForeColor)
          G.DrawString(T.Text, F, B, (Width - Sz.Width) / 2, Top)
        End Using
        Top += Sz.Height
      Next
      If ChartAreas.Count = 0 Then Exit Sub
      ' Only the first chart area is drawn, and every enabled series is plotted in it whatever its
      ' ChartArea names, unlike the library, which draws each chart area with its own series.
      Dim A As ChartArea = ChartAreas(0)
      Dim XLo As Double = Double.MaxValue, XHi As Double = Double.MinValue, YLo As Double = Double.MaxValue, YHi As Double = Double.MinValue
      For Each S As Series In Series
        If S.Enabled Then
          For Each P As DataPoint In S.Points
            XLo = Math.Min(XLo, P.XValue) : XHi = Math.Max(XHi, P.XValue)
            YLo = Math.Min(YLo, P.YValue) : YHi = Math.Max(YHi, P.YValue)
          Next
        End If
      Next
      If XLo > XHi Then XLo = 0 : XHi = 1 : YLo = 0 : YHi = 1
      A.AxisX.Range(XLo, XHi, XLo, XHi)
      A.AxisY.Range(YLo, YHi, YLo, YHi)
      Dim XTicks As List(Of Double) = A.AxisX.Ticks(XLo, XHi), YTicks As List(Of Double) = A.AxisY.Ticks(YLo, YHi)

      ' Plot rectangle: room on the left for the Y title and labels, below for the X labels and title.
      Dim LabelH As Single = G.MeasureString("0", Font).Height
      Dim LabelW As Single = 0
      For Each V As Double In YTicks
        LabelW = Math.Max(LabelW, G.MeasureString(V.ToString(A.AxisY.LabelStyle.Format), Font).Width)
      Next
      Dim XFont As Font = If(A.AxisX.TitleFont, Font), YFont As Font = If(A.AxisY.TitleFont, Font)
      Dim YTitleH As Single = If(A.AxisY.Title = "", 0, G.MeasureString(A.AxisY.Title, YFont).Height)
      Dim XTitleH As Single = If(A.AxisX.Title = "", 0, G.MeasureString(A.AxisX.Title, XFont).Height)
      Dim R As New RectangleF(4 + YTitleH + LabelW + 4, Top + LabelH / 2, 0, 0)
      R.Width = Width - 16 - R.X
      R.Height = Height - 4 - XTitleH - LabelH - 4 - R.Y
      If R.Width < 2 OrElse R.Height < 2 Then Exit Sub
      Dim PX As Func(Of Double, Single) = Function(X As Double) CSng(R.Left + (X - XLo) / (XHi - XLo) * R.Width)
      Dim PY As Func(Of Double, Single) = Function(Y As Double) CSng(R.Bottom - (Y - YLo) / (YHi - YLo) * R.Height)

      If Not A.BackColor.IsEmpty Then
        Using B As New SolidBrush(A.BackColor)
          G.FillRectangle(B, R)
        End Using
      End If
      Using GridX As Pen = DashPen(A.AxisX.MajorGrid.LineColor, 1, A.AxisX.MajorGrid.LineDashStyle),
            GridY As Pen = DashPen(A.AxisY.MajorGrid.LineColor, 1, A.AxisY.MajorGrid.LineDashStyle),
            B As New SolidBrush(ForeColor)
        For Each V As Double In XTicks
          If A.AxisX.MajorGrid.Enabled Then G.DrawLine(GridX, PX(V), R.Top, PX(V), R.Bottom)
          Dim S As String = V.ToString(A.AxisX.LabelStyle.Format)
          G.DrawString(S, Font, B, PX(V) - G.MeasureString(S, Font).Width / 2, R.Bottom + 2)
        Next
        For Each V As Double In YTicks
          If A.AxisY.MajorGrid.Enabled Then G.DrawLine(GridY, R.Left, PY(V), R.Right, PY(V))
          Dim S As String = V.ToString(A.AxisY.LabelStyle.Format)
          G.DrawString(S, Font, B, R.Left - 2 - G.MeasureString(S, Font).Width, PY(V) - LabelH / 2)
        Next
        Dim XSz As SizeF = G.MeasureString(A.AxisX.Title, XFont)
        G.DrawString(A.AxisX.Title, XFont, B, R.Left + (R.Width - XSz.Width) / 2, R.Bottom + 2 + LabelH)
        Dim YSz As SizeF = G.MeasureString(A.AxisY.Title, YFont)
        Dim State As Drawing2D.GraphicsState = G.Save()
        G.TranslateTransform(4, R.Top + (R.Height + YSz.Width) / 2)
        G.RotateTransform(-90)
        G.DrawString(A.AxisY.Title, YFont, B, 0, 0)
        G.Restore(State)
      End Using

      ' Series in order, clipped to the plot: lines through the points; an area fills down to zero.
      Dim Clip As Region = G.Clip
      G.IntersectClip(R)
      Dim Base As Single = PY(Math.Min(Math.Max(0, YLo), YHi))
      For Each S As Series In Series
        If S.Enabled AndAlso S.Points.Count > 0 Then
          Dim Pts(S.Points.Count - 1) As PointF
          For i As Integer = 0 To Pts.Length - 1
            Pts(i) = New PointF(PX(S.Points(i).XValue), PY(S.Points(i).YValue))
          Next
          ' A series without a Color is SteelBlue here, whereas the library gives each such series
          ' its own color from the chart palette.
          Dim C As Color = If(S.Color.IsEmpty, Color.SteelBlue, S.Color)
          If S.ChartType = SeriesChartType.Area Then
            Using B As New SolidBrush(C)
              For i As Integer = 1 To Pts.Length - 1
                G.FillPolygon(B, {New PointF(Pts(i - 1).X, Base), Pts(i - 1), Pts(i), New PointF(Pts(i).X, Base)})
              Next
            End Using
          ElseIf Pts.Length > 1 Then
            Using P As New Pen(C, 1)
              G.DrawLines(P, Pts)
            End Using
          End If
        End If
      Next
      G.Clip = Clip
      Using XP As New Pen(ForeColor, A.AxisX.LineWidth), YP As New Pen(ForeColor, A.AxisY.LineWidth)
        G.DrawLine(XP, R.Left, R.Bottom, R.Right, R.Bottom)
        G.DrawLine(YP, R.Left, R.Top, R.Left, R.Bottom)
      End Using
    End Sub
  End Class
End Namespace
