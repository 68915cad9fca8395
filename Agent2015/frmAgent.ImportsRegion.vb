#Region "Imports"
Imports System.IO
#End Region

Partial Public Class frmAgent
    Inherits System.Windows.Forms.Form


End Class
