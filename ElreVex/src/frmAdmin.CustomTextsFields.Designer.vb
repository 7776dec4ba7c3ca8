Partial Class frmAdmin
    Inherits ElreVex.frmBase

    Friend WithEvents cboGuestStatusIn As System.Windows.Forms.ComboBox
    Friend WithEvents lblGuestStatusOut As System.Windows.Forms.Label
    Friend WithEvents lblGuestStatusIn As System.Windows.Forms.Label
    Friend WithEvents chkGuestUseUserLogin As YesNoToggle
    Friend WithEvents chkPrintPreview As YesNoToggle
    Friend WithEvents TabPageGeneral As TabPage
    Friend WithEvents TabPageTextBoxes As TabPage
    Friend WithEvents TabPageControls As TabPage
    Friend WithEvents PanelFilterLabels As Panel
    Friend WithEvents dgvLabels As DataGridView
    Friend WithEvents btnApplyStyleLabels As HelperLibrary.AdvButton
    Friend WithEvents txtSearchLabels As TextBox
    Friend WithEvents dgvButtons As DataGridView
    Friend WithEvents PanelFilterButtons As Panel
    Friend WithEvents btnResetStyleLabels As HelperLibrary.AdvButton
    Friend WithEvents btnResetStyleButtons As HelperLibrary.AdvButton
    Friend WithEvents btnApplyStyleButtons As HelperLibrary.AdvButton
    Friend WithEvents txtSearchButtons As TextBox
    Friend WithEvents dgvTextBoxes As DataGridView
    Friend WithEvents Panel3 As Panel
    Friend WithEvents btnResetStyleTextBoxes As HelperLibrary.AdvButton
    Friend WithEvents btnApplyStyleTextBoxes As HelperLibrary.AdvButton
    Friend WithEvents dgvCustomControls As DataGridView
    Friend WithEvents Panel4 As Panel
    Friend WithEvents btnResetStyleCustomControls As HelperLibrary.AdvButton
    Friend WithEvents btnApplyStyleCustomControls As HelperLibrary.AdvButton
    Friend WithEvents txtSearchTextBoxes As TextBox
    Friend WithEvents txtSearchCustomControls As TextBox
    Friend WithEvents dgvPopups As DataGridView
    Friend WithEvents Panel5 As Panel
    Friend WithEvents txtSearchPopups As TextBox
    Friend WithEvents dgvBackgrounds As DataGridView
    Friend WithEvents Panel6 As Panel
    Friend WithEvents txtSearchBackgrounds As TextBox
    Friend WithEvents btnResetBackground As HelperLibrary.AdvButton
    Friend WithEvents btnApplyBackground As HelperLibrary.AdvButton
    Friend WithEvents chkClosePrintPreview As YesNoToggle
    Friend WithEvents chkRequireLocationForStatusUpdate As YesNoToggle
End Class
