' Stands in for the report renderer's viewer control (CrystalDecisions.Windows.Forms): a UserControl
' whose one child, a read-only text page, shows the plain text the report stand-in writes on export
' (see ReportText.vb). Written from this code's callers (ChildRep, frmReports); it draws no report.

Imports System.Drawing
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.[Shared]

Namespace CrystalDecisions.Windows.Forms

    Public Enum ToolPanelViewType
        None
    End Enum

    Public Class ExceptionEventArgs
        Inherits EventArgs

        Public Property Handled As Boolean
    End Class

    Public Class ViewerEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>The document a page shows.</summary>
    Public Class ReportDocumentBase
        Public ReadOnly Property Name As String
        Public ReadOnly Property IsMainReportDocument As Boolean = True
        Public ReadOnly Property IsDrilldownDocument As Boolean
        Public ReadOnly Property Parent As ReportDocumentBase

        Friend Sub New(ByVal name As String)
            Me.Name = name
        End Sub
    End Class

    ''' <summary>The page a viewer shows: the report text, read-only.</summary>
    Public Class PageView
        Inherits Global.System.Windows.Forms.TextBox

        Private m_Document As ReportDocumentBase

        Public Sub New()
            Multiline = True
            [ReadOnly] = True
            ScrollBars = Global.System.Windows.Forms.ScrollBars.Both
            WordWrap = False
            Dock = DockStyle.Fill
            Font = New Font(FontFamily.GenericMonospace, 9.0!)
        End Sub

        ''' <summary>Mono keeps a text box one line high until its window exists; the viewer lays it out again then.</summary>
        Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
            MyBase.OnHandleCreated(e)
            If Parent IsNot Nothing Then Parent.PerformLayout()
        End Sub

        Public Function GetActiveDocument() As ReportDocumentBase
            Return m_Document
        End Function

        Friend Sub ShowText(ByVal document As ReportDocumentBase, ByVal text As String)
            m_Document = document
            Me.Text = text
            SelectionStart = 0
        End Sub
    End Class

    Public Class PageControl
        Inherits Control
    End Class

    Public Class CrystalReportViewer
        Inherits UserControl

        Private ReadOnly m_Page As New PageView
        Private m_ReportSource As Object

        Public Event [Error](ByVal source As Object, ByVal e As ExceptionEventArgs)
        Public Event ViewChanged(ByVal sender As Object, ByVal e As EventArgs)
        Public Event ReportRefresh(ByVal source As Object, ByVal e As ViewerEventArgs)

        Public Property ParameterFieldInfo As ParameterFields
        Public Property ActiveViewIndex As Integer
        Public Property ShowLogo As Boolean = True
        Public Property ShowParameterPanelButton As Boolean = True
        Public Property ReuseParameterValuesOnRefresh As Boolean
        Public Property ToolPanelView As ToolPanelViewType
        Public Property ToolPanelWidth As Integer

        Public Sub New()
            Controls.Add(m_Page)
        End Sub

        ''' <summary>The report shown; setting it shows its text and takes its parameters.</summary>
        Public Property ReportSource As Object
            Get
                Return m_ReportSource
            End Get
            Set(ByVal value As Object)
                m_ReportSource = value
                Dim report As ReportDocument = TryCast(value, ReportDocument)
                If report IsNot Nothing Then ParameterFieldInfo = report.ParameterFields
                ShowReport()
            End Set
        End Property

        Public Sub ShowFirstPage()
            ShowReport()
        End Sub

        Public Sub RefreshReport()
            ShowReport()
            RaiseEvent ReportRefresh(Me, New ViewerEventArgs)
        End Sub

        ''' <summary>Scales the page text; 100 is the normal size.</summary>
        Public Sub Zoom(ByVal zoomLevel As Integer)
            If zoomLevel > 0 Then m_Page.Font = New Font(FontFamily.GenericMonospace, 9.0! * zoomLevel / 100)
        End Sub

        Private Sub ShowReport()
            Try
                Dim report As ReportDocument = TryCast(m_ReportSource, ReportDocument)
                If report Is Nothing Then
                    m_Page.ShowText(Nothing, "")
                Else
                    m_Page.ShowText(New ReportDocumentBase(report.FileName), ReportText.Build(report, ""))
                End If
            Catch
                Dim args As New ExceptionEventArgs
                RaiseEvent [Error](Me, args)
                If Not args.Handled Then Throw
                Exit Sub
            End Try
            RaiseEvent ViewChanged(m_Page, EventArgs.Empty)
        End Sub
    End Class

End Namespace
