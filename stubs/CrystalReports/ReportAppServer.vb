' Stands in for the report renderer's in-process report application server object model
' (CrystalDecisions.ReportAppServer: ClientDoc, Controllers, DataDefModel, ReportDefModel,
' DataSetDefs). Written from this code's callers. These are plain holders: the controllers add,
' replace and set what the code hands them in the report's lists. No report file is read, so a
' report starts with no tables, fields, objects or subreports, and nothing here renders or reads
' rows.

Imports System.Collections.ObjectModel
Imports CrystalDecisions.ReportAppServer.Controllers
Imports CrystalDecisions.ReportAppServer.DataDefModel
Imports CrystalDecisions.ReportAppServer.ReportDefModel

Namespace CrystalDecisions.ReportAppServer.ClientDoc

    ''' <summary>The report as the application server sees it; one per ReportDocument.</summary>
    Public Class ISCDReportClientDocument
        Private ReadOnly m_ExportFormats As New Dictionary(Of CrReportExportFormatEnum, Object)

        Public ReadOnly Property DataDefController As New DataDefController
        Public ReadOnly Property ReportDefController As New ReportDefController
        Public ReadOnly Property DatabaseController As New DatabaseController
        Public ReadOnly Property RowsetController As New ISCRRowsetController
        Public ReadOnly Property SubreportController As New SubreportController

        ''' <summary>Format options kept per export format.</summary>
        Default Public Property Item(ByVal format As CrReportExportFormatEnum) As Object
            Get
                Dim options As Object = Nothing
                m_ExportFormats.TryGetValue(format, options)
                Return options
            End Get
            Set(ByVal value As Object)
                m_ExportFormats(format) = value
            End Set
        End Property

        ''' <summary>The stand-in holds no open file or connection, so there is nothing to release.</summary>
        Public Sub Close()
        End Sub
    End Class

End Namespace

Namespace CrystalDecisions.ReportAppServer.Controllers

    Public Class DataDefController
        Public ReadOnly Property DataDefinition As New DataDefinition
        Public ReadOnly Property ParameterFieldController As ParameterFieldController
        Public ReadOnly Property ResultFieldController As ResultFieldController

        Public Sub New()
            ParameterFieldController = New ParameterFieldController(DataDefinition)
            ResultFieldController = New ResultFieldController(DataDefinition)
        End Sub
    End Class

    ''' <summary>Adds, replaces and sets values on the report's parameter fields.</summary>
    Public Class ParameterFieldController
        Private ReadOnly m_Definition As DataDefinition

        Friend Sub New(ByVal definition As DataDefinition)
            m_Definition = definition
        End Sub

        Public Sub Add(ByVal field As ParameterField)
            m_Definition.ParameterFields.Add(field)
        End Sub

        Public Sub Modify(ByVal oldField As ParameterField, ByVal newField As ParameterField)
            Dim index As Integer = m_Definition.ParameterFields.IndexOf(oldField)
            If index < 0 Then Throw New ArgumentException("The parameter field is not in this report.")
            m_Definition.ParameterFields(index) = newField
        End Sub

        ''' <summary>Sets one value; value is a ParameterFieldDiscreteValue or a plain value.</summary>
        Public Sub SetCurrentValue(ByVal subreportName As String, ByVal parameterName As String, ByVal value As Object)
            Dim values As New Values
            If TypeOf value Is ParameterFieldDiscreteValue Then
                values.Add(value)
            Else
                values.Add(New ParameterFieldDiscreteValue With {.Value = value})
            End If
            SetCurrentValues(subreportName, parameterName, values)
        End Sub

        ''' <summary>
        ''' Replaces the named parameter's current values. A name the report does not have yet is
        ''' added as a new parameter, so every value the code sets is kept. The stand-in holds no
        ''' subreports, so a subreport name is refused.
        ''' </summary>
        Public Sub SetCurrentValues(ByVal subreportName As String, ByVal parameterName As String, ByVal values As Values)
            If subreportName <> "" Then Throw New ArgumentException("The report has no subreport named '" & subreportName & "'.")
            Dim index As Integer = m_Definition.ParameterFields.Find(parameterName, CrFieldDisplayNameTypeEnum.crFieldDisplayNameName, CeLocale.ceLocaleEnglish)
            Dim field As ParameterField
            If index < 0 Then
                field = New ParameterField With {.Name = parameterName}
                m_Definition.ParameterFields.Add(field)
            Else
                field = m_Definition.ParameterFields(index)
            End If
            Dim copy As New Values
            For Each v In values
                copy.Add(v)
            Next
            field.CurrentValues = copy
        End Sub
    End Class

    Public Class ResultFieldController
        Private ReadOnly m_Definition As DataDefinition

        Friend Sub New(ByVal definition As DataDefinition)
            m_Definition = definition
        End Sub

        ''' <summary>
        ''' Collection.Insert throws ArgumentOutOfRangeException for an index below 0 or above
        ''' Count. So the -1 that the real controller takes to mean "append at the end" fails here.
        ''' </summary>
        Public Sub Add(ByVal index As Integer, ByVal field As Field)
            m_Definition.ResultFields.Insert(index, field)
        End Sub
    End Class

    Public Class ReportDefController
        Public ReadOnly Property ReportObjectController As New ReportObjectController
    End Class

    Public Class ReportObjectController
        Private ReadOnly m_Objects As New ReportObjects

        ''' <summary>
        ''' Returns the same live list on each call. Nothing in this stub ever adds to it, so the
        ''' list is always empty and Modify below always throws, whereas the real controller lists
        ''' the objects in the report.
        ''' </summary>
        Public Function GetAllReportObjects() As ReportObjects
            Return m_Objects
        End Function

        Public Sub Modify(ByVal oldObject As ReportObject, ByVal newObject As ReportObject)
            Dim index As Integer = m_Objects.IndexOf(oldObject)
            If index < 0 Then Throw New ArgumentException("The report object is not in this report.")
            m_Objects(index) = newObject
        End Sub
    End Class

    Public Class DatabaseController
        Public ReadOnly Property Database As New Database
    End Class

    Public Class SubreportController
        ''' <summary>The stand-in reads no report file, so it holds no subreports.</summary>
        Public Function GetSubreport(ByVal name As String) As SubreportClientDocument
            Throw New ArgumentException("The report has no subreport named '" & name & "'.")
        End Function
    End Class

    Public Class SubreportClientDocument
        Public ReadOnly Property ReportDefController As New ReportDefController
    End Class

    ''' <summary>The report's rows. The stand-in reads no data, so its cursors hold no record.</summary>
    Public Class ISCRRowsetController
        ''' <summary>
        ''' groupPath, metaData and batchSize are ignored, and each call returns a new empty cursor.
        ''' The real controller builds the cursor over the report's rows for that group path.
        ''' </summary>
        Public Function CreateCursor(ByVal groupPath As ISCRGroupPath, ByVal metaData As Object, ByVal batchSize As Integer) As RowsetCursor
            Return New RowsetCursor
        End Function
    End Class

    Public Class RowsetCursor
        Public ReadOnly Property CurrentRecordNumber As Integer = -1

        ''' <summary>
        ''' Does nothing, so CurrentRecordNumber stays -1 afterwards, unlike a real cursor, which
        ''' moves to its last record.
        ''' </summary>
        Public Sub MoveLast()
        End Sub
    End Class

End Namespace

Namespace CrystalDecisions.ReportAppServer.DataDefModel

    Public Enum CrFieldValueTypeEnum
        crFieldValueTypeStringField
        crFieldValueTypeNumberField
        crFieldValueTypeCurrencyField
        crFieldValueTypeDateField
        crFieldValueTypeDateTimeField
    End Enum

    Public Enum CrParameterValueRangeKindEnum
        crParameterValueRangeKindDiscrete
    End Enum

    Public Enum CrParameterFieldTypeEnum
        crParameterFieldTypeReportParameter
    End Enum

    Public Enum CrFieldDisplayNameTypeEnum
        crFieldDisplayNameName
    End Enum

    Public Enum CeLocale
        ceLocaleEnglish
    End Enum

    Public Class DataDefinition
        Public ReadOnly Property ParameterFields As New Fields
        Public ReadOnly Property ResultFields As New Fields
        Public ReadOnly Property RecordFilter As New Filter
    End Class

    Public Class Filter
        Public Property FreeEditingText As String
    End Class

    Public Class Field
        Public Property Name As String = ""
        Public Property Type As CrFieldValueTypeEnum
        Public Property Usage As Integer
        Public ReadOnly Property Attributes As New PropertyBag
    End Class

    Public Class ParameterField
        Inherits Field

        Public Property Description As String = ""
        Public Property AllowCustomCurrentValues As Boolean
        Public Property AllowMultiValue As Boolean
        Public Property AllowNullValue As Boolean
        Public Property ParameterType As CrParameterFieldTypeEnum
        Public Property ValueRangeKind As CrParameterValueRangeKindEnum
        Public Property DefaultValues As New Values
        Public Property CurrentValues As New Values
    End Class

    Public Class ParameterFieldDiscreteValue
        Public Property Value As Object
    End Class

    Public Class Values
        Inherits Collection(Of ParameterFieldDiscreteValue)
    End Class

    Public Class Fields
        Inherits Collection(Of Field)

        ''' <summary>The index of the field with this name (case ignored), or -1.</summary>
        Public Function Find(ByVal name As String, ByVal nameType As CrFieldDisplayNameTypeEnum, ByVal locale As CeLocale) As Integer
            ' nameType and locale are ignored, so the match is always on Name with case ignored.
            ' The real Find compares the name form that nameType selects.
            For i As Integer = 0 To Count - 1
                If String.Equals(Item(i).Name, name, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function

        Public Function FindIndexOf(ByVal field As Field) As Integer
            Return IndexOf(field)
        End Function
    End Class

    Public Class PropertyBag
        Private ReadOnly m_Items As New Dictionary(Of String, Object)

        Public Sub Add(ByVal key As String, ByVal value As Object)
            m_Items.Add(key, value)
        End Sub

        ''' <summary>The value under key, or Nothing when the bag has no such key.</summary>
        Default Public ReadOnly Property Item(ByVal key As String) As Object
            Get
                Dim value As Object = Nothing
                m_Items.TryGetValue(key, value)
                Return value
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return m_Items.Count
            End Get
        End Property
    End Class

    Public Class Database
        Public ReadOnly Property Tables As New Tables
    End Class

    Public Class Tables
        Inherits Collection(Of Table)

        ''' <summary>The index of the table with this alias (case ignored), or -1.</summary>
        Public Function FindByAlias(ByVal tableAlias As String) As Integer
            For i As Integer = 0 To Count - 1
                If String.Equals(Item(i).Alias, tableAlias, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function
    End Class

    Public Class Table
        Public Property [Alias] As String = ""
        Public ReadOnly Property DataFields As New Fields
    End Class

    Public Class ISCRGroupPath
    End Class

End Namespace

Namespace CrystalDecisions.ReportAppServer.DataSetDefs

    Public Class DataSetDefinition
    End Class

End Namespace

Namespace CrystalDecisions.ReportAppServer.ReportDefModel

    Public Enum CrReportObjectKindEnum
        crReportObjectKindField
        crReportObjectKindText
        crReportObjectKindSubreport
    End Enum

    Public Enum CrParagraphElementKindEnum
        crParagraphElementKindField
    End Enum

    Public Enum CrYearFormatEnum
        crYearFormatLongYear
    End Enum

    Public Enum CrMonthFormatEnum
        crMonthFormatLeadingZeroNumericMonth
    End Enum

    Public Enum CrDayFormatEnum
        crDayFormatLeadingZeroNumericDay
    End Enum

    Public Enum CrDateOrderEnum
        crDateOrderDayMonthYear
    End Enum

    Public Enum CrDateSystemDefaultTypeEnum
        crDateSystemDefaultTypeNotUsingDefaults
    End Enum

    Public Enum CrDateTimeOrderEnum
        crDateTimeOrderDateOnly
    End Enum

    Public Enum CrCurrencyPositionFormatEnum
        crCurrencyPositionFormatTrailingCurrencyInsideNegative
    End Enum

    Public Enum CrCurrencySymbolTypeEnum
        crCurrencySymbolTypeFloatingSymbol
    End Enum

    Public Enum CrReportExportFormatEnum
        crReportExportFormatMSExcel
    End Enum

    Public Enum CrExportPageAreaKindEnum
        crExportPageAreaKindForEachPage
    End Enum

    Public Class ReportObject
        Public Property Kind As CrReportObjectKindEnum
    End Class

    Public Class ReportObjects
        Inherits Collection(Of ReportObject)
    End Class

    Public Class FieldObject
        Inherits ReportObject

        Public Property FieldValueType As CrFieldValueTypeEnum
        Public ReadOnly Property FieldFormat As New FieldFormat

        Public Sub New()
            Kind = CrReportObjectKindEnum.crReportObjectKindField
        End Sub
    End Class

    Public Class TextObject
        Inherits ReportObject

        Public ReadOnly Property Paragraphs As New Paragraphs

        Public Sub New()
            Kind = CrReportObjectKindEnum.crReportObjectKindText
        End Sub
    End Class

    Public Class SubreportObject
        Inherits ReportObject

        Public Property SubreportName As String = ""

        Public Sub New()
            Kind = CrReportObjectKindEnum.crReportObjectKindSubreport
        End Sub
    End Class

    Public Class Paragraph
        Public ReadOnly Property ParagraphElements As New ParagraphElements
    End Class

    Public Class Paragraphs
        Inherits Collection(Of Paragraph)
    End Class

    Public Class ParagraphElement
        Public Property Kind As CrParagraphElementKindEnum
    End Class

    Public Class ParagraphElements
        Inherits Collection(Of ParagraphElement)
    End Class

    Public Class ParagraphFieldElement
        Inherits ParagraphElement

        Public ReadOnly Property FieldFormat As New FieldFormat

        Public Sub New()
            Kind = CrParagraphElementKindEnum.crParagraphElementKindField
        End Sub
    End Class

    Public Class FieldFormat
        Public ReadOnly Property DateFormat As New DateFieldFormat
        Public ReadOnly Property DateTimeFormat As New DateTimeFieldFormat
        Public ReadOnly Property NumericFormat As New NumericFieldFormat
    End Class

    Public Class DateFieldFormat
        Public Property DateFirstSeparator As String = ""
        Public Property DateSecondSeparator As String = ""
        Public Property DayFormat As CrDayFormatEnum
        Public Property MonthFormat As CrMonthFormatEnum
        Public Property YearFormat As CrYearFormatEnum
        Public Property DateOrder As CrDateOrderEnum
        Public Property SystemDefaultType As CrDateSystemDefaultTypeEnum
    End Class

    Public Class DateTimeFieldFormat
        Public Property DateTimeOrder As CrDateTimeOrderEnum
    End Class

    Public Class NumericFieldFormat
        Public Property CurrencyPosition As CrCurrencyPositionFormatEnum
        Public Property CurrencySymbolFormat As CrCurrencySymbolTypeEnum
    End Class

    Public Class ExcelExportFormatOptions
        Public Property ExportPageAreaPairType As CrExportPageAreaKindEnum
    End Class

End Namespace
