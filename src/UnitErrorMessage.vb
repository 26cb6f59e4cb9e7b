''' <summary>
''' Supplies localized error texts by key, plus exceptions that carry those texts. The shared string
''' fields name keys in the s_message table. TErrorMessage loads every row of class error into a
''' table once, through GetInstance, and keeps it in FErrorMessage. Both exception classes look up
''' their text through FErrorMessage, so GetInstance must have run before either is constructed.
''' </summary>
Public Class UnitErrorMessage
    Public Shared ReadOnly ERROR_MOTOR_NUMBER As String = "ErrorMotorNumber"
    Public Shared ReadOnly ERROR_AMP_NUMBER As String = "ErrorAmpNumber"
    Public Shared ReadOnly ERROR_GEARHEAD_NUMBER As String = "ErrorGearHeadNumber"
    Public Shared ReadOnly ERROR_ASSORTMENT_MOTOR_AND_AMP As String = "ErrorAssortmentMotorAndAmp"
    Public Shared ReadOnly ERROR_AMP_200 As String = "ErrorAmp200"
    Public Shared ReadOnly ERROR_AMP_100 As String = "ErrorAmp100"
    Public Shared ReadOnly ERRPR_AMP_THREE200_ONLY As String = "ErrorAmpThree200Only"
    Public Shared ReadOnly ERRPR_AMP_ONE200_ONLY As String = "ErrorAmpOne200Only"
    Public Shared ReadOnly NOT_ATTACHABLE As String = "NotAttachable"
    Public Shared ReadOnly NOT_REMOVE_FACTOR As String = "NotRemoveBecauseNotAttachable"
    Public Shared ReadOnly NOT_INPUT_ACCELERATION As String = "NotInputAcceleration"
    Public Shared ReadOnly NOT_INPUT_DECELERATION As String = "NotInputDeceleration"
    Public Shared ReadOnly NOT_INPUT_DRIVE_PATTERN As String = "NotInputDrivePattern"
    Public Shared ReadOnly NOT_INPUT_ITEM As String = "NotInputItem"
    Public Shared ReadOnly NOT_INPUT_VOLTAGE As String = "NotInputVoltate"
    Public Shared ReadOnly ILLEGAL_TIME_INTERVAL As String = "IllegalTimeInterval"
    Public Shared ReadOnly ILLEGAL_UNDER_SUSPENSION As String = "IllegalUnderSuspension"
    Public Shared ReadOnly INPUT_MINUS_NUMBER As String = "InputMinusNumber"
    Public Shared ReadOnly NOT_INSERT_EXTERNAL_FORCE_FACTOR As String = "NotInsertExternalForceFactor"
    Public Shared ReadOnly NOT_INSERT_FACTOR As String = "NotInsertFactor"
    Public Shared ReadOnly ILLEGAL_NUMBER As String = "IllegalNumber"
    Public Shared ReadOnly NOT_FOUND_FACTOR As String = "NotFoundFactor"
    Public Shared ReadOnly NOT_INSERT_PART_EXTERNAL_FORCE_FACTOR As String = "NotInsertPartExternalForceFactor"
    Public Shared ReadOnly NOT_CONVERT_DRIVE_PATTERN As String = "NotConvertDrivePattern"
    Public Shared ReadOnly ILLEGAL_SIGNOIDAL_CURVE_MODULES As String = "IllegalSigmoidalCurveModulus"
    Public Shared ReadOnly NOT_FOUND_MOTOR_IN_PARTDATAMANAGER As String = "NotFoundMotorInPartDataManager"
    Public Shared ReadOnly ERROR_LOAD_FROM_XML As String = "ErrorLoadFromXml"
    ''' <summary>
    ''' TErrorMessage.GetInstance sets this field, and both exception classes read it.
    ''' </summary>
    Public Shared FErrorMessage As TErrorMessage = Nothing

    Public Class TErrorMessage
        Private FErrorStrings As New Hashtable
        ''' <summary>
        ''' The constructor is private, so instances come only from GetInstance.
        ''' </summary>
        Private Sub New(Query As TADOQuery)
            Dim I As Integer

            Query.DatasetClear()
            Query.SQLClear()
            Query.SQL = "select msg_control, msg_value from s_message where msg_class=?"
            Query.SetAdapter()
            Query.SetParam.SelectCommand.Parameters.Add("@msg_class", OleDb.OleDbType.VarChar).Value = "error"
            Query.Open()
            ' Each msg_control becomes the key for its msg_value. A duplicate msg_control makes
            ' Hashtable.Add throw and stops loading.
            For I = 0 To Query.DataTable.Rows.Count - 1
                FErrorStrings.Add(Query.DataTable.Rows(I).Item("msg_control").ToString, _
                                  Query.DataTable.Rows(I).Item("msg_value").ToString)
            Next
            Query.DatasetClear()
            Query.SqlClear()
        End Sub

        Public Shared Function GetInstance(Query As TADOQuery) As TErrorMessage
            ' Loads only on the first call; later calls ignore Query and return the cached table.
            If IsNothing(FErrorMessage) Then
                FErrorMessage = New TErrorMessage(Query)
            End If
            Return FErrorMessage
        End Function

        Public Function Get_(Key As String) As String
            ' A key absent from the table gives Nothing, and the ToString call then throws
            ' NullReferenceException.
            Return FErrorStrings(Key).ToString
        End Function

        Public Function Get_(Key As String, Text As String) As String
            Dim Value As String
            ' Each %s becomes {0}, so the single Text argument fills every such spot. For example,
            ' "Motor %s not found" with Text M1 becomes "Motor {0} not found" before formatting.
            If FErrorStrings(Key).ToString.IndexOf("%s") >= 0 Then
                Value = FErrorStrings(Key).ToString.Replace("%s", "{0}")
            Else
                Value = FErrorStrings(Key).ToString
            End If
            Return Utility.TFormater.Output.Format(Value, Text)
        End Function
    End Class

    Public Class TErrorMessageException
        Inherits Exception

        Public Sub New(Msg As String)
            ' Msg is a key such as ERROR_MOTOR_NUMBER, not the message text itself.
            MyBase.New(FErrorMessage.Get_(Msg))
        End Sub
    End Class

    Public Class TFormatErrorMessageException
        Inherits Exception

        Public Sub New(Msg As String, Args As List(Of String))
            ' Uses the one-argument lookup, so %s is not converted; the stored text is formatted
            ' with Args as it stands.
            MyBase.New(Utility.TFormater.Output.Format(FErrorMessage.Get_(Msg), Args))
        End Sub
    End Class

End Class
