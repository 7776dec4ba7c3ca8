''' <summary>
''' Splash form that picks its branding from registry settings, shows the version, then starts a
''' timer so the startup work runs after loading finishes. The tick handler initialises the
''' application, checks registration, opens the next forms, closes the splash, then checks the
''' license and migrates the question profile. Failures are logged, and a failed registration or an
''' expired license exits the application.
''' </summary>
Public Class StartupScreen


    Private Sub StartupScreen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Either registry value being true enables healthcare mode.
        g_HealthCareMode = CBool(GetRegistrySettingValue("HealthcareMode", False, "HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk") Or GetRegistrySettingValue("Healthcare", False, "HKEY_CURRENT_USER\Software\Sytaria\EIOBoardKiosk"))

        If g_HealthCareMode Then
            Me.PictureBox1.Image = My.Resources.sytaria_health
            Me.Label1.Text = "Sytaria Health Kiosk"
        End If

        Try
            Me.lblVersionNumber.Text = Globals.Version


            Me.tmrLoadForm.Enabled = True

        Catch ex As Exception
            Log.WriteLine(ex)
        End Try
    End Sub

    Private Sub tmrLoadForm_Tick(sender As Object, e As EventArgs) Handles tmrLoadForm.Tick
        Try
            ' Disabled first so this one-time work runs only once.
            Me.tmrLoadForm.Enabled = False


            Try
                InitApplication()

                ' Silent check first; on failure the form hides and the check repeats with both
                ' flags set.
                If CheckRegisteredVersion(False, False) = False Then
                    Me.Hide()
                    If CheckRegisteredVersion(True, True) = False Then
                        Application.Exit()
                        Exit Sub
                    End If
                End If
            Catch ex As Exception
                Log.WriteLine(ex)
                Application.Exit()
                Exit Sub
            End Try


            o.LoadForm.MainBackground(Nothing)
            o.LoadForm.MainScreen(False, Nothing)

            Me.Close()

            Try
                CheckLicenseKey()
            Catch ex As Exception
                Log.WriteLine(ex)
                ' Matched by type name; other license errors are only logged.
                If ex.GetType().Name = "ExpiredException" Then
                    AdvMessageBox.Show(ex.Message, "License Expired")
                    Application.Exit()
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
