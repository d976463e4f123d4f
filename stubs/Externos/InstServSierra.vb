' Stand-in for the InstServSierra library: claseLogoSierra (the customer's logo and icon shown on
' a form) and claseResizeForm (fits a form and its grids to the screen). No logo art ships, so the
' logo is a blank picture and the icon the system's application icon.
Imports System.Reflection

Namespace InstServSierra

    Public Class claseLogoSierra
        Public Property clase_picLogo1c As Image
        Public Property clase_icon As Icon

        Public Sub clase_ExhibeLogo()
            clase_picLogo1c = New Bitmap(1, 1)
            clase_icon = SystemIcons.Application
        End Sub
    End Class

    Public Class claseResizeForm
        Private forma As Form
        Private escala As Single = 1

        ''' <summary>Shrinks the form when the screen is smaller than the size it was designed for.</summary>
        Public Sub ResizeForm(frm As Form, anchoDiseno As Integer, altoDiseno As Integer)
            forma = frm
            Dim area = Screen.PrimaryScreen.WorkingArea
            escala = Math.Min(1.0F, Math.Min(CSng(area.Width / anchoDiseno), CSng(area.Height / altoDiseno)))
            If escala < 1 Then frm.Scale(New SizeF(escala, escala))
        End Sub

        ''' <summary>Scales the column widths of the grid the program last put in its module's mGrd.</summary>
        Public Sub ResizeGrid()
            If escala >= 1 OrElse forma Is Nothing Then Return
            Dim modulo = forma.GetType.Assembly.GetTypes.FirstOrDefault(Function(t) t.Name = "Module1")
            Dim grd = TryCast(modulo?.GetField("mGrd", BindingFlags.Public Or BindingFlags.Static)?.GetValue(Nothing), DataGrid)
            If grd Is Nothing Then Return
            For Each estilo As DataGridTableStyle In grd.TableStyles
                For Each columna As DataGridColumnStyle In estilo.GridColumnStyles
                    columna.Width = CInt(columna.Width * escala)
                Next
            Next
        End Sub
    End Class

End Namespace
