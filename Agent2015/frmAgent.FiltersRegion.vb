Option Strict Off
Option Explicit On

Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class frmAgent
    Inherits System.Windows.Forms.Form
#Region "Filters"


#End Region
End Class
