''' <summary>
''' Typed wrapper over an embedded Crystal Reports layout. ReportClass loads the .rpt named by the
''' resource properties, and five accessors return that layout's first five sections by position,
''' reading ReportDefinition on each call. CachedcyrFacComFle creates instances of this class on
''' demand.
''' </summary>
Public Class cyrFacComFle
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        ' The constructor only runs the ReportClass constructor.
        MyBase.New
    End Sub

    ''' <summary>
    ''' This is the embedded file name; the empty setter makes the value fixed.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "cyrFacComFle.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property

    ''' <summary>
    ''' The value is always true, and assignments are ignored.
    ''' </summary>
    Public Overrides Property NewGenerator() As Boolean
        Get
            Return true
        End Get
        Set
            'Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Manifest resource name the layout loads from. Renaming the .rpt or the AlviLio namespace
    ''' without updating this string stops the report from loading.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "AlviLio.cyrFacComFle.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the property grid and from designer serialization, like the accessors below it.
    ''' Names count from one and indexes from zero, so Section1 reads Sections(0).
    ''' </summary>
    <  _
     System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property

    <  _
     System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Section2 reads Sections(1).
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    <  _
     System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Section3 reads index 2. The mapping depends on the section order in the .rpt.
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <  _
     System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Section4 reads index 3.
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <  _
     System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Section5 reads index 4, the highest section index used here.
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property
End Class
