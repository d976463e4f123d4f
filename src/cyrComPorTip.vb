' Wraps the embedded report cyrComPorTip.rpt in a typed ReportClass. It exposes five sections and
' three parameters (NombreEmpresa, Filtros, Total) as properties that each read one fixed index of
' the loaded definition. CachedcyrComPorTip implements ICachedReport. Its CreateReport returns a
' fresh cyrComPorTip with the component's Site, so a report source can serve and cache instances.
' Any change to the order of sections or parameters in the .rpt shifts what these properties
' return.
Option Strict Off
Option Explicit On

Imports System.ComponentModel

Public Class cyrComPorTip
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Overrides Property ResourceName() As String
        Get
            ' Short resource name. Because assignments are discarded, the engine always reads this
            ' constant.
            Return "cyrComPorTip.rpt"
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
            ' The engine loads the embedded .rpt by this namespace-qualified manifest resource
            ' name. It must match the embedded resource, or the definition is not found.
            Return "AlviLio.cyrComPorTip.rpt"
        End Get
        Set(ByVal Value As String)
            ' Do nothing
        End Set
    End Property

#Region "Section Report Objects"

    ''' <summary>
    ''' Hidden from both the property grid and designer serialization. Section1 to Section5
    ''' correspond to Sections indexes 0 to 4.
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
            ' Lookup is by position, so NombreEmpresa is the report's first parameter (index 0),
            ' then Filtros at 1 and Total at 2.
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
            ' Index 2 requires at least three parameters in the report. Reordering them would make
            ' Parameter_Total return a different field.
            Return Me.DataDefinition.ParameterFields(2)
        End Get
    End Property

#End Region


End Class

<ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedcyrComPorTip
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport

    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            ' True makes instances eligible for caching by the report source. The setter cannot
            ' change this.
            Return True
        End Get
        Set(ByVal Value As Boolean)
            ' do nothing
        End Set
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            ' False means database logon information is not shared through the cache.
            Return False
        End Get
        Set(ByVal Value As Boolean)
            ' do nothing 
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            ' The library's default timeout governs how long cached entries live.
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As TimeSpan)
            ' do nothing 
        End Set
    End Property

    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rptDoc As cyrComPorTip = New cyrComPorTip()
        ' Copying Site puts the new report in this component's container context. The value is
        ' Nothing for an unsited component.
        rptDoc.Site = Me.Site
        Return rptDoc
    End Function

    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing
        ' Nothing means no custom cache key, so the report source applies its default key.
        Return key
    End Function

End Class
