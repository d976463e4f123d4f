Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Sie.ServInterno.Comprobantes
Imports Sie.ServInterno.Conexiones

Partial Public Class frmCom_ManModCom

    Inherits System.Windows.Forms.Form


End Class
