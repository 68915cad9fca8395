' Stands in for the report renderer's engine (CrystalDecisions.CrystalReports.Engine): the report
' document and the definitions, collections and objects the code reaches through it. Written from
' this code's callers. It draws no report and opens no database: it keeps what the code sets (report
' file name, table logons, parameter values, formula fields, selection formulas, printer and export
' options) and writes those as plain text (see ReportText) when the code exports or prints. The report file itself is never read, so a loaded report starts
' with no tables, areas, sections, objects or parameters of its own.

Imports System.Collections.ObjectModel
Imports CrystalDecisions.[Shared]
Imports CrystalDecisions.ReportAppServer.ClientDoc
Imports RasParameterField = CrystalDecisions.ReportAppServer.DataDefModel.ParameterField

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument
        Private m_FileName As String = ""

        Public ReadOnly Property DataDefinition As New DataDefinition
        Public ReadOnly Property ReportDefinition As New ReportDefinition
        Public ReadOnly Property Database As New Database
        Public ReadOnly Property ExportOptions As New ExportOptions
        Public ReadOnly Property PrintOptions As New PrintOptions
        Public ReadOnly Property ReportClientDocument As New ISCDReportClientDocument

        ''' <summary>The report file named by the last Load.</summary>
        Public ReadOnly Property FileName As String
            Get
                Return m_FileName
            End Get
        End Property

        ''' <summary>Keeps the file name only; the file is not opened, so it need not exist.</summary>
        Public Sub Load(ByVal fileName As String)
            m_FileName = fileName
        End Sub

        Public Property RecordSelectionFormula As String
            Get
                Return DataDefinition.RecordSelectionFormula
            End Get
            Set(ByVal value As String)
                DataDefinition.RecordSelectionFormula = value
            End Set
        End Property

        ''' <summary>The report's parameters, read from its one parameter list.</summary>
        Public ReadOnly Property ParameterFields As ParameterFields
            Get
                Dim fields As New ParameterFields
                For Each f In ReportClientDocument.DataDefController.DataDefinition.ParameterFields
                    If TypeOf f Is RasParameterField Then fields.Add(New ParameterField(CType(f, RasParameterField)))
                Next
                Return fields
            End Get
        End Property

        ''' <summary>
        ''' Writes the report text to the destination in ExportOptions: the DiskFileName of a
        ''' DiskFileDestinationOptions, or, for a MicrosoftMailDestinationOptions, a message in the
        ''' mail outbox with the report text attached.
        ''' </summary>
        Public Sub Export()
            Select Case ExportOptions.ExportDestinationType
                Case ExportDestinationType.DiskFile
                    Dim disk As DiskFileDestinationOptions = TryCast(ExportOptions.DestinationOptions, DiskFileDestinationOptions)
                    If disk Is Nothing OrElse disk.DiskFileName = "" Then Throw New InvalidOperationException("No export file name was given.")
                    ReportText.WriteFile(disk.DiskFileName, ReportText.Build(Me, ""))
                Case ExportDestinationType.MicrosoftMail
                    Dim mail As MicrosoftMailDestinationOptions = TryCast(ExportOptions.DestinationOptions, MicrosoftMailDestinationOptions)
                    If mail Is Nothing Then Throw New InvalidOperationException("No mail destination was given.")
                    ReportText.WriteMail(Me, mail)
            End Select
        End Sub

        ''' <summary>Writes the report text as a file into the print folder (AGENT_PRINT_DIR).</summary>
        Public Sub PrintToPrinter(ByVal printerSettings As System.Drawing.Printing.PrinterSettings, ByVal pageSettings As System.Drawing.Printing.PageSettings, ByVal reformatReport As Boolean)
            Dim printer As String = PrintOptions.PrinterName
            If printerSettings IsNot Nothing AndAlso printerSettings.PrinterName <> "" Then printer = printerSettings.PrinterName
            ReportText.WritePrint(Me, printer)
        End Sub

        ''' <summary>No database is opened, so there is nothing to verify.</summary>
        Public Sub VerifyDatabase()
        End Sub

        Public Sub Close()
        End Sub

        Public Sub Dispose()
            Close()
        End Sub
    End Class

    Public Class PrintOptions
        Public Property PrinterName As String = ""
    End Class

    Public Class DataDefinition
        Public Property RecordSelectionFormula As String = ""
        Public Property GroupSelectionFormula As String = ""
        Public ReadOnly Property FormulaFields As New FormulaFieldDefinitions
    End Class

    Public Class FormulaFieldDefinition
        Public ReadOnly Property Name As String
        Public Property Text As String = ""

        Friend Sub New(ByVal name As String)
            Me.Name = name
        End Sub
    End Class

    ''' <summary>
    ''' The report's formula fields. Looking one up by a name the report does not have yet adds it,
    ''' so every formula text the code sets is kept.
    ''' </summary>
    Public Class FormulaFieldDefinitions
        Inherits Collection(Of FormulaFieldDefinition)

        Default Public Overloads ReadOnly Property Item(ByVal name As String) As FormulaFieldDefinition
            Get
                For Each f In Me
                    If String.Equals(f.Name, name, StringComparison.OrdinalIgnoreCase) Then Return f
                Next
                Dim added As New FormulaFieldDefinition(name)
                Add(added)
                Return added
            End Get
        End Property
    End Class

    Public Class ReportDefinition
        Public ReadOnly Property Areas As New Areas
        Public ReadOnly Property Sections As New Sections
    End Class

    Public Class Areas
        Inherits Collection(Of Area)
    End Class

    Public Class Area
        Public Property Kind As AreaSectionKind
        Public ReadOnly Property Sections As New Sections
    End Class

    Public Class Sections
        Inherits Collection(Of Section)
    End Class

    Public Class Section
        Public Property Height As Integer
        Public ReadOnly Property ReportObjects As New ReportObjects
    End Class

    Public Class ReportObjects
        Inherits Collection(Of ReportObject)
    End Class

    Public Class ReportObject
        Public Property Kind As ReportObjectKind
        Public Property Top As Integer
        Public Property Width As Integer
        Public Property Height As Integer
        Public ReadOnly Property ObjectFormat As New ObjectFormat
    End Class

    Public Class ObjectFormat
        Public Property EnableSuppress As Boolean
    End Class

    Public Class FieldObject
        Inherits ReportObject

        Public ReadOnly Property DataSource As New FieldDefinition

        Public Sub New()
            Kind = ReportObjectKind.FieldObject
        End Sub
    End Class

    Public Class FieldDefinition
        Public Property Name As String = ""
    End Class

    Public Class SubreportObject
        Inherits ReportObject

        Public Property SubreportName As String = ""

        Public Sub New()
            Kind = ReportObjectKind.SubreportObject
        End Sub

        Public Function OpenSubreport(ByVal name As String) As ReportDocument
            Dim subreport As New ReportDocument
            subreport.Load(name)
            Return subreport
        End Function
    End Class

    Public Class Database
        Public ReadOnly Property Tables As New Tables
    End Class

    Public Class Tables
        Inherits Collection(Of Table)
    End Class

    Public Class Table
        Private m_LogOnInfo As New TableLogOnInfo

        Public Property Name As String = ""

        Public ReadOnly Property LogOnInfo As TableLogOnInfo
            Get
                Return m_LogOnInfo
            End Get
        End Property

        Public Sub ApplyLogOnInfo(ByVal logOnInfo As TableLogOnInfo)
            m_LogOnInfo = logOnInfo
        End Sub
    End Class

End Namespace
