''' <summary>
''' Typed Crystal Reports class bound to the report resource cyrProveedores.rpt; ResourceName
''' returns the file name, FullResourceName the AlviLio-qualified name the engine loads,
''' NewGenerator always returns True, and each setter ignores its value.
''' </summary>
Public Class cyrProveedores
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "cyrProveedores.rpt"
        End Get
        Set(ByVal value As String)
            ' do nothing
        End Set
    End Property

    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
            ' do nothing
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            Return "AlviLio.cyrProveedores.rpt"
        End Get
        Set(ByVal value As String)
            ' do nothing
        End Set
    End Property
End Class
