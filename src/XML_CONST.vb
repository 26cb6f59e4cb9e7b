' Gathers string values behind XML_-prefixed names as Shared ReadOnly fields, grouped by blank
' lines into version entries, motor entries, frame choice factors with their input data, input
' pattern grids, motor and option selections, and user factors. The class only holds these
' strings; callers read each one through XML_CONST at run time, and because the fields are
' ReadOnly rather than Const the values are not copied into other compiled code at build time.
' Option Compare Text affects only comparisons written in this file, which has none, so code
' elsewhere keeps its own case rules.
Option Compare Text

''' <summary>
''' Every member is Shared, so values are read as XML_CONST.Name and no instance is needed.
''' </summary>
Public Class XML_CONST
    Public Shared ReadOnly XML_VENDOR As String = "MSXML"
    Public Shared ReadOnly XML_RENBEBEX As String = "RENBEBEX"

    ''' <summary>
    ''' Unlike its neighbours this value is a phrase with a space, so it reads as message text
    ''' rather than a one-word key.
    ''' </summary>
    Public Shared ReadOnly XML_LOAD_EXCEPTION_MESSAGE As String = "Illegal Format"

    Public Shared ReadOnly XML_APPLICATON_VERSION As String = "ApplicationVersion"
    Public Shared ReadOnly XML_MDB_VERSION As String = "MDBVersion"

    Public Shared ReadOnly XML_MOTOR_COMMIT As String = "Commit"
    Public Shared ReadOnly XML_MOTOR_OPTION As String = "Option"
    Public Shared ReadOnly XML_MOTOR_CAD As String = "Cad"
    ''' <summary>
    ''' The constant names end in CD but the values end in ID, so a search for the text MsvID or
    ''' MxcID finds these two fields.
    ''' </summary>
    Public Shared ReadOnly XML_MOTOR_MSVCD As String = "MsvID"
    Public Shared ReadOnly XML_MOTOR_MXCCD As String = "MxcID"

    Public Shared ReadOnly XML_FRAME_CHOICE_FACTOR As String = "FrameChoiceFactor"
    Public Shared ReadOnly XML_FACTOR_MOTOR As String = "Motor"
    ''' <summary>
    ''' Factor is also the value of XML_USER_FACTOR, and several other values repeat across groups,
    ''' such as Value, InputData and ExternalForce, so the string alone cannot tell which group an
    ''' entry belongs to.
    ''' </summary>
    Public Shared ReadOnly XML_FACTOR As String = "Factor"
    Public Shared ReadOnly XML_FACTOR_ID As String = "FactorID"

    Public Shared ReadOnly XML_FACTOR_DATA As String = "InputData"
    Public Shared ReadOnly XML_FACTOR_DATA_VALUE As String = "Value"
    Public Shared ReadOnly XML_FACTOR_DATA_ID As String = "InputDataID"

    Public Shared ReadOnly XML_PATTERN_INPUT As String = "FrameInputPattern"
    Public Shared ReadOnly XML_PATTERN_GRID As String = "Grid"
    Public Shared ReadOnly XML_PATTERN_BEHAVIOR As String = "PatternBehavior"
    Public Shared ReadOnly XML_PATTERN_BEHAVIOR_STRAIGHT As String = "Straight"
    Public Shared ReadOnly XML_PATTERN_BEHAVIOR_ROLLING As String = "Rolling"
    Public Shared ReadOnly XML_PATTERN_SELECTED_TYPE As String = "SelectedInputType"
    Public Shared ReadOnly XML_PATTERN_TYPE As String = "InputType"
    Public Shared ReadOnly XML_PATTERN_TYPE_SPEED As String = "Speed"
    Public Shared ReadOnly XML_PATTERN_TYPE_POSITION As String = "Position"
    Public Shared ReadOnly XML_PATTERN_GRID_ROW As String = "Row"
    Public Shared ReadOnly XML_PATTERN_GRID_CELL_VALUE As String = "Value"
    Public Shared ReadOnly XML_PATTERN_EXTERNAL_FORCE As String = "ExternalForce"
    Public Shared ReadOnly XML_PATTERN_EXTERNAL_FORCE_COL As String = "ExternalForceCol"
    Public Shared ReadOnly XML_PATTERN_EXTERNAL_FORCE_ROW As String = "ExternalForceRow"

    ''' <summary>
    ''' These motor values match the option-select ones below for Function, Series and Phase through
    ''' GearShaft; InputSupply, PositionRange and WithPowerCable appear only here.
    ''' </summary>
    Public Shared ReadOnly XML_FRAME_CHOICE_MOTOR As String = "FrameChoiceMotor"
    Public Shared ReadOnly XML_MOTOR_FUNCTION As String = "Function"
    Public Shared ReadOnly XML_MOTOR_SERIES As String = "Series"
    Public Shared ReadOnly XML_MOTOR_PHASE As String = "Phase"
    Public Shared ReadOnly XML_MOTOR_SUPPLY As String = "Supply"
    Public Shared ReadOnly XML_MOTOR_BRAKE As String = "Brake"
    Public Shared ReadOnly XML_MOTOR_ENCODER As String = "Encoder"
    Public Shared ReadOnly XML_MOTOR_GEAR As String = "Gear"
    Public Shared ReadOnly XML_MOTOR_OILSEAL As String = "OilSeal"
    Public Shared ReadOnly XML_MOTOR_MOTORSHAFT As String = "MotorShaft"
    Public Shared ReadOnly XML_MOTOR_GEARTYPE As String = "GearType"
    Public Shared ReadOnly XML_MOTOR_GEARRATE As String = "GearRate"
    Public Shared ReadOnly XML_MOTOR_GEARSHAFT As String = "GearShaft"
    Public Shared ReadOnly XML_MOTOR_INPUTSUPPLY As String = "InputSupply"
    Public Shared ReadOnly XML_MOTOR_POSITIONRANGE As String = "PositionRange"
    Public Shared ReadOnly XML_MOTOR_WITHPOWERCABLE As String = "WithPowerCable"

    Public Shared ReadOnly XML_FRAME_OPTION_SELECT As String = "FrameOptionSelect"
    Public Shared ReadOnly XML_OPTION_SELECT_FUNCTION As String = "Function"
    Public Shared ReadOnly XML_OPTION_SELECT_SERIES As String = "Series"
    ''' <summary>
    ''' Output exists only in the option-select group and has no motor-group counterpart.
    ''' </summary>
    Public Shared ReadOnly XML_OPTION_SELECT_OUTPUT As String = "Output"
    Public Shared ReadOnly XML_OPTION_SELECT_PHASE As String = "Phase"
    Public Shared ReadOnly XML_OPTION_SELECT_SUPPLY As String = "Supply"
    Public Shared ReadOnly XML_OPTION_SELECT_BRAKE As String = "Brake"
    Public Shared ReadOnly XML_OPTION_SELECT_ENCODER As String = "Encoder"
    Public Shared ReadOnly XML_OPTION_SELECT_GEAR As String = "Gear"
    Public Shared ReadOnly XML_OPTION_SELECT_OILSEAL As String = "OilSeal"
    Public Shared ReadOnly XML_OPTION_SELECT_MOTORSHAFT As String = "MotorShaft"
    Public Shared ReadOnly XML_OPTION_SELECT_GEARTYPE As String = "GearType"
    Public Shared ReadOnly XML_OPTION_SELECT_GEARRATE As String = "GearRate"
    Public Shared ReadOnly XML_OPTION_SELECT_GEARSHAFT As String = "GearShaft"

    Public Shared ReadOnly XML_FRAME_OPTION_DETAIL As String = "FrameSelectOptionDetail"

    ''' <summary>
    ''' MaxID sits apart from the per-factor ID value, so the two strings never collide.
    ''' </summary>
    Public Shared ReadOnly XML_USER_FACTOR_MAX_ID As String = "MaxID"
    Public Shared ReadOnly XML_USER_FACTOR As String = "Factor"
    Public Shared ReadOnly XML_USER_FACTOR_ID As String = "ID"
    Public Shared ReadOnly XML_USER_FACTOR_CAPTION As String = "Caption"
    Public Shared ReadOnly XML_USER_FACTOR_BLOCK_ID As String = "BlockID"
    Public Shared ReadOnly XML_USER_FACTOR_NOTE As String = "Note"
    Public Shared ReadOnly XML_USER_FACTOR_EXTERNAL_FORCE As String = "ExternalForce"
    Public Shared ReadOnly XML_USER_FACTOR_FORMULA As String = "Formula"
    Public Shared ReadOnly XML_USER_FACTOR_VERTICALITY As String = "Verticality"
    Public Shared ReadOnly XML_USER_FACTOR_INPUTDATA_LIST As String = "InputData"
    Public Shared ReadOnly XML_USER_FACTOR_ID_LIST As String = "ID_LIST"
End Class
