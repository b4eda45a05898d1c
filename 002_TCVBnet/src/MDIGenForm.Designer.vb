Option Strict Off
Option Explicit On
Partial Class MDIGenForm
	Inherits System.Windows.Forms.Form
	Friend WithEvents swtOutBase As IMSSwitch.IMSSwitch
	Friend WithEvents MenuDelete As System.Windows.Forms.MenuItem
	Friend WithEvents MenuInputSettings As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
	Friend WithEvents btnStartSave2file As NineRays.Win.Widgets.MultimediaButton
    Friend WithEvents chkShowTimeMS4eR As System.Windows.Forms.CheckBox
	Friend WithEvents MenuCardAddress As System.Windows.Forms.MenuItem
	Friend WithEvents GrSelectPort As System.Windows.Forms.GroupBox
    Friend WithEvents chkShowDateTime4eR As System.Windows.Forms.CheckBox
    Friend WithEvents clstPorts As System.Windows.Forms.CheckedListBox
	Friend WithEvents chlstbxTCIC As System.Windows.Forms.CheckedListBox
	Friend WithEvents btnSelectPortOpen As System.Windows.Forms.Button
	Friend WithEvents TmrStartSave2File As System.Windows.Forms.Timer
	Friend WithEvents TimerForOutputs As System.Windows.Forms.Timer

    Friend WithEvents ContMenuRS485 As System.Windows.Forms.ContextMenu
    Friend WithEvents CMenuOpenRS485Win As System.Windows.Forms.MenuItem
    Friend WithEvents sbpSamplingRate As System.Windows.Forms.StatusBarPanel
	Friend WithEvents sbpColdJunction As System.Windows.Forms.StatusBarPanel
	Friend WithEvents StatusBar2 As System.Windows.Forms.StatusBar
    Friend WithEvents sbpMessage As System.Windows.Forms.StatusBarPanel
End Class
