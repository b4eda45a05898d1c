Partial Class FrmSetPoint
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtSP_OnMaxBase As System.Windows.Forms.TextBox
    Friend WithEvents txtSP_OffMinBase As System.Windows.Forms.TextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents LbLErrMessage As System.Windows.Forms.Label
    Friend WithEvents btnSaveConfig As System.Windows.Forms.Button
    Friend WithEvents TxtHiTempBase As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GrLibrary As System.Windows.Forms.GroupBox
    Friend WithEvents btnLoadFromLibrary As System.Windows.Forms.Button
    Friend WithEvents btnSave2Library As System.Windows.Forms.Button
    Friend WithEvents GrAddress As System.Windows.Forms.GroupBox
    Friend WithEvents chkChangeAddress As System.Windows.Forms.CheckBox
    Friend WithEvents cbxAddresColl As System.Windows.Forms.ComboBox
    Friend WithEvents LblCurCARD_Address As System.Windows.Forms.Label
    Friend WithEvents lblRefVolt As System.Windows.Forms.Label
    Friend WithEvents LbLInputLimits As System.Windows.Forms.Label
    Friend WithEvents lblSP_OnH As System.Windows.Forms.Label
    Friend WithEvents LbLSP_OffH As System.Windows.Forms.Label
    Friend WithEvents rdbSampRate0_5sec As System.Windows.Forms.RadioButton
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents GrCalibration As System.Windows.Forms.GroupBox
    Friend WithEvents lbLCalibration As System.Windows.Forms.Label
    Friend WithEvents GrLegend As System.Windows.Forms.GroupBox
    Friend WithEvents LbLTCICMonitorSettings As System.Windows.Forms.Label
    Friend WithEvents LbLTCICMonitorSettingstxt As System.Windows.Forms.Label
    Friend WithEvents LbLCardSettings As System.Windows.Forms.Label
    Friend WithEvents LlblLbLCardSettingstxt As System.Windows.Forms.Label
    Friend WithEvents btnDeLLibFile As System.Windows.Forms.Button
    Friend WithEvents cbCJTCF As System.Windows.Forms.ComboBox
    Friend WithEvents cbxFilter As System.Windows.Forms.ComboBox
    Friend WithEvents GrFilters As System.Windows.Forms.GroupBox
    Friend WithEvents LbLTCICMonitor As System.Windows.Forms.Label
    Friend WithEvents LbLCardFilter As System.Windows.Forms.Label
    Friend WithEvents cbxCardFilter As System.Windows.Forms.ComboBox
    Friend WithEvents btnOKnewAddress As System.Windows.Forms.Button
End Class
