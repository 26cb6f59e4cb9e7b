' Draws a driver-pattern curve onto a chart from module-level state. Callers first store the
' points, axis titles and measure IDs through the setters. DrawSpeedGrid then plots the points
' into the chart's last series, sizes both axes from the data, and swaps the title fonts for ones
' matching the user's language. The series color follows the sigmoidal-curve setting in
' TorqueValue, which must be set before drawing.
Imports System.Windows.Forms.DataVisualization.Charting

Public Module UnitChartDraw

    Private FDriverPatternPointList As TChartPointList
    Private FXTitle, FYTitle As String
    Private FCalcID, FViewID As Integer
    ''' <summary>
    ''' Fonts this module created and put on a chart, kept so a later draw can dispose the ones it
    ''' replaces.
    ''' </summary>
    Private FTitleFonts As New List(Of Drawing.Font)

    Public Sub SetPointList(ChartPointList As TChartPointList)
        FDriverPatternPointList = ChartPointList
    End Sub

    Public Sub SetXTitle(Title As String)
        FXTitle = Title
    End Sub

    Public Function GetXTitle() As String
        Return FXTitle
    End Function

    Public Sub SetYTitle(Title As String)
        FYTitle = Title
    End Sub

    Public Sub SetXMeasureID(CalcID As Integer, ViewID As Integer)
        FCalcID = CalcID
        FViewID = ViewID
    End Sub

    ''' <summary>
    ''' Converts using the IDs from SetXMeasureID; until that is called both IDs are 0.
    ''' </summary>
    Public Function ConvertXValue(Value As Double, MeasureManager As Measure.TMeasureManager) As Double
        Return MeasureManager.Convert(FCalcID, FViewID, Value)
    End Function

    Public Function GetPointList() As TChartPointList
        Return FDriverPatternPointList
    End Function

    Public Structure TChartPoint
        Public X As Double
        Public Y As Double
    End Structure

    ''' <summary>
    ''' Fixed-size array of points indexed from 0.
    ''' </summary>
    Public Class TChartPointList        
        Private _TChartPointList() As TChartPoint

        Public Sub New(ByVal capacity As Integer)
            ' ReDim takes an upper bound, so capacity 10 gives 11 points at indexes 0 to 10, each
            ' starting at X=0, Y=0.
            ReDim _TChartPointList(capacity)
        End Sub
        Default Public Property Item(ByVal index As Integer) As TChartPoint
            Get
                Return _TChartPointList(index)
            End Get
            Set(ByVal Value As TChartPoint)
                _TChartPointList(index) = Value
            End Set
        End Property

        ''' <summary>
        ''' The bounds are returned as text and converted back to numbers when DrawSpeedGrid uses
        ''' them as loop limits.
        ''' </summary>
        Public ReadOnly Property Low As String
            Get
                Return LBound(_TChartPointList)
            End Get
        End Property

        Public ReadOnly Property High As String
            Get
                Return UBound(_TChartPointList)
            End Get
        End Property

        Public Property Count As Integer
            Get
                Return _TChartPointList.Count
            End Get
            Set(ByVal Value As Integer)
                ' The setter also takes an upper bound: setting Count to 5 keeps the first six
                ' points and then reads back as 6.
                ReDim Preserve _TChartPointList(Value)
            End Set
        End Property
    End Class

    Public Sub DrawSpeedGrid(ChartSpeed As Chart)
        Dim MaxY As Double = 0
        Dim MinY As Double = 0
        Dim I As Integer
        Dim Point As TChartPoint
        Dim SeriesNo As Integer

        ' Only the last series is redrawn. The chart needs at least one series, one chart area and
        ' one title.
        SeriesNo = ChartSpeed.Series.Count - 1
        ChartSpeed.Series(SeriesNo).Points.Clear()

        If TorqueValue.GetUseSigmoidalCurve.Adhibition Then
            ChartSpeed.Series(SeriesNo).Color = Color.Blue
        Else
            ChartSpeed.Series(SeriesNo).Color = Color.Red
        End If

        ' This default range of -1 to 1 stays when there are no points or every Y value is 0.
        ChartSpeed.ChartAreas(0).AxisY.Maximum = 1.0
        ChartSpeed.ChartAreas(0).AxisY.Minimum = -1.0

        ChartSpeed.ChartAreas(0).AxisX.Title = FXTitle
        ChartSpeed.ChartAreas(0).AxisY.Title = FYTitle

        If Not IsNothing(FDriverPatternPointList) Then
            For I = FDriverPatternPointList.Low To FDriverPatternPointList.High
                Point = FDriverPatternPointList.Item(I)

                ' Both extremes start at 0, so the axis always includes 0. Y values 2 and 5 give
                ' an axis of 0 to 5.5, while -3 and 4 give -3.3 to 4.4.
                If MaxY < Point.Y Then MaxY = Point.Y
                If MinY > Point.Y Then MinY = Point.Y
                ChartSpeed.Series(SeriesNo).Points.AddXY(Point.X, Point.Y)
            Next
        End If

        If MaxY <> 0 Or MinY <> 0 Then
            ChartSpeed.ChartAreas(0).AxisY.Maximum = MaxY * 1.1
            ChartSpeed.ChartAreas(0).AxisY.Minimum = MinY * 1.1
        End If

        ' Point holds the last plotted point, or zeros when no list is set. If its X is 0 the axis
        ' ends at 1; otherwise it ends at the X of the highest-indexed point.
        If Point.X = 0 Then
            ChartSpeed.ChartAreas(0).AxisX.Maximum = 1
        Else
            ChartSpeed.ChartAreas(0).AxisX.Maximum = FDriverPatternPointList.Item(FDriverPatternPointList.High).X
        End If

        Dim FontName As String = Utility.TUserLanguage.FontName
        ' The current fonts are captured before replacement, so the loop below can dispose the
        ' ones an earlier draw created.
        Dim OldFonts As Drawing.Font() = {ChartSpeed.ChartAreas(0).AxisX.TitleFont, ChartSpeed.ChartAreas(0).AxisY.TitleFont, ChartSpeed.Titles(0).Font}

        ChartSpeed.ChartAreas(0).AxisX.TitleFont = _
        New Drawing.Font(FontName, _
                         Utility.TUserLanguage.FontSize, _
                         Drawing.FontStyle.Regular, _
                         Drawing.GraphicsUnit.Point, _
                         Utility.TUserLanguage.FontCharset)

        ' English Y-axis titles use a font one point smaller than the other titles.
        If Utility.TUserLanguage.UserLanguageType = Utility.TUserLanguage.TUserLanguageType.ultEnglish Then
            ChartSpeed.ChartAreas(0).AxisY.TitleFont = _
            New Drawing.Font(FontName, _
                             Utility.TUserLanguage.FontSize - 1, _
                             Drawing.FontStyle.Regular, _
                             Drawing.GraphicsUnit.Point, _
                             Utility.TUserLanguage.FontCharset)
        Else
            ChartSpeed.ChartAreas(0).AxisY.TitleFont = _
            New Drawing.Font(FontName, _
                             Utility.TUserLanguage.FontSize, _
                             Drawing.FontStyle.Regular, _
                             Drawing.GraphicsUnit.Point, _
                             Utility.TUserLanguage.FontCharset)
        End If

        ChartSpeed.Titles(0).Font = _
        New Drawing.Font(FontName, _
                         Utility.TUserLanguage.FontSize, _
                         Drawing.FontStyle.Regular, _
                         Drawing.GraphicsUnit.Point, _
                         Utility.TUserLanguage.FontCharset)

        ' Only fonts made here are disposed; a chart's own starting fonts are left alone.
        For Each OldFont As Drawing.Font In OldFonts
            If FTitleFonts.Remove(OldFont) Then OldFont.Dispose()
        Next
        FTitleFonts.AddRange({ChartSpeed.ChartAreas(0).AxisX.TitleFont, ChartSpeed.ChartAreas(0).AxisY.TitleFont, ChartSpeed.Titles(0).Font})
    End Sub

End Module
