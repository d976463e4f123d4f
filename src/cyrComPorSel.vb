' Wraps the embedded report cyrComPorSel.rpt in a typed ReportClass. It exposes five sections and
' three parameters (NombreEmpresa, Filtros, Total) through properties that index directly into the
' loaded definition. CachedcyrComPorSel implements ICachedReport. Its CreateReport constructs a
' new cyrComPorSel and gives it the component's Site, so a report source can obtain and cache
' instances. Each accessor is positional, so it depends on the .rpt keeping its section and
' parameter order.
Option Strict Off
Option Explicit On

Imports System.ComponentModel

Public Class cyrComPorSel
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Overrides Property ResourceName() As String
        Get
            ' Short resource name. The setter discards values, so this constant is what the engine
            ' reads.
            Return "cyrComPorSel.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
            ' Do nothing
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            ' Namespace-qualified manifest resource name that the engine uses to load the embedded
            ' .rpt. It must match the resource as compiled into the assembly.
            Return "AlviLio.cyrComPorSel.rpt"
        End Get
        Set(ByVal Value As String)
            ' Do nothing
        End Set
    End Property

#Region "Section Report Objects"

    ''' <summary>
    ''' These accessors are hidden from the property grid and excluded from designer serialization.
    ''' Section1 to Section5 map to Sections indexes 0 to 4.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property


#End Region

#Region "Parameter Fields"

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_NombreEmpresa() As CrystalDecisions.Shared.IParameterField
        Get
            ' Parameters are fetched by index, not by name: NombreEmpresa is 0, Filtros is 1 and
            ' Total is 2.
            Return Me.DataDefinition.ParameterFields(0)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Filtros() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(1)
        End Get
    End Property

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Parameter_Total() As CrystalDecisions.Shared.IParameterField
        Get
            ' Reading index 2 assumes the report defines at least three parameters, in the same
            ' order as these properties.
            Return Me.DataDefinition.ParameterFields(2)
        End Get
    End Property

#End Region


End Class

<ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedcyrComPorSel
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport

    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            ' True lets the report source cache instances. The value is fixed because assignments
            ' are ignored.
            Return True
        End Get
        Set(ByVal Value As Boolean)
            ' do nothing
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            ' False keeps database logon information from being shared between cached instances.
            Return False
        End Get
        Set(ByVal Value As Boolean)
            ' do nothing 
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            ' Cache entries expire after the library's default timeout.
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As TimeSpan)
            ' do nothing 
        End Set
    End Property

    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rptDoc As cyrComPorSel = New cyrComPorSel()
        ' The new report inherits this component's Site, which ties it to the same container. Site
        ' is Nothing when the component is not sited.
        rptDoc.Site = Me.Site
        Return rptDoc
    End Function

    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing
        ' Returning Nothing gives no customized key, so the report source uses its default cache
        ' key.
        Return key
    End Function

End Class
