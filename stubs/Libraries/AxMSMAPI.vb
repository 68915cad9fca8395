' Stands in for the Simple MAPI mail client controls (AxMSMAPI: AxMAPISession, AxMAPIMessages).
' Written from their caller (sendBRINOMEXMessages in frmAgentMsg.vb). SignOn and SignOff are
' accepted; Send writes the composed message as a text file into the mail outbox, the folder named
' by the setting AGENT_MAPI_DIR (an environment variable; when unset, Agent2015Mapi under the temp
' folder), created when missing. The file, lines ending in CR LF:
'   To: <display name> <<address>>      (one line per recipient of type 1)
'   Cc: <display name> <<address>>      (type 2; other types are written as "Recip<type>:")
'   Subject: <subject>
'   <empty line>
'   <message text>
' The display name and its angle brackets are left out when no display name was set.

Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Windows.Forms

Namespace AxMSMAPI

    Public Class AxMAPISession
        Inherits Control

        Private Shared s_LastSessionID As Integer

        Public Property NewSession As Boolean
        Public Property LogonUI As Boolean
        Public Property UserName As String = ""
        Public Property Password As String = ""

        ''' <summary>The session signed on, or 0.</summary>
        Public ReadOnly Property SessionID As Integer

        Public Sub SignOn()
            s_LastSessionID += 1
            _SessionID = s_LastSessionID
        End Sub

        Public Sub SignOff()
            _SessionID = 0
        End Sub
    End Class

    Public Class AxMAPIMessages
        Inherits Control

        Private Class Recipient
            Public RecipType As Integer = 1
            Public DisplayName As String = ""
            Public Address As String = ""
        End Class

        Private ReadOnly m_Recipients As New List(Of Recipient)
        Private m_RecipIndex As Integer

        Public Property SessionID As Integer
        Public Property MsgSubject As String = ""
        Public Property MsgNoteText As String = ""

        ''' <summary>Starts a new, empty message.</summary>
        Public Sub Compose()
            m_Recipients.Clear()
            m_RecipIndex = 0
            MsgSubject = ""
            MsgNoteText = ""
        End Sub

        ''' <summary>The recipient the Recip* properties read and set; setting it adds empty recipients up to it.</summary>
        Public Property RecipIndex As Integer
            Get
                Return m_RecipIndex
            End Get
            Set(ByVal value As Integer)
                m_RecipIndex = value
                While m_Recipients.Count <= value
                    m_Recipients.Add(New Recipient)
                End While
            End Set
        End Property

        Public Property RecipType As Integer
            Get
                Return Current.RecipType
            End Get
            Set(ByVal value As Integer)
                Current.RecipType = value
            End Set
        End Property

        Public Property RecipDisplayName As String
            Get
                Return Current.DisplayName
            End Get
            Set(ByVal value As String)
                Current.DisplayName = value
            End Set
        End Property

        Public Property RecipAddress As String
            Get
                Return Current.Address
            End Get
            Set(ByVal value As String)
                Current.Address = value
            End Set
        End Property

        ''' <summary>Addresses are taken as given; a recipient with only a name gets the name as address.</summary>
        Public Sub ResolveName()
            If Current.Address = "" Then Current.Address = Current.DisplayName
        End Sub

        ''' <summary>Writes the composed message into the mail outbox.</summary>
        Public Sub Send()
            Dim text As New StringBuilder
            For Each r In m_Recipients
                If r.Address = "" AndAlso r.DisplayName = "" Then Continue For
                Select Case r.RecipType
                    Case 1 : text.Append("To: ")
                    Case 2 : text.Append("Cc: ")
                    Case Else : text.Append("Recip").Append(r.RecipType).Append(": ")
                End Select
                If r.DisplayName <> "" Then
                    text.Append(r.DisplayName).Append(" <").Append(r.Address).Append(">")
                Else
                    text.Append(r.Address)
                End If
                text.Append(vbCrLf)
            Next
            text.Append("Subject: ").Append(MsgSubject).Append(vbCrLf)
            text.Append(vbCrLf).Append(MsgNoteText)

            Dim folder As String = Environment.GetEnvironmentVariable("AGENT_MAPI_DIR")
            If String.IsNullOrEmpty(folder) Then folder = Path.Combine(Path.GetTempPath(), "Agent2015Mapi")
            Directory.CreateDirectory(folder)
            Dim stem As String = Path.Combine(folder, "message-" & Date.Now.ToString("yyyyMMdd-HHmmss-fff", CultureInfo.InvariantCulture))
            Dim file As String = stem & ".txt"
            Dim n As Integer = 1
            While IO.File.Exists(file)
                n += 1
                file = stem & "-" & n & ".txt"
            End While
            IO.File.WriteAllText(file, text.ToString, New UTF8Encoding(False))
        End Sub

        Private ReadOnly Property Current As Recipient
            Get
                RecipIndex = m_RecipIndex
                Return m_Recipients(m_RecipIndex)
            End Get
        End Property
    End Class

End Namespace
