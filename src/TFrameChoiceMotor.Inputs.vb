' Handles user input on the motor-choice control. Text and combo-box changes either clear the
' motor adjudication, rerun the search-combo update through ComboBoxToUpdate, or recompute
' stopping accuracy for the motor selected in FMotorGrid, and most then refresh the grid. Both
' list boxes show the hovered item's DictionaryEntry value as a tooltip and share the
' lastMouseLocation field. While FUpdateSearchComboBox is set, position-range edits skip the
' recalculation.
Partial Public Class TFrameChoiceMotor
    Inherits System.Windows.Forms.UserControl

    Public Sub ComboBoxGearShaftChange(ByVal Sender As Object)
        Me.ComboBoxToUpdate(FMotorSearchHash.GearShaft)
    End Sub

    Private Sub ComboBoxGearShaft_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxGearShaft.MouseHover
        Me.ToolTip1.SetToolTip(Me.ComboBoxGearShaft, Me.ComboBoxGearShaft.Text)
    End Sub

    Private Sub EditInputSupply_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditInputSupply.TextChanged
        Me.EditInputSupplyChange(sender)
    End Sub

    Public Sub EditInputSupplyChange(ByVal Sender As Object)
        Me.ClearMotorAdjudication()
        Me.FMotorGrid.Refresh()
    End Sub

    Private Sub EditPositionRange_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditPositionRange.TextChanged
        Me.EditPositionRangeChange(sender)
    End Sub

    Public Sub EditPositionRangeChange(ByVal Sender As Object)
        ' Skipping here keeps text changes raised during a search-combo update from triggering a
        ' stopping-accuracy calculation.
        If Me.FUpdateSearchComboBox = True Then Exit Sub
        Me.CalcStoppingAccuracy(Me.FMotorGrid.GetSelectedMotor())
    End Sub

    Private Sub ComboBoxWithPowerCable_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxWithPowerCable.SelectionChangeCommitted
        Me.ComboBoxToUpdate(99999)
        For i As Integer = 0 To Me.FMotorList.Count - 1
            ' Index 1 sets the cable flag on every motor in FMotorList, and any other index clears
            ' it, including -1 when nothing is selected. The grid is refreshed afterwards so it
            ' redraws with the new flags.
            If Me.ComboBoxWithPowerCable.SelectedIndex = 1 Then
                Me.FMotorList(i).IsWithCable = True
            Else
                Me.FMotorList(i).IsWithCable = False
            End If
        Next
        Me.FMotorGrid.Refresh()
    End Sub

    Private Sub ListBoxMotorFunction_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBoxMotorFunction.MouseMove
        ' The tooltip is only reset when the pointer really moved, so repeated MouseMove events at
        ' one point do not call SetToolTip again.
        If e.Location <> Me.lastMouseLocation Then
            Dim i As Integer = Me.ListBoxMotorFunction.IndexFromPoint(e.X, e.Y)

            ' IndexFromPoint returns -1 below the last item, which leaves the current tooltip
            ' unchanged. Items must be DictionaryEntry values holding a String, or the casts
            ' throw.
            If i >= 0 Then
                Dim curItem As DictionaryEntry = CType(Me.ListBoxMotorFunction.Items(i), DictionaryEntry)
                Me.ToolTip1.SetToolTip(Me.ListBoxMotorFunction, CType(curItem.Value, String))
            End If
            Me.lastMouseLocation = e.Location
        End If
    End Sub

    Private Sub ListBoxMotorSeries_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBoxMotorSeries.MouseMove
        If e.Location <> Me.lastMouseLocation Then
            Dim i As Integer = Me.ListBoxMotorSeries.IndexFromPoint(e.X, e.Y)
            If i >= 0 Then
                Dim curItem As DictionaryEntry = CType(Me.ListBoxMotorSeries.Items(i), DictionaryEntry)
                Me.ToolTip1.SetToolTip(Me.ListBoxMotorSeries, CType(curItem.Value, String))
            End If
            Me.lastMouseLocation = e.Location
        End If
    End Sub

    Private Sub ListBoxMotorSeries_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBoxMotorSeries.SelectedIndexChanged

    End Sub
End Class
