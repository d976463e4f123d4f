''' <summary>
''' Mantenimiento > Modificar > Ordenes de compra: la forma de captura (frmCom_OrdenesDeCompra) en modo
''' de modificación. Se indica la orden (número del año de operación, o Buscar en frmCom_ConsultarOrdCom),
''' se cambian su encabezado y sus renglones, y Guardar reescribe OpeOco y OpeMoc conservando lo ya
''' surtido de cada renglón (OpeMoc_Sur) y recalculando OpeOco_Sfa.
''' </summary>
Public Class frmCom_ManModOrdCom

    Public Sub New()
        MyBase.New()
        bolModificar = True
        InitializeComponent()
    End Sub

End Class
