' Shows a Crystal Reports document in a child window and loads it on a background worker so the
' window stays responsive. The worker fills a temporary viewer with the report passed as its
' argument, and the completion handler hands the resulting document to the visible viewer and
' focuses its page. The form keeps a lazily created shared default instance and takes its size
' from frmReports when it is built. Paint and resize keep a native child window stretched over the
' client area, skipping the work while m_InitializingDefInstance is raised. Closing the window
' cancels the worker and releases the report.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.ComponentModel
Imports System.Threading

Partial Friend Class Child
    Inherits System.Windows.Forms.Form

    Dim g_ReportObject As String ' ** name of object clicked on
    Dim g_SRName As String ' ** sub report name object is in (if any)
    Dim g_IsSubReport As Boolean ' ** is this object within a SR?
    Dim g_PageNum As Integer ' ** what page is object on
    Dim g_IsInMail As Boolean ' ** used for email function
    Dim g_ReportModified As Boolean ' ** does the report have unapplied mods?

    Public g_oSelFormula As String

    Private _VerScrollPoint As Integer
    Private _HorScrollPoint As Integer
    Private _InSR As Boolean


#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' A new form becomes the default instance when the DefInstance getter is creating it, or when
    ''' no default exists yet and this form type declares the assembly's entry point. fp_LoadForm
    ''' runs after InitializeComponent so the sizing applies to a fully built form.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' If the assembly has no managed entry point, EntryPoint is Nothing and the
                ' resulting exception is swallowed, so no default is registered.
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        fp_LoadForm()
    End Sub


#End Region
#Region "Upgrade Support "
    Private Shared m_vb6FormDefInstance As Child
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As Child
        Get
            ' A disposed default is replaced, so reading DefInstance after the window has closed
            ' yields a fresh form. The flag lets the constructor take its first branch.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Child
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Child)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' CancelAsync only requests cancellation, which SetViewer checks. Any failure here is
    ''' swallowed, including a viewer with no report source.
    ''' </summary>
    Private Sub Child_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim xReport As ReportDocument
        Try
            'kill the background viewing if it is still going.
            If BGReportProcess.IsBusy Then
                BGReportProcess.CancelAsync()
            End If
            xReport = Me.CrystalReportViewer1.ReportSource
            xReport.Dispose()
            xReport.Close()

        Catch ex As Exception

        End Try

    End Sub
    Private Sub Child_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim ReturnValue As Integer
        Try
            If m_InitializingDefInstance Then Exit Sub '~~
            ' A nonzero handle means a window was found, which MoveWindow then stretches over the
            ' client rectangle and repaints.
            ReturnValue = GetWindow(Me.Handle.ToInt32, 5)
            If ReturnValue Then
                Call MoveWindow(ReturnValue, Me.ClientRectangle.Left, Me.ClientRectangle.Top, Me.ClientRectangle.Width, Me.ClientRectangle.Height, 1)
            End If
        Catch exc As Exception
            gp_ExceptionHandler(exc, False, "BillQuick Agent", True)
        Finally
        End Try
    End Sub
    Private Sub Child_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        Dim ReturnValue As Integer
        Try
            If m_InitializingDefInstance Then Exit Sub '~~
            ' A value of -1, set by Child_Closed for a maximized form, is consumed by the next
            ' resize, which resets it to 0 and skips one reposition.
            If gi_ResizeProblem = -1 Then gi_ResizeProblem = 0 : Exit Sub
            ReturnValue = GetWindow(Me.Handle.ToInt32, 5)
            If ReturnValue Then
                Call MoveWindow(ReturnValue, Me.ClientRectangle.Left, Me.ClientRectangle.Top, Me.ClientRectangle.Width, Me.ClientRectangle.Height, 1)
            End If
        Catch exc As Exception
            gp_ExceptionHandler(exc, False, "BillQuick Agent", True)
        Finally
        End Try
    End Sub
    Private Sub Child_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        Try
            If Me.WindowState = System.Windows.Forms.FormWindowState.Maximized Then gi_ResizeProblem = -1
            If Me.WindowState = System.Windows.Forms.FormWindowState.Maximized Then 'record if form was maximized when the closing happened
                gi_ResizeProblem = -1
            End If
            ' The maximized state is recorded in gi_ResizeProblem before it is reset here.
            Me.WindowState = System.Windows.Forms.FormWindowState.Normal 'de-maximize the form on close to avoid toolbar mess
        Catch exc As Exception
            gp_ExceptionHandler(exc, False, "BillQuick Agent", True)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' The flag makes the paint and resize events raised by this sizing exit early. Left centres
    ''' the form within frmReports: for example, if frmReports is 1000 wide and this form ends up
    ''' 800 wide, Left is (1000 - 800) / 2 = 100.
    ''' </summary>
    Private Sub fp_LoadForm()
        m_InitializingDefInstance = True
        Me.Width = frmReports.DefInstance.Width
        Me.Height = frmReports.DefInstance.ClientSize.Height
        Me.Left = (frmReports.DefInstance.Width - Me.Size.Width) / 2
        m_InitializingDefInstance = False
    End Sub
    ''' <summary>
    ''' The sender is cast to PageView, and any cast failure is swallowed. Each view change clears
    ''' the clicked object. g_SRName is cleared for the main report and for drilldowns taken from
    ''' it; other documents, including drilldowns inside a subreport, store their own name.
    ''' </summary>
    Private Sub CrystalReportViewer1_ViewChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CrystalReportViewer1.ViewChanged
        Dim pViewerDoc As CrystalDecisions.Windows.Forms.ReportDocumentBase
        Try
            Dim pViewer As CrystalDecisions.Windows.Forms.PageView = CType(sender, CrystalDecisions.Windows.Forms.PageView)

            pViewerDoc = pViewer.GetActiveDocument
            If pViewerDoc Is Nothing Then Exit Sub
            g_ReportObject = vbNullString
            If pViewerDoc.IsMainReportDocument Then
                g_SRName = vbNullString
            ElseIf pViewerDoc.IsDrilldownDocument Then
                If CType(pViewerDoc.Parent, CrystalDecisions.Windows.Forms.ReportDocumentBase).IsMainReportDocument Then
                    g_SRName = vbNullString
                Else
                    g_SRName = pViewerDoc.Name
                End If
            Else
                g_SRName = pViewerDoc.Name
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and returns the report as the viewer prepared it, or Nothing on an
    ''' exception. Setting pE.Cancel does not stop the method. It only makes the completion handler
    ''' ignore the result.
    ''' </summary>
    Private Function SetViewer(ByRef pBG As System.ComponentModel.BackgroundWorker, ByVal pE As System.ComponentModel.DoWorkEventArgs) As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim tmpReportViewer As CrystalReportViewer = Nothing
        Try

            tmpReportViewer = New CrystalReportViewer
            Dim tmpReport As ReportDocument
            Dim bRunReport As Boolean
            ' The handler marks viewer errors as handled, so the temporary viewer raises no error
            ' UI off the UI thread.
            AddHandler tmpReportViewer.Error, AddressOf cRptCtrl_Error
            tmpReportViewer.ReportSource = pE.Argument

            'ADDED TO DETERMINE IF WORKER IS CANCELED AFTER ADDING REPORT TO REPORTSOURCE
            If pBG.CancellationPending Then
                pE.Cancel = True
            End If

            'check for parameter fields that are still empty
            If Not IsNothing(tmpReportViewer.ParameterFieldInfo) Then
                ' Any parameter without a current value sets bRunReport. An empty collection
                ' leaves it False.
                For i As Integer = 0 To tmpReportViewer.ParameterFieldInfo.Count - 1
                    If tmpReportViewer.ParameterFieldInfo.Item(i).CurrentValues.Count = 0 Then
                        bRunReport = True
                    End If
                Next
            End If

            'ADDED TO BYPASS PARAMETER WINDOW WHEN PARAMETERS ARE ALREADY SET AND ADDED BGREPORTPROCESS
            If bRunReport = False Then
                ' The first page is rendered here only when every parameter already has a value.
                ' Otherwise rendering is left to the visible viewer, which can prompt for the
                ' missing values.
                tmpReportViewer.ShowFirstPage()
            End If

            'ADDED TO PREVENT THREAD FROM HANGING AFTER CLICKING CLOSE BUTTON BEFORE REPORT HAS PROCESSED
            If pBG.CancellationPending Then
                pE.Cancel = True
            End If

            tmpReport = tmpReportViewer.ReportSource
            Return tmpReport
        Catch ex As Exception
        Finally
            ' Only the temporary viewer is disposed here. The document it held is the function's
            ' return value.
            If tmpReportViewer IsNot Nothing Then tmpReportViewer.Dispose()
        End Try
    End Function


    Private Sub BGReportProcess_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BGReportProcess.DoWork

        Try

            Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)
            ' The document becomes e.Result, which RunWorkerCompleted reads on the UI thread.
            e.Result = SetViewer(worker, e)

        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' e.Result is read only when the worker was not cancelled, because reading it after
    ''' cancellation throws.
    ''' </summary>
    Private Sub BGReportProcess_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGReportProcess.RunWorkerCompleted

        Try

            If Not e.Cancelled Then
                CrystalReportViewer1.ReportSource = e.Result

                'ADDED TO PREVENT PAGE FROM REDRAWING 3 TIMES

                Me.CrystalReportViewer1.Refresh()
                Dim reportSourceArr As New ArrayList
                reportSourceArr.Add(e.Result)
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Try
                    Dim tabc As TabControl = New TabControl
                    Dim tpag As TabPage = New TabPage
                    Dim pageControl As CrystalDecisions.Windows.Forms.PageControl
                    ' The control path assumes the viewer's first child holds a TabControl whose
                    ' selected tab contains the PageControl. Any mismatch in that path is
                    ' swallowed by the inner Try, leaving focus unchanged.
                    tabc = CrystalReportViewer1.Controls(0).Controls(0)

                    If (tabc.SelectedTab IsNot Nothing) Then
                        tpag = tabc.SelectedTab
                        pageControl = tpag.Controls(0)
                        pageControl.Focus()
                    End If
                Catch ex As Exception

                End Try
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Attached only to the temporary viewer in SetViewer.
    ''' </summary>
    Private Sub cRptCtrl_Error(ByVal source As Object, ByVal e As CrystalDecisions.Windows.Forms.ExceptionEventArgs)

        e.Handled = True

    End Sub


End Class
