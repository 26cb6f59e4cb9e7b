' Describes the input items of a calculation and moves them between the database, unit conversion
' and XML. Initialize fills a shared caption table from s_message, and the external-force and memo
' constructors read that table, so it runs before those objects are built. TInputData items come
' from t_machine_value rows. Each one holds a value in a display measure and converts it to or
' from a calculation measure through a shared measure manager. Every subclass of TCustomInputData
' restores itself from an XML node in SetStatus, appends one Value element to a parent in
' SaveStatus, and builds a new object of its own kind in Clone.
Imports System.Data.OleDb
Imports Elvira.Measure
Imports System.Text

Public Class InputData
    '外力の選択値
    Public Const WHOLE_EXTERNAL As Integer = 0
    Public Const PART_EXTERNAL As Integer = 1

    '総合
    Public Const EXTERNAL_FORCE_ID As Integer = -2
    Public Const MEMO_ID As Integer = -3
    ''' <summary>
    ''' Attribute name that carries a chosen display measure ID in the XML. SaveStatus writes it and
    ''' SetStatus reads it back, in both TInputData and TCalcInputData.
    ''' </summary>
    Public Shared ReadOnly Property MEASURE_ID_KEY() As String
        Get
            Return "MeasureID"
        End Get
    End Property

    Public Const CALC_ID As Integer = -4

    ''' <summary>
    ''' Caption text keyed by msg_control and shared by all instances. A second Initialize replaces
    ''' the captions seen by objects built afterwards, while objects built earlier keep the strings
    ''' they already read.
    ''' </summary>
    Public Shared FInputDataCaptionList As New System.Collections.Generic.Dictionary(Of String, String)

    ''' <summary>
    ''' Loads every s_message row whose msg_class is input_data into the caption table.
    ''' Dictionary.Add throws on a repeated key, so each msg_control must appear only once for that
    ''' class.
    ''' </summary>
    Public Shared Sub Initialize(ByVal Query As TADOQuery)
        FInputDataCaptionList.Clear()

        With Query
            .DatasetClear()
            .SQLClear()
            .SQL = "select msg_control, msg_value from s_message where msg_class=?"
            .SetAdapter()
            ' OleDb binds parameters by position, so this single parameter fills the one ? in the
            ' query and its name is not matched.
            Query.SetParam.SelectCommand.Parameters.Add("@msg_class", OleDb.OleDbType.VarChar).Value = "input_data"
            .Open()
            For Each Row As DataRow In .DataTable.Rows
                FInputDataCaptionList.Add(CType(Row("msg_control"), String), CType(Row("msg_value"), String))
            Next
        End With
        ' The query is reset afterwards, so the next caller starts from an empty dataset and empty
        ' SQL.
        Query.DatasetClear()
        Query.SQLClear()
    End Sub

    ''' <summary>
    ''' Common base for all items: each has an ID and a caption set by its subclass. SetStatus and
    ''' SaveStatus must mirror each other so that a saved node can be restored.
    ''' </summary>
    Public MustInherit Class TCustomInputData
        Protected FID As Integer
        Public ReadOnly Property ID() As Integer
            Get
                Return FID
            End Get
        End Property
        Protected FCaption As String
        Public ReadOnly Property Caption() As String
            Get
                Return FCaption
            End Get
        End Property
        Public MustOverride Function Clone() As TCustomInputData
        Public MustOverride Sub SetStatus(ByVal Node As System.Xml.XmlNode, Optional ByVal Doc As System.Xml.XmlDocument = Nothing)
        Public MustOverride Sub SaveStatus(ByVal Node As System.Xml.XmlElement, Optional ByVal Doc As System.Xml.XmlDocument = Nothing)
    End Class

    ''' <summary>
    ''' A numeric input tied to a t_machine_value row. FDisplayValue is the only stored number and
    ''' is kept in FDisplayMeasure units. CalcValue is derived from it on every read.
    ''' </summary>
    Public Class TInputData
        Inherits TCustomInputData
        Private FMeasureManager As TMeasureManager
        Private FMaterialManager As TMaterialManager
        Private FSymbol As String
        Private FCalcMeasure As TMeasure
        Private FDisplayMeasure As TMeasure

        Private FDisplayValue As Double
        Public Property DisplayValue() As Double
            Get
                Return FDisplayValue
            End Get
            Set(ByVal value As Double)
                FDisplayValue = value
            End Set
        End Property

        Public Property DisplayMeasure() As TMeasure
            Get
                Return FDisplayMeasure
            End Get
            Set(ByVal value As TMeasure)
                SetDisplayMeasure(value)
            End Set
        End Property
        ''' <summary>
        ''' Set by the loaders from tmv_req_value. It is only stored and exposed here and is not
        ''' checked in this class.
        ''' </summary>
        Private FAllowZero As Boolean
        Public ReadOnly Property AllowZero() As Boolean
            Get
                Return FAllowZero
            End Get
        End Property
        ''' <summary>
        ''' Switching units rewrites FDisplayValue into the new measure, so the quantity stays the
        ''' same while its number changes. FDisplayMeasure must already be set because its ID is
        ''' read, and the new measure must not be Nothing.
        ''' </summary>
        Private Sub SetDisplayMeasure(ByVal Measure As TMeasure)
            FDisplayValue = FMeasureManager.Convert(FDisplayMeasure.ID, Measure.ID, FDisplayValue)
            FDisplayMeasure = Measure
        End Sub

        Public ReadOnly Property Symbol() As String
            Get
                Return FSymbol
            End Get
        End Property
        Public Property CalcValue() As Double
            Get
                Return GetCalcValue()
            End Get
            Set(ByVal value As Double)
                SetCalcValue(value)
            End Set
        End Property
        Public Property CalcMeasure() As TMeasure
            Get
                Return FCalcMeasure
            End Get
            Set(ByVal value As TMeasure)
                FCalcMeasure = value
            End Set
        End Property
        ''' <summary>
        ''' Converts the stored display number into calculation units. With either measure missing,
        ''' or both having the same ID, the display value is returned unchanged, so 5 stays 5.
        ''' </summary>
        Private Function GetCalcValue() As Double
            If IsNothing(FDisplayMeasure) Or IsNothing(FCalcMeasure) Then Return FDisplayValue

            If FDisplayMeasure.ID = FCalcMeasure.ID Then
                Return FDisplayValue
            Else
                Return FMeasureManager.Convert(FDisplayMeasure.ID, FCalcMeasure.ID, FDisplayValue)
            End If
        End Function

        ''' <summary>
        ''' Mirror of GetCalcValue: the caller's number is taken as calculation units and converted
        ''' into display units before it is stored.
        ''' </summary>
        Private Sub SetCalcValue(ByVal value As Double)
            If IsNothing(FDisplayMeasure) Or IsNothing(FCalcMeasure) Then
                FDisplayValue = value
            Else
                If FDisplayMeasure.ID = FCalcMeasure.ID Then
                    FDisplayValue = value
                Else
                    FDisplayValue = FMeasureManager.Convert(FCalcMeasure.ID, FDisplayMeasure.ID, value)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Set only when SetStatus applies a saved display measure. SaveStatus writes the MeasureID
        ''' attribute only while this is True.
        ''' </summary>
        Public ChangeMeasureFlag As Boolean

        ''' <summary>
        ''' Copies the display measure and value exactly, so the clone shows the same number in the
        ''' same unit. ChangeMeasureFlag is not copied and starts False.
        ''' </summary>
        Public Overrides Function Clone() As TCustomInputData
            Dim Result As TInputData
            Result = New TInputData(FMeasureManager, FMaterialManager, FID, FCaption, FSymbol, FCalcMeasure, FAllowZero)
            Result.FDisplayMeasure = FDisplayMeasure
            Result.FDisplayValue = FDisplayValue

            Return Result
        End Function
        ''' <summary>
        ''' The text is parsed as a calculation-unit value and converted into the constructor's
        ''' display measure first. Only then does the code switch to any saved measure, so the
        ''' converted number matches the saved unit. A non-element node throws, but only after the
        ''' value has already been stored.
        ''' </summary>
        Public Overrides Sub SetStatus(ByVal Node As System.Xml.XmlNode, Optional ByVal Doc As System.Xml.XmlDocument = Nothing)
            '値の設定
            CalcValue = Utility.TFormater.Input.StrToFloat(Node.InnerText)

            Dim sid As Integer
            Dim ele As System.Xml.XmlElement
            ele = TryCast(Node, System.Xml.XmlElement)
            If Not IsNothing(ele) Then
                ' A missing or non-numeric MeasureID leaves the default display measure and the
                ' flag untouched.
                If Integer.TryParse(ele.GetAttribute(MEASURE_ID_KEY), sid) Then
                    SetDisplayMeasure(FMeasureManager.GetMeasure(sid))
                    ChangeMeasureFlag = True
                End If
            Else
                Throw New ApplicationException("TInputData.SetStatus: 型変換失敗")
            End If

        End Sub
        ''' <summary>
        ''' Appends a Value element to Node, with FID as its id attribute and CalcValue as its text.
        ''' The number is written in calculation units, which is what SetStatus expects to read. Doc
        ''' must be passed even though it is optional, since every node is created from it.
        ''' </summary>
        Public Overrides Sub SaveStatus(ByVal Node As System.Xml.XmlElement, Optional ByVal Doc As System.Xml.XmlDocument = Nothing)
            Dim Element As System.Xml.XmlElement
            Dim ValueAttr As System.Xml.XmlAttribute
            Dim TextElement As System.Xml.XmlText

            Element = Doc.CreateElement("Value")
            ValueAttr = Doc.CreateAttribute(XML_CONST.XML_FACTOR_DATA_ID)
            TextElement = Doc.CreateTextNode(Utility.TFormater.Input.FloatToStr(CalcValue))

            ValueAttr.Value = FID.ToString
            Element.Attributes.Append(ValueAttr)
            Element.AppendChild(TextElement)

            '単位の表保存
            If ChangeMeasureFlag And Not IsNothing(DisplayMeasure) Then
                Dim MeasureIDAttr As System.Xml.XmlAttribute
                MeasureIDAttr = Doc.CreateAttribute(InputData.MEASURE_ID_KEY)
                MeasureIDAttr.Value = DisplayMeasure.ID.ToString
                Element.Attributes.Append(MeasureIDAttr)
            End If

            '追加！
            Node.AppendChild(Element)
        End Sub
        ''' <summary>
        ''' Loads one item by tmv_cd and returns Nothing when no row matches. If several rows came
        ''' back, each would replace Result and the last would be returned. Any exception while
        ''' reading rows is shown in a message box, and the item built so far, or Nothing, is
        ''' returned.
        ''' </summary>
        Public Shared Function GetInputData(ByVal ID As Integer, ByVal Query As TADOQuery) As TInputData
            Dim Result As TInputData
            Result = Nothing

            Dim MeasureManager As TMeasureManager
            Dim MaterialManager As TMaterialManager

            Dim Caption As String
            Dim Symbol As String
            Dim Measure As TMeasure
            Dim MeasureID As Integer
            Dim AllowZero As Boolean
            Dim Value As Double

            MeasureManager = TMeasureManager.GetInstance(Query)
            MaterialManager = TMaterialManager.GetInstance(Query)
            With Query
                .DatasetClear()
                .SQLClear()
                .SQL = "SELECT tmv_cd, tmv_name,tmv_symbol,tmv_start_value,tmv_max_value,tmv_muv_cd, tmv_req_value"
                .SQL = " FROM t_machine_value"
                .SQL = " WHERE tmv_cd=?"
                .SQL = " ORDER BY tmv_cd"

                .SetAdapter()
                ' The ID is bound as text. ID is reused inside the loop for the row's tmv_cd, so
                ' the catch message shows the code of the last row read.
                .SetParam.SelectCommand.Parameters.Add("@tmv_cd", OleDbType.VarChar).Value = ID.ToString
                .Open()

                Try
                    For i As Integer = 0 To .DataTable.Rows.Count - 1 Step 1
                        .DataTable.Rows(i).BeginEdit()
                        ID = CInt(.DataTable.Rows(i).Item("tmv_cd"))
                        Caption = .DataTable.Rows(i)("tmv_name").ToString
                        Symbol = .DataTable.Rows(i)("tmv_symbol").ToString
                        ' A null unit code is looked up as measure 0. A null tmv_req_value means
                        ' zero is allowed, and any non-null value means it is not.
                        If IsDBNull(.DataTable.Rows(i).Item("tmv_muv_cd")) Then
                            MeasureID = 0
                        Else
                            MeasureID = CInt(.DataTable.Rows(i)("tmv_muv_cd"))
                        End If
                        Measure = MeasureManager.GetMeasure(MeasureID)
                        If IsDBNull(.DataTable.Rows(i).Item("tmv_req_value")) Then
                            AllowZero = True
                        Else
                            AllowZero = False
                        End If

                        Result = New TInputData(MeasureManager, MaterialManager, ID, Caption, Symbol, Measure, AllowZero)

                        ' The start value is treated as calculation units and converted into the
                        ' display measure chosen by the constructor before it is stored.
                        If Not IsDBNull(.DataTable.Rows(i)("tmv_start_value")) Then
                            Value = Utility.TFormater.Input.StrToFloat(.DataTable.Rows(i)("tmv_start_value").ToString)
                            If Not IsNothing(Measure) Then Value = MeasureManager.Convert(Result.CalcMeasure.ID, Result.DisplayMeasure.ID, Value)
                            Result.DisplayValue = Value
                        End If

                        .DataTable.Rows(i).EndEdit()
                    Next
                Catch ex As Exception
                    MsgBox("i= " & ID.ToString & " : " & ex.Message)
                End Try
            End With

            Query.DatasetClear()
            Query.SQLClear()

            Return Result
        End Function
        ''' <summary>
        ''' Loads every t_machine_value row that has at least one t_machine_value_cross entry. GROUP
        ''' BY collapses the join so each row appears once, ordered by tmv_cd. Unlike GetInputData,
        ''' errors here are not caught.
        ''' </summary>
        Public Shared Function GetInputDataList(ByVal Query As TADOQuery) As System.Collections.ArrayList
            Dim Result As New System.Collections.ArrayList
            Dim InputData As TInputData

            Dim MeasureManager As TMeasureManager
            Dim MaterialManager As TMaterialManager

            Dim ID As Integer
            Dim Caption As String
            Dim Symbol As String
            Dim Measure As TMeasure
            Dim MeasureID As Integer
            Dim AllowZero As Boolean
            Dim Value As Double

            Result.Clear()
            MeasureManager = TMeasureManager.GetInstance(Query)
            MaterialManager = TMaterialManager.GetInstance(Query)
            With Query
                .DatasetClear()
                .SQLClear()
                .SQL = "SELECT tmv_cd, tmv_name,tmv_symbol,tmv_start_value,tmv_max_value,tmv_muv_cd, tmv_req_value"
                .SQL = " FROM t_machine_value, t_machine_value_cross"
                .SQL = " WHERE t_machine_value.tmv_cd = t_machine_value_cross.mvc_tmv_cd"
                .SQL = " GROUP BY tmv_cd, tmv_name,tmv_symbol,tmv_start_value,tmv_max_value,tmv_muv_cd, tmv_req_value"
                .SQL = " ORDER BY tmv_cd"

                .SetAdapter()
                .Open()

                For i As Integer = 0 To .DataTable.Rows.Count - 1 Step 1
                    ID = CInt(.DataTable.Rows(i)("tmv_cd"))
                    Caption = .DataTable.Rows(i)("tmv_name").ToString
                    Symbol = .DataTable.Rows(i)("tmv_symbol").ToString
                    ' A null unit code is looked up as 0, and a null tmv_req_value allows zero.
                    If IsDBNull(.DataTable.Rows(i)("tmv_muv_cd")) Then
                        MeasureID = 0
                    Else
                        MeasureID = CInt(.DataTable.Rows(i)("tmv_muv_cd"))
                    End If
                    Measure = MeasureManager.GetMeasure(MeasureID)
                    ' Only a value of exactly 1 forbids zero; 0 or any other number allows it.
                    If Not IsDBNull(.DataTable.Rows(i)("tmv_req_value")) AndAlso CInt(.DataTable.Rows(i)("tmv_req_value")) = 1 Then
                        AllowZero = False
                    Else
                        AllowZero = True
                    End If
                    InputData = New TInputData(MeasureManager, MaterialManager, ID, Caption, Symbol, Measure, AllowZero)

                    If .DataTable.Rows(i)("tmv_start_value") IsNot DBNull.Value Then
                        ' Double.Parse reads the text with the current culture. The result is
                        ' converted from calculation to display units, as in GetInputData.
                        Value = Double.Parse(.DataTable.Rows(i)("tmv_start_value").ToString)
                        If Not IsNothing(Measure) Then Value = MeasureManager.Convert(InputData.CalcMeasure.ID, InputData.DisplayMeasure.ID, Value)
                        InputData.DisplayValue = Value
                    End If

                    Result.Add(InputData)
                Next
            End With
            Query.DatasetClear()
            Query.SQLClear()
            Return Result
        End Function

        ''' <summary>
        ''' The passed measure becomes the calculation measure. The display measure starts as the
        ''' user measure of the same measure class, looked up by ID. A Nothing measure leaves both
        ''' unset, so values then pass through unconverted.
        ''' </summary>
        Public Sub New(ByVal MeasureManager As TMeasureManager, ByVal MaterialManager As TMaterialManager, ByVal ID As Integer, ByVal Caption As String, ByVal Symbol As String, ByVal Measure As TMeasure, ByVal AllowZero As Boolean)
            MyBase.New()
            FMeasureManager = MeasureManager
            FMaterialManager = MaterialManager
            FID = ID
            FCaption = Caption
            FSymbol = Symbol
            If IsNothing(Measure) Then
                FDisplayMeasure = Nothing
            Else
                FDisplayMeasure = MeasureManager.GetMeasure(Measure.MeasureClass.UserMeasureID)
            End If
            FCalcMeasure = Measure
            FAllowZero = AllowZero
        End Sub

    End Class

    ''' <summary>
    ''' A two-way choice between whole and part external force, shown with captions from the shared
    ''' table and stored as ItemIndex.
    ''' </summary>
    Public Class TExternalForceInputData
        Inherits TCustomInputData

        Private FValueStrings As List(Of String)
        Public ReadOnly Property ValueStrings() As List(Of String)
            Get
                Return FValueStrings
            End Get
        End Property
        Private FItemIndex As Integer
        Public Property ItemIndex() As Integer
            Get
                Return FItemIndex
            End Get
            Set(ByVal value As Integer)
                FItemIndex = value
            End Set
        End Property

        ''' <summary>
        ''' Captions are read from the shared table, so Initialize must run first. A missing key
        ''' yields Nothing, since TryGetValue resets cap on failure. The item starts at the whole
        ''' option.
        ''' </summary>
        Public Sub New()
            Dim cap As String = ""
            FID = EXTERNAL_FORCE_ID
            InputData.FInputDataCaptionList.TryGetValue("ExternalForceCaption", cap)
            FCaption = cap
            FValueStrings = New List(Of String)
            InputData.FInputDataCaptionList.TryGetValue("ExternalForceWhole", cap)
            FValueStrings.Add(cap)
            InputData.FInputDataCaptionList.TryGetValue("ExternalForcePart", cap)
            FValueStrings.Add(cap)
            FItemIndex = WHOLE_EXTERNAL
        End Sub
        ''' <summary>
        ''' The new instance reloads captions from the current table and copies only the selected
        ''' index.
        ''' </summary>
        Public Overrides Function Clone() As TCustomInputData
            Dim Result As New TExternalForceInputData()
            Result.FItemIndex = FItemIndex
            Return Result
        End Function
        ''' <summary>
        ''' Only text equal to 1 selects the part option. Empty text, non-numeric text or any other
        ''' number falls back to whole.
        ''' </summary>
        Public Overrides Sub SetStatus(ByVal Node As System.Xml.XmlNode, Optional ByVal Doc As System.Xml.XmlDocument = Nothing)
            Dim v As Integer
            If Integer.TryParse(Node.InnerText, v) AndAlso v = PART_EXTERNAL Then
                FItemIndex = v
            Else
                FItemIndex = WHOLE_EXTERNAL
            End If
        End Sub
        ''' <summary>
        ''' Writes the index as the element text, matching what SetStatus parses.
        ''' </summary>
        Public Overrides Sub SaveStatus(ByVal Node As System.Xml.XmlElement, Optional ByVal Doc As System.Xml.XmlDocument = Nothing)
            Dim Element As System.Xml.XmlElement
            Dim ValueAttr As System.Xml.XmlAttribute
            Dim TextElement As System.Xml.XmlText

            Element = Doc.CreateElement("Value")
            ValueAttr = Doc.CreateAttribute(XML_CONST.XML_FACTOR_DATA_ID)
            TextElement = Doc.CreateTextNode(FItemIndex.ToString)

            ValueAttr.Value = FID.ToString
            Element.Attributes.Append(ValueAttr)
            Element.AppendChild(TextElement)

            '追加！
            Node.AppendChild(Element)
        End Sub

    End Class


    ''' <summary>
    ''' A free-text note with a fixed ID and a caption from the shared table.
    ''' </summary>
    Public Class TMemoInputData
        Inherits TCustomInputData

        Private FMemo As String
        Public Property Memo() As String
            Get
                Return FMemo
            End Get
            Set(ByVal value As String)
                FMemo = value
            End Set
        End Property

        Public Sub New()
            Dim cap As String = ""
            FID = MEMO_ID
            InputData.FInputDataCaptionList.TryGetValue("MemoCaption", cap)
            FCaption = cap
        End Sub

        Public Overrides Function Clone() As TCustomInputData
            Dim Result As New TMemoInputData()
            Result.FMemo = FMemo
            Return Result
        End Function
        ''' <summary>
        ''' Takes the node text verbatim, so a saved memo reads back unchanged.
        ''' </summary>
        Public Overrides Sub SetStatus(ByVal Node As System.Xml.XmlNode, Optional ByVal Doc As System.Xml.XmlDocument = Nothing)
            FMemo = Node.InnerText
        End Sub

        Public Overrides Sub SaveStatus(ByVal Node As System.Xml.XmlElement, Optional ByVal Doc As System.Xml.XmlDocument = Nothing)
            Dim Element As System.Xml.XmlElement
            Dim ValueAttr As System.Xml.XmlAttribute
            Dim TextElement As System.Xml.XmlText

            Element = Doc.CreateElement("Value")
            ValueAttr = Doc.CreateAttribute(XML_CONST.XML_FACTOR_DATA_ID)
            TextElement = Doc.CreateTextNode(FMemo)

            ValueAttr.Value = FID.ToString
            Element.Attributes.Append(ValueAttr)
            Element.AppendChild(TextElement)

            '追加！
            Node.AppendChild(Element)
        End Sub
    End Class

    ''' <summary>
    ''' A calculated result with a formula string. Unlike TInputData, it stores the calculation-unit
    ''' number in FValue and derives FDisplayValue from it. The display number is therefore
    ''' recomputed when the value is set and converted when the display measure changes.
    ''' </summary>
    Public Class TCalcInputData
        Inherits TCustomInputData

        Private FValue As Double
        Private FDisplayValue As Double

        Private FFormula As String
        Public ReadOnly Property Formula() As String
            Get
                Return FFormula
            End Get
        End Property
        Private FMeasureManager As TMeasureManager
        Private FCalcMeasure As TMeasure
        Private FDisplayMeasure As TMeasure
        Public ChangeMeasureFlag As Boolean

        Public ReadOnly Property CalcMeasure() As TMeasure
            Get
                Return FCalcMeasure
            End Get
        End Property

        ''' <summary>
        ''' Converts the current display number into the new unit. As in TInputData, a display
        ''' measure must already be set.
        ''' </summary>
        Private Sub SetDisplayMeasure(ByVal Measure As TMeasure)
            FDisplayValue = FMeasureManager.Convert(FDisplayMeasure.ID, Measure.ID, FDisplayValue)
            FDisplayMeasure = Measure
        End Sub

        ''' <summary>
        ''' When a display measure exists, the constructor has also set the calculation measure, so
        ''' both IDs are available for the conversion.
        ''' </summary>
        Private Sub SetValue(ByVal Value As Double)
            FValue = Value
            If IsNothing(FDisplayMeasure) Then
                FDisplayValue = FValue
            Else
                FDisplayValue = FMeasureManager.Convert(FCalcMeasure.ID, FDisplayMeasure.ID, Value)
            End If
        End Sub

        Public WriteOnly Property Value() As Double
            Set(ByVal value As Double)
                SetValue(value)
            End Set
        End Property

        Public Property DisplayMeasure() As TMeasure
            Get
                Return FDisplayMeasure
            End Get
            Set(ByVal value As TMeasure)
                SetDisplayMeasure(value)
            End Set
        End Property

        Public ReadOnly Property DisplayValue() As Double
            Get
                Return FDisplayValue
            End Get
        End Property

        ''' <summary>
        ''' Same measure setup as TInputData: the passed measure is used for calculation and the
        ''' class's user measure for display, or neither when Measure is Nothing.
        ''' </summary>
        Public Sub New(ByVal Caption As String, ByVal Formula As String, ByVal Measure As TMeasure, ByVal MeasureManager As TMeasureManager)
            FID = CALC_ID
            FCaption = Caption
            FFormula = Formula
            FMeasureManager = MeasureManager

            If IsNothing(Measure) Then
                FCalcMeasure = Nothing
                FDisplayMeasure = Nothing
            Else
                FCalcMeasure = Measure
                FDisplayMeasure = FMeasureManager.GetMeasure(Measure.MeasureClass.UserMeasureID)
            End If
        End Sub
        ''' <summary>
        ''' The copy is rebuilt from the calculation measure, so its display measure returns to the
        ''' user default and its display value is recomputed from FValue. A changed display measure
        ''' and ChangeMeasureFlag are not carried over.
        ''' </summary>
        Public Overrides Function Clone() As TCustomInputData
            Dim Result As TCalcInputData
            Result = New TCalcInputData(FCaption, FFormula, FCalcMeasure, FMeasureManager)
            Result.SetValue(FValue)

            Return Result
        End Function
        ''' <summary>
        ''' FValue is written in calculation units with plain ToString, and SetStatus reads it back
        ''' with Double.TryParse.
        ''' </summary>
        Public Overrides Sub SaveStatus(ByVal Node As System.Xml.XmlElement, Optional ByVal Doc As System.Xml.XmlDocument = Nothing)
            Dim Element As System.Xml.XmlElement
            Dim ValueAttr As System.Xml.XmlAttribute
            Dim TextElement As System.Xml.XmlText

            Element = Doc.CreateElement("Value")
            ValueAttr = Doc.CreateAttribute(XML_CONST.XML_FACTOR_DATA_ID)
            TextElement = Doc.CreateTextNode(FValue.ToString)

            ValueAttr.Value = FID.ToString
            Element.Attributes.Append(ValueAttr)
            Element.AppendChild(TextElement)

            '単位の表保存
            If ChangeMeasureFlag And Not IsNothing(DisplayMeasure) Then
                Dim MeasureIDAttr As System.Xml.XmlAttribute
                MeasureIDAttr = Doc.CreateAttribute(InputData.MEASURE_ID_KEY)
                MeasureIDAttr.Value = DisplayMeasure.ID.ToString
                Element.Attributes.Append(MeasureIDAttr)
            End If

            '追加！
            Node.AppendChild(Element)
        End Sub
        ''' <summary>
        ''' Unparsable text sets the value to 0. The value is applied before the saved display
        ''' measure, so the conversion starts from the default unit.
        ''' </summary>
        Public Overrides Sub SetStatus(ByVal Node As System.Xml.XmlNode, Optional ByVal Doc As System.Xml.XmlDocument = Nothing)
            Dim v As Double
            If Double.TryParse(Node.InnerText, v) Then
                SetValue(v)
            Else
                SetValue(0.0)
            End If

            Dim ele As System.Xml.XmlElement
            ele = TryCast(Node, System.Xml.XmlElement)
            If Not IsNothing(ele) Then
                Dim sid As Integer
                If Integer.TryParse(ele.GetAttribute(MEASURE_ID_KEY), sid) Then
                    ' Any exception here is ignored; the flag is set only if the unit change succeeds.
                    Try
                        SetDisplayMeasure(FMeasureManager.GetMeasure(sid))
                        ChangeMeasureFlag = True
                    Catch ex As Exception
                        '例外は握りつぶす
                    End Try
                End If
            Else
                Throw New ApplicationException("TCalcInputData.SetStatus: Not found XmlElement data")
            End If
        End Sub

    End Class

End Class
