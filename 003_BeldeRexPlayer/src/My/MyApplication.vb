' Handles application-level startup, shutdown and single-instance behaviour for the player.
' Startup makes sure a per-user settings folder exists under the application data directory and
' opens the settings file in it. It then reads the command line: the install and delete commands
' do their work and cancel startup, so no form opens. Later launches go to StartupNextInstance,
' which passes CD or playlist arguments to the main form that is already open. The shared settings
' object instel is also used by clsLan to read and store the server host, and it is saved again on
' shutdown.
Imports BeldeRex.Settings
Namespace My
    Partial Class MyApplication
        Public reg As New RegistryTools
        Public WithEvents lan As New BeldeRex.Player.clsLan
        Public instel As SettingTools
        Dim mtx As New System.Threading.Mutex(False, "TalsaTo")
        Friend Const mseweb As String = "http://vendor.example/"

        Function AppPad() As String
            Return Me.Info.DirectoryPath
        End Function
        Private Sub MyApplication_Shutdown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shutdown
            Try
                instel.Save()
                If lan.IsActief Then
                    lan.StopServer()
                End If
                End
            Catch ex As Exception

            End Try
        End Sub
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            Dim folderp As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\BeldeRex\Player"
            If (Not System.IO.Directory.Exists(folderp)) Then
                System.IO.Directory.CreateDirectory(folderp)
            End If

            ' The settings object is saved as soon as it is created, so the settings file is
            ' written to disk before any command-line command is handled.
            instel = New SettingTools(folderp & "\instel.renvobex")
            instel.Save()
            ' commandos returns True only for install and delete. Cancelling Startup ends the
            ' application before the main form is shown.
            If commandos() = True Then e.Cancel = True
        End Sub
        Private Function commandos() As Boolean
            Dim cmdos As String = ""
            Dim options As String = ""
            Try
                ' Index 0 is the executable path, so index 1 is the command. With no arguments
                ' this index throws, the outer Catch skips all handling and the function falls
                ' through to its final return.
                cmdos = System.Environment.GetCommandLineArgs()(1).ToString
                Try
                    options = System.Environment.GetCommandLineArgs()(2).ToString
                Catch
                End Try
                Select Case cmdos
                    Case "-install"
                        ' Install with no language option stores "Nederlands" under "tl". Running
                        ' "-install English" stores "English" instead.
                        If options = "" Then
                            instel.PutItem("tl", "Nederlands")
                        Else
                            instel.PutItem("tl", options)
                        End If
                        instel.Save()
                        Return True
                    Case "-delete"
                        Try
                            Dim pad As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\BeldeRex\Player"
                            Try
                                System.IO.Directory.Delete(pad, True)
                            Catch ex As Exception

                            End Try
                            ' The registry is cleaned up even when the folder could not be deleted.
                            WisRegisterInstellingen()

                        Catch ex As Exception

                        End Try
                        Return True
                    Case "-taal"
                        ' Taal only changes the language in memory and lets startup continue; the
                        ' value is written when settings are saved at shutdown.
                        If options <> "" Then instel("tl").setting = options
                    Case "-cd"
                        ' The CD and playlist commands hand the option to the main form's open
                        ' methods and do not cancel startup.
                        FRMPlayer.OpenCD(options)
                    Case "-msepl"
                        FRMPlayer.OpenMSEPL(options)
                    Case Else
                        'do nothing
                End Select
            Catch
            End Try
            ' Nothing converts to False for a Boolean, so every command except install and delete
            ' lets the main form open.
            Return Nothing
        End Function

        Private Sub WisRegisterInstellingen()
            Dim k As New RegistryEditor(RegistryType.ClassesRoot)
            Try

                Dim cdCommando As String = "AudioCD\shell\play\command"
                ' Writes the value kept under "mse_back" back as the default value of the CD
                ' play command, then removes that backup value. Without a backup the player was
                ' never linked and the command stays.
                Dim backup As Object = k.GetSetting(cdCommando, "mse_back", Nothing)
                If backup IsNot Nothing Then
                    k.SaveSetting(cdCommando, "", CType(backup, String))
                    k.RemoveSetting(cdCommando, "", "mse_back", False)
                End If
            Catch ex As Exception

            End Try
            Try
                ' A RegistryTools built on the same ClassesRoot editor removes the .MSEPL
                ' association. This runs in its own Try, so a failure restoring the CD command
                ' does not stop it.
                Dim reg1 As New RegistryTools(k)
                reg1.RemoveExtention(".MSEPL")

            Catch ex As Exception

            End Try
        End Sub
        Private Sub MyApplication_StartupNextInstance(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
            ' Here the command line leaves out the executable path, so Item(0) is the command. In
            ' commandos, GetCommandLineArgs needs index 1 for the same argument.
            If e.CommandLine.Count > 0 Then
                Dim cmdos As String = ""
                Dim options As String = ""
                Dim inst As FRMPlayer = CType(My.Application.MainForm, FRMPlayer)
                Try
                    cmdos = e.CommandLine.Item(0)
                    Try
                        options = e.CommandLine.Item(1)
                    Catch
                    End Try
                    Select Case cmdos
                        Case "-cd"
                            inst.OpenTweede("cd", options)
                        Case "-msepl"
                            inst.OpenTweede("plst", options)
                        Case Else
                            'do nothing
                    End Select

                Catch ex As Exception
                End Try

            End If
            ' The running window is brought forward even when the new launch had no arguments or
            ' an unknown command.
            e.BringToForeground = True
        End Sub

        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            MessageBox.Show(e.Exception.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Any unhandled exception is shown in a message box with the application title, and
            ' then the application closes.
            e.ExitApplication = True
        End Sub
    End Class
End Namespace
