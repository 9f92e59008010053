Imports BeldeRex.Settings

''' <summary>The program started as a user starts it, with its command-line options.</summary>
Public Class ProgrammaTests
    ''' <summary>
    ''' Caption the main window is found by; the video window's caption is this text followed by " -
    ''' Video".
    ''' </summary>
    Private Const Titel As String = "BeldeRex Player"

    <Fact>
    Public Sub InstallStoresTheLanguage()
        Using o As New Omgeving
            ' Programma.Start runs the player as its own process with these arguments; every test
            ' waits at most 60000 ms for it to exit, so a hung player fails the test instead of
            ' blocking it.
            Dim p = Programma.Start(o, "-install", "Test")
            Assert.True(p.WaitForExit(60000))
            ' The settings file has one line per setting with four semicolon-separated fields;
            ' after -install the language line is expected to end with the current user's name.
            Assert.Contains("tl;Test;System.String;" & Environment.UserName, File.ReadAllLines(o.Instellingen))
        End Using
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheSettingsAndTheLinks()
        Using o As New Omgeving
            ' Builds the state of an earlier CD link: the player's command as default, the command
            ' from before it under mse_back, and a .MSEPL association.
            Dim reg As New RegistryEditor(RegistryType.ClassesRoot)
            Const cd As String = "AudioCD\shell\play\command"
            reg.SaveSetting(cd, "", "speler -cd")
            reg.SaveSetting(cd, "mse_back", "oude speler")
            reg.SaveSetting(".MSEPL", "", "BeldeRex.Playlist")
            RegistryEditor.GetKey(RegistryType.ClassesRoot, cd, True).Close()
            RegistryEditor.GetKey(RegistryType.ClassesRoot, ".MSEPL", True).Close()
            Try
                Dim p = Programma.Start(o, "-delete")
                Assert.True(p.WaitForExit(60000))
                Assert.False(Directory.Exists(Path.Combine(o.Map, "BeldeRex", "Player")))
                ' After -delete the saved command is expected back as the default, with mse_back
                ' and the .MSEPL default gone.
                Assert.Equal({"oude speler", Nothing, Nothing}, Register.Lees({cd, ""}, {cd, "mse_back"}, {".MSEPL", ""}))
            Finally
                ' Removes both whole keys whether or not the assertions passed, so a failed run
                ' leaves no registry keys behind.
                reg.RemoveSetting("", "AudioCD", "", False)
                reg.RemoveSetting("", ".MSEPL", "", False)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub TaalIsUsedAndStoredWhenTheWindowCloses()
        Using o As New Omgeving
            ' Seeds another language whose last field is app, so the assertion shows that -taal
            ' replaced the value and kept that field.
            File.WriteAllText(o.Instellingen, "tl;Nederlands;System.String;app" & vbLf)
            Dim p = Programma.Start(o, "-taal", "Test")
            Programma.Sluit(Programma.WachtOpVenster(Titel))
            Assert.True(p.WaitForExit(60000))
            Assert.Contains("tl;Test;System.String;app", File.ReadAllLines(o.Instellingen))
        End Using
    End Sub

    <Fact>
    Public Sub MseplPlaysThePlaylistAndASecondStartHandsItToTheFirst()
        Using o As New Omgeving
            Dim film = Path.Combine(o.Map, "film.avi")
            File.WriteAllText(film, "RIFF")
            Dim lijst = o.Lijst("film.msepl", film)

            Dim eerste = Programma.Start(o, "-msepl", lijst)
            Dim video = Programma.WachtOpVenster(Titel & " - Video")
            Assert.NotEqual(IntPtr.Zero, video)
            Programma.Sluit(video)
            ' Waits until the first video window is gone, so the window found after the second
            ' start can only be one shown again for that start.
            Assert.True(Omgeving.WachtTot(Function() Programma.Venster(Titel & " - Video") = IntPtr.Zero))

            Dim tweede = Programma.Start(o, "-msepl", lijst)
            Assert.True(tweede.WaitForExit(60000))
            Assert.NotEqual(IntPtr.Zero, Programma.WachtOpVenster(Titel & " - Video"))
            Programma.Sluit(Programma.Venster(Titel))
            Assert.True(eerste.WaitForExit(60000))
        End Using
    End Sub
End Class

''' <summary>
''' Reads the classes root in a fresh application domain: Mono keeps the registry keys that a
''' domain has read in memory, so another process's changes show only in a new one.
''' </summary>
Public Class Register
    Inherits MarshalByRefObject

    ''' <summary>
    ''' The reader is created inside the new domain and reached through a proxy, which works because
    ''' Register inherits MarshalByRefObject; Finally unloads the domain even when the read throws.
    ''' </summary>
    Public Shared Function Lees(ParamArray sleutels As String()()) As Object()
        Dim domein = AppDomain.CreateDomain("register", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Try
            Dim lezer = DirectCast(domein.CreateInstanceAndUnwrap(GetType(Register).Assembly.FullName, GetType(Register).FullName), Register)
            Return lezer.LeesHier(sleutels)
        Finally
            AppDomain.Unload(domein)
        End Try
    End Function

    Public Function LeesHier(sleutels As String()()) As Object()
        Dim reg As New RegistryEditor(RegistryType.ClassesRoot)
        ' Each pair is a key path and a value name; a value that is not there comes back as
        ' Nothing.
        Return Array.ConvertAll(sleutels, Function(s) reg.GetSetting(s(0), s(1), Nothing))
    End Function
End Class
