' Holds one motor series' ID, name, feature text, image file name and interface text; the
' constructor fills all five public fields, which callers can still change afterwards.
Option Explicit On
Public Class TMotorSeries
	Public MotorSeriesName As String              ' モータシリーズ名
	Public MotorSeriesID As Integer               ' モータシリーズID
	Public MotorFeature As String                 ' モータシリーズの特徴
	Public MotorImage As String                   ' モータシリーズのイメージファイル
	Public MotorInterface As String               ' モータシリーズとのインターフェース
	Public Sub New(ByVal ID As Integer, ByVal Name As String, ByVal Feature As String, ByVal Image As String, ByVal MotorIF As String)

		MotorSeriesID = ID
		MotorSeriesName = Name
		MotorFeature = Feature
		MotorImage = Image
		MotorInterface = MotorIF

	End Sub
End Class
