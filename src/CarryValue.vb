' Parses symbol-keyed text into a rolling carry value structure, stores such structures in an
' indexable array wrapper, and loads a unit measure for each symbol from the database.
' GetCarryValue and TCarryValueUnit share symbol keys such as JLout or Vout, so a parsed number
' can be paired with its unit through GetMeasure. Option Compare Text affects plain string
' comparisons only; the Dictionary lookups below still use the default case-sensitive comparer.
Option Compare Text

Public Class CarryValue
    Public Enum TBehavior
        tbStraight
        tbRolling
        tbNone
    End Enum

    Public Structure TRollingCarryValue
        Public JL As Double '上ロール径（in）
        Public TF As Double '上ロール厚さ（in）
        Public TU As Double '上ロール硬さ
        Public TH As Double '上ベンダー

        Public V As Double  'カーブバランス
        Public A As Double  'チルト角（degree）
        Public B As Double  'チルト角（mm）
    End Structure

    ''' <summary>
    ''' A field stays 0 when its key is absent, and Double.TryParse also writes 0 when the text does
    ''' not parse in the current culture, so missing and bad values look alike. "jlout" would not
    ''' match "JLout".
    ''' </summary>
    Public Shared Function GetCarryValue(StringList As Dictionary(Of String,String)) As CarryValue.TRollingCarryValue
        Dim CarryValue As New CarryValue.TRollingCarryValue

        If StringList.ContainsKey("JLout") Then
            Double.TryParse(StringList("JLout"), CarryValue.JL)
        End If
        If StringList.ContainsKey("TFout") Then
            Double.TryParse(StringList("TFout"), CarryValue.TF)
        End If
        If StringList.ContainsKey("TUout") Then
            Double.TryParse(StringList("TUout"), CarryValue.TU)
        End If
        If StringList.ContainsKey("THout") Then
            Double.TryParse(StringList("THout"), CarryValue.TH)
        End If
        If StringList.ContainsKey("Vout") Then
            Double.TryParse(StringList("Vout"), CarryValue.V)
        End If
        If StringList.ContainsKey("Aout") Then
            Double.TryParse(StringList("Aout"), CarryValue.A)
        End If
        If StringList.ContainsKey("Bout") Then
            Double.TryParse(StringList("Bout"), CarryValue.B)
        End If

        Return CarryValue
    End Function

    Public Class TRollingCarryValueList
        Private _TRollingCarryValueList() As CarryValue.TRollingCarryValue

        ''' <summary>
        ''' ReDim takes an upper bound, not a length: New(5) creates indices 0 to 5, six zeroed
        ''' entries.
        ''' </summary>
        Public Sub New(capacity As Integer)
            ReDim _TRollingCarryValueList (capacity)
        End Sub

        ''' <summary>
        ''' The element is a structure, so Get returns a copy; to change one field, read the
        ''' element, edit it and assign it back. An index past the upper bound throws
        ''' IndexOutOfRangeException.
        ''' </summary>
        Default Public Property Item(index As Integer) As CarryValue.TRollingCarryValue
            Get
                Return Me._TRollingCarryValueList(index)
            End Get
            Set(ByVal value As CarryValue.TRollingCarryValue)
                Me._TRollingCarryValueList(index) = value
            End Set
        End Property

        ''' <summary>
        ''' Reading gives the element count, one more than the bound passed in; setting Count to 3
        ''' reallocates without Preserve, discarding all stored values, and Count then reads 4.
        ''' </summary>
        Public Property Count() As Integer
            Get
                Return Me._TRollingCarryValueList.Count()
            End Get
            Set(ByVal value As Integer)
                ReDim _TRollingCarryValueList (value)
            End Set
        End Property
    End Class

    Public Class TCarryValueUnit
        Private FCarryValueUnitList As New Dictionary(Of String, Measure.TMeasure)

        Public Sub New(Query As TADOQuery)
            Dim UnitCode As Integer
            Dim MeasureManager As Measure.TMeasureManager = Measure.TMeasureManager.GetInstance(Query)

            ' The same query object was just passed to TMeasureManager.GetInstance, so its dataset
            ' and SQL are cleared before this statement is built and again after the rows are
            ' read.
            Query.DatasetClear
            Query.SQLClear
            Query.SQL = "SELECT tmv_symbol, muv_cd "
            Query.SQL = "FROM t_machine_unit_value, t_machine_value "
            Query.SQL = "WHERE t_machine_unit_value.muv_cd = t_machine_value.tmv_muv_cd "
            ' The filter names sixteen symbols: the seven GetCarryValue reads plus others such as
            ' Fout, Jg and B.
            Query.SQL = "AND (t_machine_value.tmv_symbol='Aout' "
            Query.SQL = "OR t_machine_value.tmv_symbol='Bout' OR t_machine_value.tmv_symbol='Fout' OR t_machine_value.tmv_symbol='JLout' "
            Query.SQL = "OR t_machine_value.tmv_symbol='JFout' OR t_machine_value.tmv_symbol='Hout' OR t_machine_value.tmv_symbol='TUout' "
            Query.SQL = "OR t_machine_value.tmv_symbol='THout' OR t_machine_value.tmv_symbol='Uout' OR t_machine_value.tmv_symbol='Vout' "
            Query.SQL = "OR t_machine_value.tmv_symbol='WAout' OR t_machine_value.tmv_symbol='TFout' OR t_machine_value.tmv_symbol='WJout' "
            Query.SQL = "OR t_machine_value.tmv_symbol='Jg' OR t_machine_value.tmv_symbol='Tg' OR t_machine_value.tmv_symbol='B')"
            Query.SetAdapter
            Query.Open

            For I As Integer = 0 To Query.DataTable.Rows.Count - 1
                Dim Symbol As String = Query.DataTable.Rows(I).Item("tmv_symbol")
                UnitCode = Query.DataTable.Rows(I).Item("muv_cd")
                ' Indexer assignment overwrites, so a symbol returned in several rows keeps the
                ' last row's measure.
                FCarryValueUnitList(Symbol) = MeasureManager.GetMeasure(UnitCode)
            Next
            Query.DatasetClear
            Query.SQLClear
        End Sub

        ''' <summary>
        ''' Returns Nothing for a symbol the query did not load, so callers must check before use.
        ''' </summary>
        Public Function GetMeasure(Symbol As String) As Measure.TMeasure
            Dim Measure As Measure.TMeasure = Nothing

            If FCarryValueUnitList.ContainsKey(Symbol) Then
                Measure = FCarryValueUnitList(Symbol)
            End If

            Return Measure
        End Function
    End Class
End Class
