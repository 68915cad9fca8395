Partial Class frmReports
    Inherits System.Windows.Forms.Form

    Friend WithEvents optDiscrete2 As System.Windows.Forms.RadioButton
    Friend WithEvents txtDiscrete2 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cmbFrom4 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbTo4 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents optDiscrete1 As System.Windows.Forms.RadioButton
    Friend WithEvents txtDiscrete1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents optDiscrete4 As System.Windows.Forms.RadioButton
    Friend WithEvents txtDiscrete4 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cmbFrom6 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbTo6 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents optRange4 As System.Windows.Forms.RadioButton
    Friend WithEvents optRange3 As System.Windows.Forms.RadioButton
    Friend WithEvents optRange2 As System.Windows.Forms.RadioButton
    Friend WithEvents optRange1 As System.Windows.Forms.RadioButton
    Friend WithEvents cmbField6 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbField5 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbField4 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbField3 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents optRange6 As System.Windows.Forms.RadioButton
    Friend WithEvents cmbField8 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents optDiscrete6 As System.Windows.Forms.RadioButton
    Friend WithEvents txtDiscrete6 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cmbFrom8 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbTo8 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents optRange5 As System.Windows.Forms.RadioButton
End Class
