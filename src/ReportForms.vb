''' <summary>
''' The report preview forms and their data sets. Each form is a ReportViewer filling the form, bound
''' to one layout (src/Reports/*.rdlc, embedded) and to every table of its data set under the table's
''' name, which is the layout's data set name. The code fills the tables through each column's
''' DefaultValue and New/Add…Row, and reaches some columns by name with CallByName.
''' </summary>
Public Class TReportForm
    Inherits Form
    ''' <summary>
    ''' Created by the field initializer, which runs before any constructor body, so the viewer
    ''' already exists when a derived form's New calls Bind. It is docked to fill but is not on the
    ''' form until Bind adds it to Controls. WithEvents lets derived forms hook its events with
    ''' Handles.
    ''' </summary>
    Friend WithEvents ReportViewer1 As New Microsoft.Reporting.WinForms.ReportViewer With {.Dock = DockStyle.Fill}

    ''' <summary>
    ''' Call this once, from the derived form's constructor. Each call adds the viewer to Controls
    ''' again and appends one more data source per table, and nothing here ever removes a source.
    ''' Layout is the bare file stem: for example "ReportCommitMotorTorque" becomes the resource
    ''' name "Elvira.ReportCommitMotorTorque.rdlc", which must match the embedded name exactly.
    ''' </summary>
    Protected Sub Bind(Layout As String, DataSet As DataSet)
        ' The size is set before the viewer is added. Because the viewer is docked to fill, it
        ' takes the whole 900 by 700 client area and follows later resizes.
        ClientSize = New Size(900, 700)
        Controls.Add(ReportViewer1)
        ReportViewer1.LocalReport.ReportEmbeddedResource = "Elvira." & Layout & ".rdlc"
        ' Each data source is named from its table's TableName, so the names must already be set
        ' before this loop runs. The data set constructors set them. Each form's data set field
        ' initializer runs before the form's New, so the names are in place here, while the tables
        ' are still empty.
        For Each Table As DataTable In DataSet.Tables
            ' For a two-table set this adds DataTable1 and then DataTable2, the order in which the
            ' constructors put them into Tables.
            ReportViewer1.LocalReport.DataSources.Add(New Microsoft.Reporting.WinForms.ReportDataSource(Table.TableName, Table))
        Next
    End Sub
End Class

''' <summary>A data set whose table is named DataTable1.</summary>
Public Class TReportUserDataSet(Of T1 As {DataTable, New})
    Inherits DataSet
    ''' <summary>
    ''' An auto-property with an initializer, so each data set gets its own new T1, which the New
    ''' constraint allows. Being ReadOnly, the table can be filled but never swapped for another
    ''' instance, so the table bound by Bind is the one that gets filled.
    ''' </summary>
    Public ReadOnly Property DataTable1 As New T1
    Public Sub New()
        ' Renaming before Tables.Add gives the table the same name whatever T1 is. Bind hands this
        ' name to the report, so it must match the data set name inside the layout.
        DataTable1.TableName = "DataTable1"
        ' A DataTable can belong to only one DataSet, and Tables.Add throws otherwise. The
        ' initializer above supplies a fresh table for every data set, which avoids that.
        Tables.Add(DataTable1)
    End Sub
End Class

''' <summary>A data set whose tables are named DataTable1 and DataTable2.</summary>
Public Class TReportUserDataSet(Of T1 As {DataTable, New}, T2 As {DataTable, New})
    Inherits TReportUserDataSet(Of T1)
    ''' <summary>
    ''' VB tells the two generic classes apart by their count of type parameters, so this one
    ''' extends the one-table class. This initializer runs after the base constructor has named and
    ''' added DataTable1, so Tables always holds DataTable1 first and DataTable2 second.
    ''' </summary>
    Public ReadOnly Property DataTable2 As New T2
    Public Sub New()
        ' The second table needs its own name, because Tables.Add throws on a table name already
        ' in the set. This matters when T1 and T2 are the same type, as in the summary form.
        DataTable2.TableName = "DataTable2"
        Tables.Add(DataTable2)
    End Sub
End Class

''' <summary>The typed row calls, for either table of a data set. Every column is a String.</summary>
Public Class TReportDataTable
    Inherits DataTable
    ''' <summary>
    ''' Both New…Row methods return NewRow(): a detached row shaped by this table's columns and
    ''' filled with each column's DefaultValue, not part of Rows until it is added. The two names do
    ''' the same thing, so fill code written for either table runs against any TReportDataTable.
    ''' </summary>
    Public Function NewDataTable1Row() As DataRow
        Return NewRow()
    End Function
    ''' <summary>
    ''' DataRowCollection.Add throws if the row already belongs to this table's Rows or was made by
    ''' another table. A row from NewDataTable1Row can therefore be added once, and only to the
    ''' table that created it.
    ''' </summary>
    Public Sub AddDataTable1Row(Row As DataRow)
        Rows.Add(Row)
    End Sub
    Public Function NewDataTable2Row() As DataRow
        Return NewRow()
    End Function
    Public Sub AddDataTable2Row(Row As DataRow)
        Rows.Add(Row)
    End Sub
End Class

Public Class _ReportCommitMotor_SummuryForm
    Inherits TReportForm
    ''' <summary>
    ''' Naming the same column type twice gives two separate table instances with identical columns,
    ''' named DataTable1 and DataTable2 by the data set. As a field initializer it runs before New,
    ''' so Bind below sees both tables.
    ''' </summary>
    Friend ReadOnly _ReportCommitMotor_SummuryUserDataSet As New TReportUserDataSet(Of TSummuryDataTable, TSummuryDataTable)
    Public Sub New()
        ' Binds the layout "Elvira.ReportCommitMotorSummury.rdlc" to both tables, under the names
        ' DataTable1 and DataTable2.
        Bind("ReportCommitMotorSummury", _ReportCommitMotor_SummuryUserDataSet)
    End Sub
End Class

Public Class _ReportCommitMotor_DrivePatternStraightForm
    Inherits TReportForm
    ''' <summary>
    ''' One table, so only DataTable1 is bound. Its nine columns are the row number and values 1 to
    ''' 8.
    ''' </summary>
    Friend ReadOnly _ReportCommitMotor_DrivePatternStraightUserDataSet As New TReportUserDataSet(Of TPatternDataTable)
    Public Sub New()
        Bind("ReportCommitMotorDrivePatternStraight", _ReportCommitMotor_DrivePatternStraightUserDataSet)
    End Sub
End Class

Public Class _ReportCommitMotor_DrivePatternRollingForm
    Inherits TReportForm
    ''' <summary>
    ''' The rolling table extends the straight one, so its layout sees the same nine columns plus
    ''' values 9 and 10, eleven in all.
    ''' </summary>
    Friend ReadOnly _ReportCommitMotor_DrivePatternRollingUserDataSet As New TReportUserDataSet(Of TPatternRollingDataTable)
    Public Sub New()
        Bind("ReportCommitMotorDrivePatternRolling", _ReportCommitMotor_DrivePatternRollingUserDataSet)
    End Sub
End Class

Public Class _ReportCommitMotor_BlockPatternForm
    Inherits TReportForm
    ''' <summary>
    ''' Two different table types under fixed names: the layout has to find the block columns under
    ''' DataTable1 and the motor carry columns under DataTable2.
    ''' </summary>
    Friend ReadOnly _ReportCommitMotor_BlockPatternUserDataSet As New TReportUserDataSet(Of TBlockDataTable1, TBlockDataTable2)
    Public Sub New()
        Bind("ReportCommitMotorBlockPattern", _ReportCommitMotor_BlockPatternUserDataSet)
    End Sub
End Class

Public Class _ReportCommitMotor_TorqueForm
    Inherits TReportForm
    ''' <summary>
    ''' Uses its own table type rather than the pattern type, so LRItem4Value and LRItem8Value do
    ''' not exist here, and reaching either by name on this table fails.
    ''' </summary>
    Friend ReadOnly _ReportCommitMotor_TorqueUserDataSet As New TReportUserDataSet(Of TTorqueDataTable)
    Public Sub New()
        Bind("ReportCommitMotorTorque", _ReportCommitMotor_TorqueUserDataSet)
    End Sub
End Class

Public Class _ReportCommitMotor_DischargeForm
    Inherits TReportForm
    ''' <summary>
    ''' Reuses the straight pattern's table type, so discharge rows have exactly the straight
    ''' pattern's nine columns, bound to a different layout.
    ''' </summary>
    Friend ReadOnly _ReportCommitMotor_DischargeUserDataSet As New TReportUserDataSet(Of TPatternDataTable)
    Public Sub New()
        Bind("ReportCommitMotorDischarge", _ReportCommitMotor_DischargeUserDataSet)
    End Sub
End Class

Public Class _ReportSelectOptionForm
    Inherits TReportForm
    ''' <summary>
    ''' The option table declares no column properties. Rows go in through its six-string
    ''' AddDataTable1Row, or through columns looked up by name.
    ''' </summary>
    Friend ReadOnly _UserDataSetSelectOption As New TReportUserDataSet(Of TSelectOptionDataTable)
    Public Sub New()
        Bind("ReportSelectOption", _UserDataSetSelectOption)
    End Sub
End Class

''' <summary>The input values both the summary and the block pattern list per element.</summary>
Public Class TInputDataTable
    Inherits TReportDataTable
    ''' <summary>
    ''' Each column property's initializer calls Columns.Add when the table is constructed, base
    ''' class first and then in declaration order, so this order is also the column order.
    ''' Columns.Add(name) throws on a name already in the table, so a subclass cannot redeclare any
    ''' of these names.
    ''' </summary>
    Public ReadOnly Property LRItemInputDataValue1Column As DataColumn = Columns.Add("LRItemInputDataValue1")
    Public ReadOnly Property LRItemInputDataValue2Column As DataColumn = Columns.Add("LRItemInputDataValue2")
    ''' <summary>
    ''' Values 1 to 3 have no matching title columns in this class. Titles 1 to 3 exist only in
    ''' TBlockDataTable1, so a summary row carries Value1 to Value3 without titles.
    ''' </summary>
    Public ReadOnly Property LRItemInputDataValue3Column As DataColumn = Columns.Add("LRItemInputDataValue3")
    ''' <summary>
    ''' From 4 to 16 each title is followed by its value. The table totals 29 columns: three values
    ''' plus thirteen title-value pairs.
    ''' </summary>
    Public ReadOnly Property LRItemInputDataTitle4Column As DataColumn = Columns.Add("LRItemInputDataTitle4")
    Public ReadOnly Property LRItemInputDataValue4Column As DataColumn = Columns.Add("LRItemInputDataValue4")
    Public ReadOnly Property LRItemInputDataTitle5Column As DataColumn = Columns.Add("LRItemInputDataTitle5")
    Public ReadOnly Property LRItemInputDataValue5Column As DataColumn = Columns.Add("LRItemInputDataValue5")
    Public ReadOnly Property LRItemInputDataTitle6Column As DataColumn = Columns.Add("LRItemInputDataTitle6")
    Public ReadOnly Property LRItemInputDataValue6Column As DataColumn = Columns.Add("LRItemInputDataValue6")
    Public ReadOnly Property LRItemInputDataTitle7Column As DataColumn = Columns.Add("LRItemInputDataTitle7")
    Public ReadOnly Property LRItemInputDataValue7Column As DataColumn = Columns.Add("LRItemInputDataValue7")
    Public ReadOnly Property LRItemInputDataTitle8Column As DataColumn = Columns.Add("LRItemInputDataTitle8")
    Public ReadOnly Property LRItemInputDataValue8Column As DataColumn = Columns.Add("LRItemInputDataValue8")
    Public ReadOnly Property LRItemInputDataTitle9Column As DataColumn = Columns.Add("LRItemInputDataTitle9")
    Public ReadOnly Property LRItemInputDataValue9Column As DataColumn = Columns.Add("LRItemInputDataValue9")
    Public ReadOnly Property LRItemInputDataTitle10Column As DataColumn = Columns.Add("LRItemInputDataTitle10")
    Public ReadOnly Property LRItemInputDataValue10Column As DataColumn = Columns.Add("LRItemInputDataValue10")
    Public ReadOnly Property LRItemInputDataTitle11Column As DataColumn = Columns.Add("LRItemInputDataTitle11")
    Public ReadOnly Property LRItemInputDataValue11Column As DataColumn = Columns.Add("LRItemInputDataValue11")
    Public ReadOnly Property LRItemInputDataTitle12Column As DataColumn = Columns.Add("LRItemInputDataTitle12")
    Public ReadOnly Property LRItemInputDataValue12Column As DataColumn = Columns.Add("LRItemInputDataValue12")
    Public ReadOnly Property LRItemInputDataTitle13Column As DataColumn = Columns.Add("LRItemInputDataTitle13")
    Public ReadOnly Property LRItemInputDataValue13Column As DataColumn = Columns.Add("LRItemInputDataValue13")
    Public ReadOnly Property LRItemInputDataTitle14Column As DataColumn = Columns.Add("LRItemInputDataTitle14")
    Public ReadOnly Property LRItemInputDataValue14Column As DataColumn = Columns.Add("LRItemInputDataValue14")
    Public ReadOnly Property LRItemInputDataTitle15Column As DataColumn = Columns.Add("LRItemInputDataTitle15")
    Public ReadOnly Property LRItemInputDataValue15Column As DataColumn = Columns.Add("LRItemInputDataValue15")
    Public ReadOnly Property LRItemInputDataTitle16Column As DataColumn = Columns.Add("LRItemInputDataTitle16")
    Public ReadOnly Property LRItemInputDataValue16Column As DataColumn = Columns.Add("LRItemInputDataValue16")
End Class

''' <summary>Summary: one row per element; elements 1, 3, 5… go to DataTable1, 2, 4, 6… to DataTable2.</summary>
Public Class TSummuryDataTable
    Inherits TInputDataTable
    ''' <summary>
    ''' Added after the 29 inherited columns, giving 31 in all.
    ''' </summary>
    Public ReadOnly Property RecNoColumn As DataColumn = Columns.Add("RecNo")
    ''' <summary>
    ''' The same column name appears in TBlockDataTable1. Each class declares it separately because
    ''' neither inherits from the other.
    ''' </summary>
    Public ReadOnly Property LRImageFactorImageColumn As DataColumn = Columns.Add("LRImageFactorImage")
End Class

''' <summary>Straight drive pattern and regeneration: row number and eight values.</summary>
Public Class TPatternDataTable
    Inherits TReportDataTable
    ''' <summary>
    ''' Each property keeps the DataColumn it added, so code can reach a column through the property
    ''' instead of through a string index.
    ''' </summary>
    Public ReadOnly Property LRItemNoValueColumn As DataColumn = Columns.Add("LRItemNoValue")
    Public ReadOnly Property LRItem1ValueColumn As DataColumn = Columns.Add("LRItem1Value")
    Public ReadOnly Property LRItem2ValueColumn As DataColumn = Columns.Add("LRItem2Value")
    Public ReadOnly Property LRItem3ValueColumn As DataColumn = Columns.Add("LRItem3Value")
    Public ReadOnly Property LRItem4ValueColumn As DataColumn = Columns.Add("LRItem4Value")
    Public ReadOnly Property LRItem5ValueColumn As DataColumn = Columns.Add("LRItem5Value")
    Public ReadOnly Property LRItem6ValueColumn As DataColumn = Columns.Add("LRItem6Value")
    Public ReadOnly Property LRItem7ValueColumn As DataColumn = Columns.Add("LRItem7Value")
    Public ReadOnly Property LRItem8ValueColumn As DataColumn = Columns.Add("LRItem8Value")
End Class

''' <summary>Rolling drive pattern: two values more.</summary>
Public Class TPatternRollingDataTable
    Inherits TPatternDataTable
    ''' <summary>
    ''' Base columns are added first, so these two follow LRItem8Value as the tenth and eleventh
    ''' columns.
    ''' </summary>
    Public ReadOnly Property LRItem9ValueColumn As DataColumn = Columns.Add("LRItem9Value")
    Public ReadOnly Property LRItem10ValueColumn As DataColumn = Columns.Add("LRItem10Value")
End Class

''' <summary>Torque: row number and values 1-3, 5-7, 9 and 10.</summary>
Public Class TTorqueDataTable
    Inherits TReportDataTable
    ''' <summary>
    ''' Declared from scratch rather than inheriting TPatternDataTable. It also has nine columns,
    ''' but not the same set: 4 and 8 are left out.
    ''' </summary>
    Public ReadOnly Property LRItemNoValueColumn As DataColumn = Columns.Add("LRItemNoValue")
    Public ReadOnly Property LRItem1ValueColumn As DataColumn = Columns.Add("LRItem1Value")
    Public ReadOnly Property LRItem2ValueColumn As DataColumn = Columns.Add("LRItem2Value")
    Public ReadOnly Property LRItem3ValueColumn As DataColumn = Columns.Add("LRItem3Value")
    Public ReadOnly Property LRItem5ValueColumn As DataColumn = Columns.Add("LRItem5Value")
    Public ReadOnly Property LRItem6ValueColumn As DataColumn = Columns.Add("LRItem6Value")
    Public ReadOnly Property LRItem7ValueColumn As DataColumn = Columns.Add("LRItem7Value")
    ''' <summary>
    ''' Numbers jump from 7 to 9. Code that builds names of the form LRItemNValue for this table
    ''' must skip 4 and 8, or the lookup of the missing column fails.
    ''' </summary>
    Public ReadOnly Property LRItem9ValueColumn As DataColumn = Columns.Add("LRItem9Value")
    Public ReadOnly Property LRItem10ValueColumn As DataColumn = Columns.Add("LRItem10Value")
End Class

''' <summary>Block pattern: one row per element.</summary>
Public Class TBlockDataTable1
    Inherits TInputDataTable
    ''' <summary>
    ''' Added after the 29 inherited input columns. With the 32 declared here the table has 61
    ''' columns.
    ''' </summary>
    Public ReadOnly Property LRItemFactorTitleColumn As DataColumn = Columns.Add("LRItemFactorTitle")
    Public ReadOnly Property LRImageFactorImageColumn As DataColumn = Columns.Add("LRImageFactorImage")
    ''' <summary>
    ''' The unnumbered title and value and Titles 1 to 3 sit beside the inherited Value1 to Value3
    ''' and Titles 4 to 16. Only in this class does the title set run from 1 to 16.
    ''' </summary>
    Public ReadOnly Property LRItemInputDataTitleColumn As DataColumn = Columns.Add("LRItemInputDataTitle")
    Public ReadOnly Property LRItemInputDataValueColumn As DataColumn = Columns.Add("LRItemInputDataValue")
    Public ReadOnly Property LRItemInputDataTitle1Column As DataColumn = Columns.Add("LRItemInputDataTitle1")
    Public ReadOnly Property LRItemInputDataTitle2Column As DataColumn = Columns.Add("LRItemInputDataTitle2")
    Public ReadOnly Property LRItemInputDataTitle3Column As DataColumn = Columns.Add("LRItemInputDataTitle3")
    ''' <summary>
    ''' One unnumbered carry title, then twelve title-value pairs numbered 1 to 12.
    ''' </summary>
    Public ReadOnly Property LRItemCarryDataTitleColumn As DataColumn = Columns.Add("LRItemCarryDataTitle")
    Public ReadOnly Property LRItemCarryDataTitle1Column As DataColumn = Columns.Add("LRItemCarryDataTitle1")
    Public ReadOnly Property LRItemCarryDataValue1Column As DataColumn = Columns.Add("LRItemCarryDataValue1")
    Public ReadOnly Property LRItemCarryDataTitle2Column As DataColumn = Columns.Add("LRItemCarryDataTitle2")
    Public ReadOnly Property LRItemCarryDataValue2Column As DataColumn = Columns.Add("LRItemCarryDataValue2")
    Public ReadOnly Property LRItemCarryDataTitle3Column As DataColumn = Columns.Add("LRItemCarryDataTitle3")
    Public ReadOnly Property LRItemCarryDataValue3Column As DataColumn = Columns.Add("LRItemCarryDataValue3")
    Public ReadOnly Property LRItemCarryDataTitle4Column As DataColumn = Columns.Add("LRItemCarryDataTitle4")
    Public ReadOnly Property LRItemCarryDataValue4Column As DataColumn = Columns.Add("LRItemCarryDataValue4")
    Public ReadOnly Property LRItemCarryDataTitle5Column As DataColumn = Columns.Add("LRItemCarryDataTitle5")
    Public ReadOnly Property LRItemCarryDataValue5Column As DataColumn = Columns.Add("LRItemCarryDataValue5")
    Public ReadOnly Property LRItemCarryDataTitle6Column As DataColumn = Columns.Add("LRItemCarryDataTitle6")
    Public ReadOnly Property LRItemCarryDataValue6Column As DataColumn = Columns.Add("LRItemCarryDataValue6")
    Public ReadOnly Property LRItemCarryDataTitle7Column As DataColumn = Columns.Add("LRItemCarryDataTitle7")
    Public ReadOnly Property LRItemCarryDataValue7Column As DataColumn = Columns.Add("LRItemCarryDataValue7")
    Public ReadOnly Property LRItemCarryDataTitle8Column As DataColumn = Columns.Add("LRItemCarryDataTitle8")
    Public ReadOnly Property LRItemCarryDataValue8Column As DataColumn = Columns.Add("LRItemCarryDataValue8")
    Public ReadOnly Property LRItemCarryDataTitle9Column As DataColumn = Columns.Add("LRItemCarryDataTitle9")
    Public ReadOnly Property LRItemCarryDataValue9Column As DataColumn = Columns.Add("LRItemCarryDataValue9")
    Public ReadOnly Property LRItemCarryDataTitle10Column As DataColumn = Columns.Add("LRItemCarryDataTitle10")
    Public ReadOnly Property LRItemCarryDataValue10Column As DataColumn = Columns.Add("LRItemCarryDataValue10")
    Public ReadOnly Property LRItemCarryDataTitle11Column As DataColumn = Columns.Add("LRItemCarryDataTitle11")
    Public ReadOnly Property LRItemCarryDataValue11Column As DataColumn = Columns.Add("LRItemCarryDataValue11")
    Public ReadOnly Property LRItemCarryDataTitle12Column As DataColumn = Columns.Add("LRItemCarryDataTitle12")
    Public ReadOnly Property LRItemCarryDataValue12Column As DataColumn = Columns.Add("LRItemCarryDataValue12")
End Class

''' <summary>Block pattern: the motor's carry values, one row.</summary>
Public Class TBlockDataTable2
    Inherits TReportDataTable
    ''' <summary>
    ''' The Top group lists its values in FF, FT, TF, TT order, while each numbered group lists FF,
    ''' TF, FT, TT. The layout binds by name, so the difference does not matter there. Positional
    ''' access such as Rows.Add(values) must follow each group's own order.
    ''' </summary>
    Public ReadOnly Property LRItemMotorCarryDataTitleTopColumn As DataColumn = Columns.Add("LRItemMotorCarryDataTitleTop")
    Public ReadOnly Property LRItemMotorCarryDataValueFFTopColumn As DataColumn = Columns.Add("LRItemMotorCarryDataValueFFTop")
    Public ReadOnly Property LRItemMotorCarryDataValueFTTopColumn As DataColumn = Columns.Add("LRItemMotorCarryDataValueFTTop")
    Public ReadOnly Property LRItemMotorCarryDataValueTFTopColumn As DataColumn = Columns.Add("LRItemMotorCarryDataValueTFTop")
    Public ReadOnly Property LRItemMotorCarryDataValueTTTopColumn As DataColumn = Columns.Add("LRItemMotorCarryDataValueTTTop")
    ''' <summary>
    ''' The image column sits between the Top group and group 1, so group 1 starts at the seventh
    ''' column.
    ''' </summary>
    Public ReadOnly Property LRImageMotorImageColumn As DataColumn = Columns.Add("LRImageMotorImage")
    ''' <summary>
    ''' Groups 1 to 14 each have one title and four values. With the six columns above, the table
    ''' totals 6 + 14 × 5 = 76 columns.
    ''' </summary>
    Public ReadOnly Property LRItemMotorCarryDataTitle1Column As DataColumn = Columns.Add("LRItemMotorCarryDataTitle1")
    Public ReadOnly Property LRItemMotorCarryDataValueFF1Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueFF1")
    Public ReadOnly Property LRItemMotorCarryDataValueTF1Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueTF1")
    Public ReadOnly Property LRItemMotorCarryDataValueFT1Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueFT1")
    Public ReadOnly Property LRItemMotorCarryDataValueTT1Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueTT1")
    Public ReadOnly Property LRItemMotorCarryDataTitle2Column As DataColumn = Columns.Add("LRItemMotorCarryDataTitle2")
    Public ReadOnly Property LRItemMotorCarryDataValueFF2Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueFF2")
    Public ReadOnly Property LRItemMotorCarryDataValueTF2Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueTF2")
    Public ReadOnly Property LRItemMotorCarryDataValueFT2Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueFT2")
    Public ReadOnly Property LRItemMotorCarryDataValueTT2Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueTT2")
    Public ReadOnly Property LRItemMotorCarryDataTitle3Column As DataColumn = Columns.Add("LRItemMotorCarryDataTitle3")
    Public ReadOnly Property LRItemMotorCarryDataValueFF3Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueFF3")
    Public ReadOnly Property LRItemMotorCarryDataValueTF3Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueTF3")
    Public ReadOnly Property LRItemMotorCarryDataValueFT3Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueFT3")
    Public ReadOnly Property LRItemMotorCarryDataValueTT3Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueTT3")
    Public ReadOnly Property LRItemMotorCarryDataTitle4Column As DataColumn = Columns.Add("LRItemMotorCarryDataTitle4")
    Public ReadOnly Property LRItemMotorCarryDataValueFF4Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueFF4")
    Public ReadOnly Property LRItemMotorCarryDataValueTF4Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueTF4")
    Public ReadOnly Property LRItemMotorCarryDataValueFT4Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueFT4")
    Public ReadOnly Property LRItemMotorCarryDataValueTT4Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueTT4")
    Public ReadOnly Property LRItemMotorCarryDataTitle5Column As DataColumn = Columns.Add("LRItemMotorCarryDataTitle5")
    Public ReadOnly Property LRItemMotorCarryDataValueFF5Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueFF5")
    Public ReadOnly Property LRItemMotorCarryDataValueTF5Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueTF5")
    Public ReadOnly Property LRItemMotorCarryDataValueFT5Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueFT5")
    Public ReadOnly Property LRItemMotorCarryDataValueTT5Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueTT5")
    Public ReadOnly Property LRItemMotorCarryDataTitle6Column As DataColumn = Columns.Add("LRItemMotorCarryDataTitle6")
    Public ReadOnly Property LRItemMotorCarryDataValueFF6Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueFF6")
    Public ReadOnly Property LRItemMotorCarryDataValueTF6Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueTF6")
    Public ReadOnly Property LRItemMotorCarryDataValueFT6Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueFT6")
    Public ReadOnly Property LRItemMotorCarryDataValueTT6Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueTT6")
    Public ReadOnly Property LRItemMotorCarryDataTitle7Column As DataColumn = Columns.Add("LRItemMotorCarryDataTitle7")
    Public ReadOnly Property LRItemMotorCarryDataValueFF7Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueFF7")
    Public ReadOnly Property LRItemMotorCarryDataValueTF7Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueTF7")
    Public ReadOnly Property LRItemMotorCarryDataValueFT7Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueFT7")
    Public ReadOnly Property LRItemMotorCarryDataValueTT7Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueTT7")
    Public ReadOnly Property LRItemMotorCarryDataTitle8Column As DataColumn = Columns.Add("LRItemMotorCarryDataTitle8")
    Public ReadOnly Property LRItemMotorCarryDataValueFF8Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueFF8")
    Public ReadOnly Property LRItemMotorCarryDataValueTF8Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueTF8")
    Public ReadOnly Property LRItemMotorCarryDataValueFT8Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueFT8")
    Public ReadOnly Property LRItemMotorCarryDataValueTT8Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueTT8")
    Public ReadOnly Property LRItemMotorCarryDataTitle9Column As DataColumn = Columns.Add("LRItemMotorCarryDataTitle9")
    Public ReadOnly Property LRItemMotorCarryDataValueFF9Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueFF9")
    Public ReadOnly Property LRItemMotorCarryDataValueTF9Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueTF9")
    Public ReadOnly Property LRItemMotorCarryDataValueFT9Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueFT9")
    Public ReadOnly Property LRItemMotorCarryDataValueTT9Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueTT9")
    Public ReadOnly Property LRItemMotorCarryDataTitle10Column As DataColumn = Columns.Add("LRItemMotorCarryDataTitle10")
    Public ReadOnly Property LRItemMotorCarryDataValueFF10Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueFF10")
    Public ReadOnly Property LRItemMotorCarryDataValueTF10Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueTF10")
    Public ReadOnly Property LRItemMotorCarryDataValueFT10Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueFT10")
    Public ReadOnly Property LRItemMotorCarryDataValueTT10Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueTT10")
    Public ReadOnly Property LRItemMotorCarryDataTitle11Column As DataColumn = Columns.Add("LRItemMotorCarryDataTitle11")
    Public ReadOnly Property LRItemMotorCarryDataValueFF11Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueFF11")
    Public ReadOnly Property LRItemMotorCarryDataValueTF11Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueTF11")
    Public ReadOnly Property LRItemMotorCarryDataValueFT11Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueFT11")
    Public ReadOnly Property LRItemMotorCarryDataValueTT11Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueTT11")
    Public ReadOnly Property LRItemMotorCarryDataTitle12Column As DataColumn = Columns.Add("LRItemMotorCarryDataTitle12")
    Public ReadOnly Property LRItemMotorCarryDataValueFF12Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueFF12")
    Public ReadOnly Property LRItemMotorCarryDataValueTF12Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueTF12")
    Public ReadOnly Property LRItemMotorCarryDataValueFT12Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueFT12")
    Public ReadOnly Property LRItemMotorCarryDataValueTT12Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueTT12")
    Public ReadOnly Property LRItemMotorCarryDataTitle13Column As DataColumn = Columns.Add("LRItemMotorCarryDataTitle13")
    Public ReadOnly Property LRItemMotorCarryDataValueFF13Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueFF13")
    Public ReadOnly Property LRItemMotorCarryDataValueTF13Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueTF13")
    Public ReadOnly Property LRItemMotorCarryDataValueFT13Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueFT13")
    Public ReadOnly Property LRItemMotorCarryDataValueTT13Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueTT13")
    Public ReadOnly Property LRItemMotorCarryDataTitle14Column As DataColumn = Columns.Add("LRItemMotorCarryDataTitle14")
    Public ReadOnly Property LRItemMotorCarryDataValueFF14Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueFF14")
    Public ReadOnly Property LRItemMotorCarryDataValueTF14Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueTF14")
    Public ReadOnly Property LRItemMotorCarryDataValueFT14Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueFT14")
    Public ReadOnly Property LRItemMotorCarryDataValueTT14Column As DataColumn = Columns.Add("LRItemMotorCarryDataValueTT14")
End Class

''' <summary>Option list: one row per option.</summary>
Public Class TSelectOptionDataTable
    Inherits TReportDataTable
    ''' <summary>
    ''' Columns are added in the constructor body, after base construction, and no column properties
    ''' exist. A column here can only be reached by its name or its position.
    ''' </summary>
    Public Sub New()
        ' The order of this list is the column order, and the positional Rows.Add below depends on
        ' it.
        For Each Name In {"Title", "PartsName", "Qty", "Price", "SubTotal", "PrintMessage"}
            Columns.Add(Name)
        Next
    End Sub
    ''' <summary>
    ''' Overloads keeps the inherited AddDataTable1Row(DataRow) usable next to this one. The six
    ''' strings are matched to columns by position, not by parameter name, so swapping two arguments
    ''' puts their values in each other's columns.
    ''' </summary>
    Public Overloads Sub AddDataTable1Row(Title As String, PartsName As String, Qty As String, Price As String, SubTotal As String, PrintMessage As String)
        ' Rows.Add with values creates the row and appends it in one step, so no NewDataTable1Row
        ' call is needed. For example, Rows.Add("A", "B", "2", "100", "200", "") fills Title
        ' through PrintMessage in that order.
        Rows.Add(Title, PartsName, Qty, Price, SubTotal, PrintMessage)
    End Sub
End Class
