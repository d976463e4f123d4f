' Stand-in for Crystal Reports for .NET (CrystalDecisions.*), a report renderer that no registry
' serves. It is not a renderer: a report keeps the table given to SetDataSource, its parameter
' values and, for Load(path), the path of its layout file; the viewer shows those rows in a grid with
' the parameter values beside them, and an export writes them to the named file as plain text.
' Only the types and members the program calls are here.
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.IO
Imports System.Text

Namespace CrystalDecisions.Shared

    Public Enum ExportFormatType
        NoFormat = 0
        CrystalReport = 1
        RichText = 2
        WordForWindows = 3
        Excel = 4
        PortableDocFormat = 5
    End Enum

    Public Enum ExportDestinationType
        NoDestination = 0
        DiskFile = 1
    End Enum

    Public Class DiskFileDestinationOptions
        Public Property DiskFileName As String
    End Class

    Public Class PdfRtfWordFormatOptions
    End Class

    Public Class ExportOptions
        Public Property ExportDestinationType As ExportDestinationType
        Public Property ExportFormatType As ExportFormatType
        Public Property DestinationOptions As Object
        Public Property FormatOptions As Object
    End Class

    Public Interface IParameterField
        ReadOnly Property Name As String
    End Interface

    Public Class RequestContext
    End Class

End Namespace

Namespace CrystalDecisions.ReportSource

    Public Interface ICachedReport
        Property IsCacheable As Boolean
        Property ShareDBLogonInfo As Boolean
        Property CacheTimeOut As TimeSpan
        Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Function GetCustomizedCacheKey(request As CrystalDecisions.Shared.RequestContext) As String
    End Interface

    Public Class CachedReportConstants
        Public Shared ReadOnly DEFAULT_TIMEOUT As TimeSpan = TimeSpan.FromHours(6)
    End Class

End Namespace

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class Section
        Public ReadOnly Property Name As String

        Friend Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class SectionCollection
        Private ReadOnly items As New Dictionary(Of Integer, Section)

        Default Public ReadOnly Property Item(index As Integer) As Section
            Get
                If Not items.ContainsKey(index) Then items(index) = New Section("Section" & (index + 1))
                Return items(index)
            End Get
        End Property
    End Class

    Public Class ReportDefinition
        Public ReadOnly Property Sections As New SectionCollection
    End Class

    Public Class ParameterFieldDefinition
        Implements CrystalDecisions.Shared.IParameterField

        Public ReadOnly Property Name As String Implements CrystalDecisions.Shared.IParameterField.Name

        Friend Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class ParameterFieldDefinitions
        Private ReadOnly items As New Dictionary(Of Integer, ParameterFieldDefinition)

        Default Public ReadOnly Property Item(index As Integer) As ParameterFieldDefinition
            Get
                If Not items.ContainsKey(index) Then items(index) = New ParameterFieldDefinition("Parameter" & (index + 1))
                Return items(index)
            End Get
        End Property
    End Class

    Public Class DataDefinition
        Public ReadOnly Property ParameterFields As New ParameterFieldDefinitions
    End Class

    ''' <summary>A report: its rows, its parameter values and the layout file it was loaded from.</summary>
    Public Class ReportDocument
        Inherits Component

        Public ReadOnly Property ReportDefinition As New ReportDefinition
        Public ReadOnly Property DataDefinition As New DataDefinition
        Public ReadOnly Property ExportOptions As New CrystalDecisions.Shared.ExportOptions
        ''' <summary>The table given to SetDataSource.</summary>
        Public ReadOnly Property DataSource As DataTable
        ''' <summary>The parameter values, in the order they were first set.</summary>
        Public ReadOnly Property ParameterValues As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        ''' <summary>The layout file given to Load.</summary>
        Public ReadOnly Property FileName As String

        Public Sub Load(filename As String)
            _FileName = filename
        End Sub

        Public Sub SetDataSource(dataTable As DataTable)
            _DataSource = dataTable
        End Sub

        Public Sub SetParameterValue(name As String, val As Object)
            ParameterValues(name) = val
        End Sub

        ''' <summary>What the report would print, as plain text: its name, parameters and rows.</summary>
        Public Function ToText() As String
            Dim sb As New StringBuilder
            sb.AppendLine(If(FileName, Me.GetType.Name))
            For Each p In ParameterValues
                sb.AppendLine(p.Key & ": " & Convert.ToString(p.Value))
            Next
            If DataSource IsNot Nothing Then
                Dim cols = DataSource.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName)
                sb.AppendLine(String.Join(vbTab, cols))
                For Each row As DataRow In DataSource.Rows
                    sb.AppendLine(String.Join(vbTab, row.ItemArray.Select(Function(v) Convert.ToString(v))))
                Next
            End If
            Return sb.ToString
        End Function

        Public Sub ExportToDisk(formatType As CrystalDecisions.Shared.ExportFormatType, fileName As String)
            File.WriteAllText(fileName, ToText, Encoding.UTF8)
        End Sub

        Public Sub Export()
            ExportToDisk(ExportOptions.ExportFormatType, CType(ExportOptions.DestinationOptions, CrystalDecisions.Shared.DiskFileDestinationOptions).DiskFileName)
        End Sub

        ''' <summary>Prints the text of the report on the default printer; with no printer installed it returns.</summary>
        Public Sub PrintToPrinter(nCopies As Integer, collated As Boolean, startPageN As Integer, endPageN As Integer)
            If PrinterSettings.InstalledPrinters.Count = 0 Then Return
            Dim lines = ToText.Split({vbCrLf, vbLf}, StringSplitOptions.None)
            Dim index = 0
            Using doc As New PrintDocument
                doc.PrinterSettings.Copies = CShort(nCopies)
                AddHandler doc.PrintPage,
                    Sub(sender, e)
                        Dim font As New Font(FontFamily.GenericMonospace, 9)
                        Dim y = e.MarginBounds.Top
                        While index < lines.Length AndAlso y < e.MarginBounds.Bottom
                            e.Graphics.DrawString(lines(index), font, Brushes.Black, e.MarginBounds.Left, y)
                            y += font.Height
                            index += 1
                        End While
                        e.HasMorePages = index < lines.Length
                    End Sub
                doc.Print()
            End Using
        End Sub
    End Class

    ''' <summary>Base of the typed report classes; the layout they name is not needed by this stand-in.</summary>
    Public Class ReportClass
        Inherits ReportDocument

        Public Overridable Property ResourceName As String
        Public Overridable Property NewGenerator As Boolean
        Public Overridable Property FullResourceName As String
    End Class

End Namespace

Namespace CrystalDecisions.Windows.Forms

    ''' <summary>The viewer's page: a tab strip whose page holds the report's rows and its parameters.</summary>
    Public Class PageView
        Inherits Control

        Friend ReadOnly Grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}
        Friend ReadOnly Parameters As New ListBox With {.Dock = DockStyle.Right, .Width = 260}

        Public Sub New()
            Dim tabs As New TabControl With {.Dock = DockStyle.Fill}
            Dim page As New TabPage("Reporte")
            page.Controls.Add(Grid)
            page.Controls.Add(Parameters)
            tabs.TabPages.Add(page)
            Controls.Add(tabs)
        End Sub
    End Class

    ''' <summary>Shows the report given in ReportSource: its rows in a grid and its parameter values beside them.</summary>
    Public Class CrystalReportViewer
        Inherits UserControl

        Private ReadOnly page As New PageView With {.Dock = DockStyle.Fill}
        Private ReadOnly status As New StatusBar
        Private source As Object

        Public Property ActiveViewIndex As Integer
        Public Property DisplayGroupTree As Boolean
        Public Property SelectionFormula As String
        Public Property ShowCloseButton As Boolean
        Public Property ShowGroupTreeButton As Boolean
        Public Property ShowRefreshButton As Boolean
        Public Property ViewTimeSelectionFormula As String
        ''' <summary>The zoom factor, in percent, last asked for.</summary>
        Public ReadOnly Property ZoomFactor As Integer = 100

        Public Sub New()
            Controls.Add(page)
            Controls.Add(status)
        End Sub

        Public Property ReportSource As Object
            Get
                Return source
            End Get
            Set(value As Object)
                source = value
                ShowReport()
            End Set
        End Property

        Public Sub Zoom(zoomLevel As Integer)
            _ZoomFactor = zoomLevel
        End Sub

        Public Overrides Sub Refresh()
            ShowReport()
            MyBase.Refresh()
        End Sub

        Private Sub ShowReport()
            Dim report = TryCast(source, CrystalDecisions.CrystalReports.Engine.ReportDocument)
            page.Grid.DataSource = If(report Is Nothing, Nothing, report.DataSource)
            page.Parameters.Items.Clear()
            If report Is Nothing Then Return
            For Each p In report.ParameterValues
                page.Parameters.Items.Add(p.Key & ": " & Convert.ToString(p.Value))
            Next
            status.Text = If(report.FileName, report.GetType.Name)
        End Sub
    End Class

End Namespace
