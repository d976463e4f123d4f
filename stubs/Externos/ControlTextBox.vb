' Stand-in for the ControlTextBoxString, ControlTextBoxStringNup, ControlTextBoxDecimal and
' ControlTextBoxEntero control libraries: text boxes that take what their names say, judged from
' the program's designers and callers (MaxLength, TextAlign, Text, the standard events).

Namespace ControlTextBoxString
    ''' <summary>A text box for free text.</summary>
    Public Class clase_TextBoxString
        Inherits TextBox
    End Class
End Namespace

Namespace ControlTextBoxStringNup
    ''' <summary>A text box for keys such as the RFC: the text is kept in upper case.</summary>
    Public Class clase_TextBoxStringNup
        Inherits TextBox

        Public Sub New()
            CharacterCasing = CharacterCasing.Upper
        End Sub
    End Class
End Namespace

Namespace ControlTextBoxDecimal
    ''' <summary>A text box for an amount: digits, one decimal point and a leading minus sign.</summary>
    Public Class clase_TextBoxDecimal
        Inherits TextBox

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            Dim c = e.KeyChar
            If Not (Char.IsControl(c) OrElse Char.IsDigit(c) OrElse
                    (c = "."c AndAlso Not Text.Contains(".")) OrElse
                    (c = "-"c AndAlso SelectionStart = 0 AndAlso Not Text.Contains("-"))) Then
                e.Handled = True
            End If
            MyBase.OnKeyPress(e)
        End Sub
    End Class
End Namespace

Namespace ControlTextBoxEntero
    ''' <summary>A text box for a whole number: digits only.</summary>
    Public Class clase_TextBoxEntero
        Inherits TextBox

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            If Not (Char.IsControl(e.KeyChar) OrElse Char.IsDigit(e.KeyChar)) Then e.Handled = True
            MyBase.OnKeyPress(e)
        End Sub
    End Class
End Namespace
