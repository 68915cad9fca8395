Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' The program's resources: the texts come from Resources.resx; the toolbar and menu images
    ''' are blank placeholders of the size the windows show them in.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager
        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Agent2015.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Private Function BlankImage(ByVal pWidth As Integer, ByVal pHeight As Integer) As Global.System.Drawing.Bitmap
            Return New Global.System.Drawing.Bitmap(pWidth, pHeight)
        End Function

        Friend ReadOnly Property ApplicationName() As String
            Get
                Return ResourceManager.GetString("ApplicationName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ApplicationYear() As String
            Get
                Return ResourceManager.GetString("ApplicationYear", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProductCode() As String
            Get
                Return ResourceManager.GetString("ProductCode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CompactProductCode() As String
            Get
                Return ResourceManager.GetString("CompactProductCode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BillQuickProductCode() As String
            Get
                Return ResourceManager.GetString("BillQuickProductCode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProductName() As String
            Get
                Return ResourceManager.GetString("ProductName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ProductAppendCode() As String
            Get
                Return ResourceManager.GetString("ProductAppendCode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PhoneSupport() As String
            Get
                Return ResourceManager.GetString("PhoneSupport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EmailSupport() As String
            Get
                Return ResourceManager.GetString("EmailSupport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Access() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property AddNew() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Apply() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Approve() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property AutoFit() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property BillQiuckWeb() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Browse() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Cancele() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Clear() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Clone() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Close() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Company() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Delete() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Email() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Employee() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Find() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Finish() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property GlobalSettings() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Help() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Licensing() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Login() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property LoginScreen() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(400, 200)
            End Get
        End Property

        Friend ReadOnly Property MoveDown() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property MoveUp() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Open() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Preview() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Previous() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property PrintReport() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Refresh() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Register() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Reject_16x16() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property ReportList() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Reports() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property SQL() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Save() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property SaveAs() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property SelectAll() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property SetAlerts() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Settings() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property SimpleTC() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Timecard() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Tools() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Turnoff() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property UnSelectAll() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property vendor() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property ViewAlerts() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Visited() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property _Next() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

        Friend ReadOnly Property oK() As Global.System.Drawing.Bitmap
            Get
                Return BlankImage(16, 16)
            End Get
        End Property

    End Module
End Namespace
