Partial Class frmAdmin
    Inherits frmBase

    Friend WithEvents lblSec As System.Windows.Forms.Label
    Friend WithEvents tabFingerPrint As System.Windows.Forms.TabPage
    Friend WithEvents cmdRegisterFingerprint As System.Windows.Forms.Button
    Friend WithEvents chkEnableFingerprint As System.Windows.Forms.CheckBox
    Friend WithEvents pnlFingerprintSetting As System.Windows.Forms.Panel
    Friend WithEvents chkAutomaticRegistration As System.Windows.Forms.CheckBox
    Friend WithEvents lblValue As System.Windows.Forms.Label
    Friend WithEvents lblAcceptanceThreshold As System.Windows.Forms.Label
    Friend WithEvents cmbAcceptanceThreshold As System.Windows.Forms.ComboBox
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents lblFingerSamples As System.Windows.Forms.Label
    Friend WithEvents cmboFingerSamples As System.Windows.Forms.ComboBox
    Friend WithEvents lblDeviceStatus As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
