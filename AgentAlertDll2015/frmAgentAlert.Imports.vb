Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl
Imports System.Data.oledb
Imports BQInstrument2015
Imports Infragistics.Shared
Imports Microsoft
Imports System.ComponentModel

Partial Public Class frmAgentAlert

	Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

End Class
