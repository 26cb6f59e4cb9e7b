' Provides a numeric-entry grid whose constructor switches the input method editor off, plus a
' text-box editing control for in-place cell edits and a set of option-selection error codes.
' Option Compare Text makes string comparisons in this file case-insensitive.
Option Compare Text

Public Class TNumberGrid
    Inherits DataGridView

    Private Const MAX_LENGTH As Integer = 12
    ''' <summary>
    ''' Setting ImeMode to Off keeps the input method editor inactive for this grid, so keystrokes
    ''' arrive as direct characters.
    ''' </summary>
    Public Sub New(ByVal AOwner As Collection)
        Me.ImeMode = Windows.Forms.ImeMode.Off

    End Sub

#Region "TNumberInplaceEdit =============================="
    ''' <summary>
    '''     Defines a control used when inplace editings occur
    '''     in the value grid.
    ''' </summary>
    Public Class TNumberInplaceEdit
        Inherits DataGridViewTextBoxEditingControl

        Private Sub TNumberInplaceEdit_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown

            Select Case e.KeyCode
                Case Keys.Left
                Case Keys.Right
                Case Keys.Enter
            End Select

        End Sub
       
    End Class 
#End Region

End Class

Public Class OptionChoice

    ''' <summary>
    ''' No member has an explicit value, so they number from zero in declaration order:
    ''' oeNotFoundMotor is 0 and oeELSE is 9.
    ''' </summary>
    Enum TSelectOptionError
        ''' <summary>
        ''' モータ未選択
        ''' </summary>
        oeNotFoundMotor
        ''' <summary>
        ''' アクチュエータ未選択
        ''' </summary>
        oeNotFoundApm
        ''' <summary>
        ''' ギヤヘッド未選択
        ''' </summary>
        oeNotFoundGearHead

        oeIllegalParing

        oe200V

        oe100V

        oeThree200V

        oeHaploid100V

        oeNONE

        oeELSE

    End Enum

End Class
