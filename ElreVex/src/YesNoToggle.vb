' Yes/no switch built from a YES label, a NO label and a text label. The choice is kept in
' _checked and shown by the back colors of the YES and NO labels. _enabled shadows the base
' Enabled and gates both the Checked setter and clicks. A click on any label or on the control
' itself flips the choice through the Checked setter, which recolors the labels, and then raises
' CheckStateChanged and CheckedChanged.
Imports System.Drawing


Public Class YesNoToggle


#Region "Events"
    Public Delegate Sub CheckStateChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub CheckedChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    Event CheckStateChanged As CheckStateChangedEventHandler
    Event CheckedChanged As CheckedChangedEventHandler

#End Region

#Region "Props"

    ''' <summary>
    ''' The toggle starts as NO.
    ''' </summary>
    Private _checked As Boolean = False
    Private _enabled As Boolean = True

    Public UseVisualStyleBackColor As Boolean
    Public TextAlign As System.Drawing.ContentAlignment

    <System.ComponentModel.Description("Whether the toggle is set to YES (checked) or NO (unchecked)"), _
    System.ComponentModel.Browsable(True)> _
    Public Overloads Property Checked() As Boolean
        Get
            Return Me._checked
        End Get
        Set(ByVal value As Boolean)
            ' While the toggle is disabled, assigning Checked is silently dropped, so set it
            ' before disabling. With Enabled False, setting Checked = True leaves the previous
            ' value in place.
            If Me.Enabled Then
                Me._checked = value
                SetToggleColors(value)
            End If
        End Set
    End Property

    <System.ComponentModel.Description("Text associated with the toggle control - equivalent to Checkbox control's text"), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Shadows Property Enabled() As Boolean
        Get
            Return Me._enabled
        End Get
        Set(ByVal value As Boolean)
            Me._enabled = value
            Me.lblText.Enabled = value
            If value Then
                ' Re-enabling restores the active colors for the current choice, and the hand
                ' cursor marks YES and NO as clickable only while the toggle is enabled.
                SetToggleColors(Me.Checked)
                Me.lblYes.Cursor = Windows.Forms.Cursors.Hand
                Me.lblNo.Cursor = Windows.Forms.Cursors.Hand
            Else
                SetDisabledColors(Me.Checked)
                Me.lblYes.Cursor = Windows.Forms.Cursors.Default
                Me.lblNo.Cursor = Windows.Forms.Cursors.Default
            End If
        End Set
    End Property

    <System.ComponentModel.Description("Text associated with the toggle control - equivalent to Checkbox control's text"), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property Text() As String
        Get
            Return Me.lblText.Text
        End Get
        Set(ByVal value As String)
            Me.lblText.Text = value
        End Set
    End Property


#End Region

#Region "Events"
    Private Sub On_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblYes.Click, lblNo.Click, lblText.Click, MyBase.Click
        If Not Me._enabled Then
            Return
        End If
        ' Going through the property keeps the label colors in step with the flip.
        Me.Checked = Not Me.Checked

        ' The sender passed on is whichever label or control was clicked, not always the toggle as
        ' a whole.
        RaiseEvent CheckStateChanged(sender, e)
        RaiseEvent CheckedChanged(sender, e)
    End Sub

#End Region

#Region "Methods"

    Private Sub SetToggleColors(ByVal isChecked As Boolean)
        ' The chosen side is Blue and the other side YesNoToggleGray.
        If isChecked Then
            Me.lblYes.BackColor = GlobalColors.Blue
            Me.lblNo.BackColor = GlobalColors.YesNoToggleGray
        Else
            Me.lblYes.BackColor = GlobalColors.YesNoToggleGray
            Me.lblNo.BackColor = GlobalColors.Blue
        End If
    End Sub

    Private Sub SetDisabledColors(ByVal isChecked As Boolean)
        ' When disabled, the chosen side turns GrayDisabled instead of Blue, so the choice is
        ' still marked by its own color.
        If isChecked Then
            Me.lblYes.BackColor = GlobalColors.GrayDisabled
            Me.lblNo.BackColor = GlobalColors.YesNoToggleGray
        Else
            Me.lblNo.BackColor = GlobalColors.GrayDisabled
            Me.lblYes.BackColor = GlobalColors.YesNoToggleGray
        End If
    End Sub
#End Region

End Class
