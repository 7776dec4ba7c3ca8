Option Explicit On 

Public Class StartupScreen
    Private Sub StartupScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set kiosk title based on Kiosk type  (Health care verses Sytaria)
        g_HealthCareMode = CBool(GetRegistrySettingValue("HealthcareMode", False) Or GetRegistrySettingValue("Healthcare", False))  ' Allows for old registry entry.
        If g_HealthCareMode Then
            Me.Label1.Text = "Sytaria Health Kiosk"
        End If

        Try
            Me.lblVersionNumber.Text = Globals.Version
            Me.lblCopyright.Text = String.Format("Copyright 2003 - {0}", Date.Now.Year)
            Me.tmrLoadForm.Enabled = True
        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub tmrLoadForm_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrLoadForm.Tick
        Try
            'validate version
            Me.tmrLoadForm.Enabled = False
            Try
                InitApplication()
                ' The first check runs quietly. Only if it fails is the splash hidden and a second
                ' check run with both flags True, and a second failure ends the program.
                If Not CheckRegisteredVersion(False, False) Then
                    Me.Hide()
                    If Not CheckRegisteredVersion(True, True) Then
                        System.Windows.Forms.Application.Exit()
                        Return
                    End If
                End If
            Catch ex As Exception
                Log.WriteLine(ex)
                System.Windows.Forms.Application.Exit()
                Return
            End Try

            o.LoadForm.MainBackground(Nothing)
            o.LoadForm.MainScreen(False, Nothing)
            Me.Close()

            'Update license key.
            Try
                CheckLicenseKey()
            Catch ex As Exception

                Log.WriteLine(ex)

                ' The exception is matched by type name, so any exception class with that name
                ' ends the program, while other license errors are only logged.
                If ex.GetType.Name = "ExpiredException" Then
                    AdvMessageBox.Show(ex.Message, "License Expired")
                    System.Windows.Forms.Application.Exit()
                End If

            End Try

            Try
                MigrateQuestionProfile()
            Catch ex As Exception
                Log.WriteLine(ex)
            End Try

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub


End Class
