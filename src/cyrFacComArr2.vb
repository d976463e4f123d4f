''' <summary>
''' Typed wrapper over a Crystal Reports layout embedded in the assembly. The ReportClass base loads
''' the .rpt that the resource-name properties point to. The read-only accessors then reach into
''' that loaded definition by position, handing out its first five sections and the parameter fields
''' at positions 0 to 13. No field holds any of these values; each accessor reads ReportDefinition
''' or DataDefinition when it is called. CachedcyrFacComArr2 creates instances of this class on
''' demand and passes its Site to each one.
''' </summary>
Public Class cyrFacComArr2
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        ' The constructor only defers to ReportClass; no layout-specific setup happens here.
        MyBase.New
    End Sub

    ''' <summary>
    ''' This is the bare file name of the embedded layout. The setter is empty, so assignments are
    ''' dropped and the property always reads the same string.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "cyrFacComArr2.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property

    ''' <summary>
    ''' The value is fixed at true; as with the other overrides, assigning to it has no effect.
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
    ''' Manifest resource name the layout loads from: the AlviLio namespace plus the file name. If
    ''' the .rpt or the namespace is renamed and this string is not updated, the report cannot load.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "AlviLio.cyrFacComArr2.rpt"
        End Get
        Set
            'Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Browsable(false) keeps this property out of the property grid, and Hidden stops the designer
    ''' from serializing it; every accessor below carries the same pair. Sections are numbered from
    ''' one in these names but indexed from zero, so Section1 reads Sections(0).
    ''' </summary>
    <System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property

    <System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' The offset of one holds for each section accessor: for example, Section2 maps to
            ' Sections(1).
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    <System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Section3 reads index 2. These accessors follow the layout's section order, so moving
            ' sections in the .rpt changes what each one returns.
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Section4 reads index 3, fetched afresh from ReportDefinition on every get.
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Section5 reads index 4, the highest section index these accessors use.
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

    ''' <summary>
    ''' Parameters are fetched by position, not by the name in the accessor. This accessor is
    ''' correct only while that parameter stays first in the .rpt, and inserting or reordering
    ''' parameters in the layout shifts every accessor below.
    ''' </summary>
    <System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_NombreEmpresa() As CrystalDecisions.Shared.IParameterField
        Get
            Return Me.DataDefinition.ParameterFields(0)
        End Get
    End Property

    <System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_ImporteTexto() As CrystalDecisions.Shared.IParameterField
        Get
            ' This reads position 1, the second parameter field.
            Return Me.DataDefinition.ParameterFields(1)
        End Get
    End Property

    <System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_Mensaje() As CrystalDecisions.Shared.IParameterField
        Get
            ' This reads position 2. Accessor names and indexes must be kept in step by hand,
            ' because nothing checks the field's name.
            Return Me.DataDefinition.ParameterFields(2)
        End Get
    End Property

    <System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_Moneda() As CrystalDecisions.Shared.IParameterField
        Get
            ' This reads position 3, the fourth parameter field.
            Return Me.DataDefinition.ParameterFields(3)
        End Get
    End Property

    <System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_Iva() As CrystalDecisions.Shared.IParameterField
        Get
            ' This reads position 4, so Parameter_Iva is the fifth parameter defined in the
            ' layout.
            Return Me.DataDefinition.ParameterFields(4)
        End Get
    End Property

    <System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_Reimpresion() As CrystalDecisions.Shared.IParameterField
        Get
            ' This reads position 5, the sixth parameter field.
            Return Me.DataDefinition.ParameterFields(5)
        End Get
    End Property

    <System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_Poliza() As CrystalDecisions.Shared.IParameterField
        Get
            ' This reads position 6, the seventh parameter field.
            Return Me.DataDefinition.ParameterFields(6)
        End Get
    End Property

    <System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_AlmOdes() As CrystalDecisions.Shared.IParameterField
        Get
            ' This reads position 7; the name is used as it stands.
            Return Me.DataDefinition.ParameterFields(7)
        End Get
    End Property

    <System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_TipoCambio() As CrystalDecisions.Shared.IParameterField
        Get
            ' This reads position 8, the ninth parameter field.
            Return Me.DataDefinition.ParameterFields(8)
        End Get
    End Property

    <System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_Ciudad() As CrystalDecisions.Shared.IParameterField
        Get
            ' This reads position 9, the tenth parameter field.
            Return Me.DataDefinition.ParameterFields(9)
        End Get
    End Property

    <System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_PorcIva() As CrystalDecisions.Shared.IParameterField
        Get
            ' This reads position 10, the eleventh parameter field.
            Return Me.DataDefinition.ParameterFields(10)
        End Get
    End Property

    <System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_Cc() As CrystalDecisions.Shared.IParameterField
        Get
            ' This reads position 11, the twelfth parameter field.
            Return Me.DataDefinition.ParameterFields(11)
        End Get
    End Property

    <System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_RetIsr() As CrystalDecisions.Shared.IParameterField
        Get
            ' This reads position 12, the thirteenth parameter field.
            Return Me.DataDefinition.ParameterFields(12)
        End Get
    End Property

    <System.ComponentModel.Browsable(false),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Parameter_RetIva() As CrystalDecisions.Shared.IParameterField
        Get
            ' This reads position 13, the highest parameter index used here. It assumes the layout
            ' defines at least fourteen parameter fields.
            Return Me.DataDefinition.ParameterFields(13)
        End Get
    End Property
End Class
