' Loads sigmoidal curve records from the m_sigmoidal_curve table into one shared list and exposes
' each record as an object whose fields are read-only except the modulus.
' TSigmoidalCurve.Initialize must run before GetList returns anything, since the list starts empty
' and is filled only there. The modulus is held as text after truncation, and only records flagged
' editable accept a new value.
Option Compare Text

Public Class SigmoidalCurve
    ''' <summary>
    ''' Every instance and GetList share this one list, and GetList hands callers this same
    ''' instance.
    ''' </summary>
    Private Shared SigmoidalCurveList As New TContainerList

    Public Class TSigmoidalCurve
        Private FID As Integer
        Private FDriveCaption As String
        Private FModulus As String
        Private FMotorCaption As String
        Private FEditable As Boolean
        Private FAdhibition As Boolean

        Public Sub New(ByVal ID As Integer, ByVal DriveCaption As String, ByVal Modulus As Double, ByVal MotorCaption As String, ByVal Editable As Boolean, ByVal Adhibition As Boolean)
            FID = ID
            FDriveCaption = DriveCaption
            ' The incoming Double passes through Utility.TFormater.Truncate and is stored as text,
            ' so Modulus returns the truncated form from the start.
            FModulus = CStr(Utility.TFormater.Truncate(Modulus))
            FMotorCaption = MotorCaption
            FEditable = Editable
            FAdhibition = Adhibition
        End Sub
        Private Sub SetModulus(ByVal Modulus As String)
            ' A write to a non-editable record is ignored without any error. For an editable
            ' record, a non-numeric string makes CDbl throw before FModulus changes.
            If FEditable Then
                FModulus = CStr(Utility.TFormater.Truncate(CDbl(Modulus)))
            End If
        End Sub
        Public Shared Sub Initialize(ByVal Query As TADOQuery)
            Query.DatasetClear()
            Query.SQLClear()
            ' Ordering by msc_cd makes each record's position in the list follow its code order.
            Query.SQL = "select * from m_sigmoidal_curve order by msc_cd"
            Query.SetAdapter()
            Query.Open()

            Dim row As DataRow
            ' Rows are appended without clearing the list first, so a second call adds a second
            ' full set. Each column goes through CInt, CStr, CDbl or CBool, so a null field
            ' throws.
            For Each row In Query.DataTable.Rows
                With row
                    SigmoidalCurve.SigmoidalCurveList.Add(New SigmoidalCurve.TSigmoidalCurve(CInt(.Item("msc_cd")), _
                                                                                             CStr(.Item("msc_drive_caption")), _
                                                                                             CDbl(.Item("msc_modulus")), _
                                                                                             CStr(.Item("msc_motor_caption")), _
                                                                                             CBool(.Item("msc_editable")), _
                                                                                             CBool(.Item("msc_adhibition"))))
                End With
            Next
        End Sub
        Public ReadOnly Property ID() As Integer
            Get
                Return FID
            End Get
        End Property
        Public ReadOnly Property DriveCaption() As String
            Get
                Return FDriveCaption
            End Get
        End Property
        Public Property Modulus() As String
            Get
                Return FModulus
            End Get
            Set(ByVal value As String)
                SetModulus(value)
            End Set
        End Property
        Public ReadOnly Property MotorCaption() As String
            Get
                Return FMotorCaption
            End Get
        End Property
        Public ReadOnly Property Editable() As Boolean
            Get
                Return FEditable
            End Get
        End Property
        ''' <summary>
        ''' Elements come back typed as Object and must be cast to TSigmoidalCurve before their
        ''' properties can be used.
        ''' </summary>
        Public Shared Function GetList() As List(Of Object)
            Return SigmoidalCurveList
        End Function
        Public ReadOnly Property Adhibition() As Boolean
            Get
                Return FAdhibition
            End Get
        End Property

    End Class

    Public Class TContainerList
        Inherits List(Of Object)
    End Class
End Class
