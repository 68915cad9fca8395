' Part of the stand-in for the report renderer (see Engine.vb): the plain text that takes the place
' of a rendered report, and the files it is written to by Export, PrintToPrinter and a mail export.
'
' The text, lines ending in CR LF:
'   Report: <report file name>
'   Printer: <printer name>                        (printed copies only)
'   Record selection formula: <formula>
'   Group selection formula: <formula>
'   Formula: <name> = <text>                        (one line per formula field)
'   Parameter: <name> = <value>; <value>...         (one line per parameter, its current values)
'   Table: <name> = <server name of its logon>     (one line per table)
' Dates are written yyyy-MM-dd (with HH:mm:ss when they have a time), other values in the invariant
' culture; line breaks inside a value become spaces. Passwords are not written.

Imports System.Globalization
Imports System.IO
Imports System.Text
Imports CrystalDecisions.[Shared]
Imports RasParameterField = CrystalDecisions.ReportAppServer.DataDefModel.ParameterField

Namespace CrystalDecisions.CrystalReports.Engine

    Friend Module ReportText

        Friend Function Build(ByVal report As ReportDocument, ByVal printer As String) As String
            Dim text As New StringBuilder
            text.Append("Report: ").Append(report.FileName).Append(vbCrLf)
            If printer <> "" Then text.Append("Printer: ").Append(printer).Append(vbCrLf)
            text.Append("Record selection formula: ").Append(OneLine(report.DataDefinition.RecordSelectionFormula)).Append(vbCrLf)
            text.Append("Group selection formula: ").Append(OneLine(report.DataDefinition.GroupSelectionFormula)).Append(vbCrLf)
            For Each f In report.DataDefinition.FormulaFields
                text.Append("Formula: ").Append(f.Name).Append(" = ").Append(OneLine(f.Text)).Append(vbCrLf)
            Next
            For Each f In report.ReportClientDocument.DataDefController.DataDefinition.ParameterFields
                Dim values As New List(Of String)
                If TypeOf f Is RasParameterField Then
                    For Each v In CType(f, RasParameterField).CurrentValues
                        values.Add(Cell(v.Value))
                    Next
                End If
                text.Append("Parameter: ").Append(f.Name).Append(" = ").Append(String.Join("; ", values)).Append(vbCrLf)
            Next
            For Each t In report.Database.Tables
                text.Append("Table: ").Append(t.Name).Append(" = ").Append(t.LogOnInfo.ConnectionInfo.ServerName).Append(vbCrLf)
            Next
            Return text.ToString
        End Function

        Private Function Cell(ByVal value As Object) As String
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            If TypeOf value Is Date Then
                Dim d As Date = CDate(value)
                If d.TimeOfDay = TimeSpan.Zero Then Return d.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
                Return d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
            End If
            Return OneLine(Convert.ToString(value, CultureInfo.InvariantCulture))
        End Function

        Private Function OneLine(ByVal value As String) As String
            If value Is Nothing Then Return ""
            Return value.Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ")
        End Function

        Friend Sub WriteFile(ByVal path As String, ByVal text As String)
            File.WriteAllText(path, text, New UTF8Encoding(False))
        End Sub

        ''' <summary>A printed copy: a file in AGENT_PRINT_DIR named after the report and the time.</summary>
        Friend Sub WritePrint(ByVal report As ReportDocument, ByVal printer As String)
            Dim folder As String = SettingFolder("AGENT_PRINT_DIR", "Agent2015Print")
            WriteFile(NewFile(folder, ReportBaseName(report), ".txt"), Build(report, printer))
        End Sub

        ''' <summary>
        ''' A mail export: the report text as an attachment file and a message file beside it in the
        ''' mail outbox (AGENT_MAPI_DIR), in the same form the mail client stand-in writes:
        ''' To/Cc/Subject/Attachment header lines, an empty line, then the message text.
        ''' </summary>
        Friend Sub WriteMail(ByVal report As ReportDocument, ByVal mail As MicrosoftMailDestinationOptions)
            Dim folder As String = SettingFolder("AGENT_MAPI_DIR", "Agent2015Mapi")
            Dim messageFile As String = NewFile(folder, "message", ".txt")
            Dim attachment As String = Path.Combine(folder, Path.GetFileNameWithoutExtension(messageFile) & "-" & ReportBaseName(report) & ".txt")
            WriteFile(attachment, Build(report, ""))
            Dim text As New StringBuilder
            text.Append("To: ").Append(OneLine(mail.MailToList)).Append(vbCrLf)
            If mail.MailCCList <> "" Then text.Append("Cc: ").Append(OneLine(mail.MailCCList)).Append(vbCrLf)
            text.Append("Subject: ").Append(OneLine(mail.MailSubject)).Append(vbCrLf)
            text.Append("Attachment: ").Append(attachment).Append(vbCrLf)
            text.Append(vbCrLf).Append(mail.MailMessage)
            WriteFile(messageFile, text.ToString)
        End Sub

        Private Function ReportBaseName(ByVal report As ReportDocument) As String
            Dim name As String = report.FileName.Replace("\", "/")
            name = Path.GetFileNameWithoutExtension(name)
            If name = "" Then name = "report"
            Return name
        End Function

        ''' <summary>The folder a setting (environment variable) names, or one under the temp folder; created when missing.</summary>
        Private Function SettingFolder(ByVal setting As String, ByVal defaultName As String) As String
            Dim folder As String = Environment.GetEnvironmentVariable(setting)
            If String.IsNullOrEmpty(folder) Then folder = Path.Combine(Path.GetTempPath(), defaultName)
            Directory.CreateDirectory(folder)
            Return folder
        End Function

        ''' <summary>A file name not yet used in folder: name-yyyyMMdd-HHmmss-fff[-n]ext.</summary>
        Private Function NewFile(ByVal folder As String, ByVal name As String, ByVal ext As String) As String
            Dim stem As String = Path.Combine(folder, name & "-" & Date.Now.ToString("yyyyMMdd-HHmmss-fff", CultureInfo.InvariantCulture))
            Dim candidate As String = stem & ext
            Dim n As Integer = 1
            While File.Exists(candidate)
                n += 1
                candidate = stem & "-" & n & ext
            End While
            Return candidate
        End Function

    End Module

End Namespace
