' Stands in for the report renderer's shared types (CrystalDecisions.Shared): logon and connection
' information, export options and destinations, parameter fields and values, and the enums the code
' reads. Written from this code's callers; these classes only hold what the code sets.

Imports System.Collections.ObjectModel
Imports RasParameterField = CrystalDecisions.ReportAppServer.DataDefModel.ParameterField

Namespace CrystalDecisions.[Shared]

    Public Enum ExportFormatType
        PortableDocFormat
    End Enum

    Public Enum ExportDestinationType
        DiskFile
        MicrosoftMail
    End Enum

    Public Enum ReportObjectKind
        FieldObject
        SubreportObject
    End Enum

    Public Enum AreaSectionKind
        Detail
    End Enum

    Public Class ConnectionInfo
        Public Property ServerName As String = ""
        Public Property Password As String = ""
    End Class

    Public Class TableLogOnInfo
        Public Property ConnectionInfo As New ConnectionInfo
    End Class

    Public Class TableLogOnInfos
        Inherits Collection(Of TableLogOnInfo)
    End Class

    Public Class ExportOptions
        ''' <summary>A DiskFileDestinationOptions or a MicrosoftMailDestinationOptions.</summary>
        Public Property DestinationOptions As Object
        Public Property ExportDestinationType As ExportDestinationType
        Public Property ExportFormatType As ExportFormatType
    End Class

    Public Class DiskFileDestinationOptions
        Public Property DiskFileName As String = ""
    End Class

    Public Class MicrosoftMailDestinationOptions
        Public Property MailToList As String = ""
        Public Property MailCCList As String = ""
        Public Property MailSubject As String = ""
        Public Property MailMessage As String = ""
    End Class

    Public Class ParameterDiscreteValue
        Public Property Value As Object
    End Class

    Public Class ParameterValues
        Inherits Collection(Of ParameterDiscreteValue)
    End Class

    ''' <summary>
    ''' A report parameter as the engine and the viewer see it. It reads and writes the report's one
    ''' parameter list (the ReportAppServer fields), so values set there show here; the prompt text
    ''' is that field's Description.
    ''' </summary>
    Public Class ParameterField
        Private ReadOnly m_Field As RasParameterField

        Friend Sub New(ByVal field As RasParameterField)
            m_Field = field
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return m_Field.Name
            End Get
        End Property

        Public Property PromptText As String
            Get
                Return m_Field.Description
            End Get
            Set(ByVal value As String)
                m_Field.Description = value
            End Set
        End Property

        Public ReadOnly Property CurrentValues As ParameterValues
            Get
                Dim values As New ParameterValues
                For Each v In m_Field.CurrentValues
                    values.Add(New ParameterDiscreteValue With {.Value = v.Value})
                Next
                Return values
            End Get
        End Property

        Public ReadOnly Property HasCurrentValue As Boolean
            Get
                Return m_Field.CurrentValues.Count > 0
            End Get
        End Property
    End Class

    Public Class ParameterFields
        Inherits Collection(Of ParameterField)
    End Class

End Namespace
