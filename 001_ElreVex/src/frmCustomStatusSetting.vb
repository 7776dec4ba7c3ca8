Imports HelperLibrary
Imports Microsoft.Win32

''' <summary>
''' Sets the status the custom status button maps to (g_lngCustomStatusSys) and its text
''' (g_strCustomStatusText); both are kept in the kiosk's registry key as CustomStatusSys and
''' CustomStatusText, where Main reads them at start-up. frmLoggedIn's custom status button
''' refuses to work until a status is set here.
''' </summary>
Public Class frmCustomStatusSetting

    Private Sub frmCustomStatusSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            lblError.Text = ""
            cmdCancel.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.Cancel)
            cmdSave.Text = GlobalMessages.GetText(GlobalMessages.ButtonMessages.Save)
            globalClass.FillStatusCombo(cobMappingStatus, "", False)
            globalClass.ResizeFormControls(Me, 16.0F)
            For i As Integer = 0 To cobMappingStatus.Items.Count - 1
                If CType(cobMappingStatus.Items(i), DAEIOBoard.BasicData.BDStatus).StatusSys = g_lngCustomStatusSys Then
                    cobMappingStatus.SelectedIndex = i
                    Exit For
                End If
            Next
            txtCaption.Text = g_strCustomStatusText
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Try
            If cobMappingStatus.SelectedIndex = -1 OrElse CType(cobMappingStatus.SelectedItem, DAEIOBoard.BasicData.BDStatus).StatusSys < 0 Then
                lblError.Text = "Mapping Status is required"
                Exit Sub
            End If
            g_lngCustomStatusSys = CType(cobMappingStatus.SelectedItem, DAEIOBoard.BasicData.BDStatus).StatusSys
            g_strCustomStatusText = txtCaption.Text.Trim
            Registry.SetValue(EBRegistryKey, "CustomStatusSys", g_lngCustomStatusSys.ToString())
            Registry.SetValue(EBRegistryKey, "CustomStatusText", g_strCustomStatusText)
            cmdCancel_Click(sender, e)
        Catch ex As Exception
            AdvMessageBox.Show(New Exception("Error saving the custom status setting.", ex), "Error", AdvMessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            If AdminForm IsNot Nothing Then AdminForm.Show()
            Me.Close()
            CustomStatusSettingForm = Nothing
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub txtCaption_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtCaption.MouseClick
        Try
            If KeyboardForm Is Nothing Then
                KeyboardForm = New frmKeyBoard
                KeyboardForm.ShowKeyboard(sender, txtCaption.MaxLength, False, False, HelperLibrary.Keyboard.KeyboardControl.KeyboardTypes.Normal, GlobalMessages.Backgrounds.None)
            End If
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

End Class
