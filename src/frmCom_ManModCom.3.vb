Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Imports System.Math
Imports System.IO.Ports
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Imports System.Xml.Serialization
Imports System.Net.Mail

Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates


Partial Public Class frmCom_ManModCom
    Inherits System.Windows.Forms.Form

End Class
