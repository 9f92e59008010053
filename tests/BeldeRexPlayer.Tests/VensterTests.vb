Imports System.Reflection
Imports BeldeRex.Lan

''' <summary>The main window and the windows it joins, in this process.</summary>
Public Class VensterTests

    <Fact>
    Public Sub ALanCommandOverLoopbackReachesThePlayer()
        Using o As New Omgeving
            ' Both settings are put before the window is made; the test then expects the LAN link
            ' to be active.
            Omgeving.App.instel.PutItem("sHost", "127.0.0.1")
            Omgeving.App.instel.PutItem("sAStart", True)
            Dim venster = o.Speler()
            Dim speler = Omgeving.Player(venster)
            Dim a = o.Mp3("a.mp3", "A"), b = o.Mp3("b.mp3", "B")
            Try
                Assert.True(Omgeving.App.lan.IsActief)
                venster.OpenMSEPL(o.Lijst("l.msepl", a, b))
                Assert.Equal(a, speler.Huidig)
                ' The client connects to port 8974 on loopback and sends commands in the /msepl:
                ' form.
                Dim klant As New TCPKlant("127.0.0.1", 8974)
                klant.Verzend("/msepl:volgende")
                ' The command arrives over TCP while this thread runs, so the result is polled
                ' with WachtTot instead of asserted right after Verzend.
                Assert.True(Omgeving.WachtTot(Function() speler.Huidig = b))
                klant.Verzend("/msepl:pauze")
                Assert.True(Omgeving.WachtTot(Function() speler.SpeelStatus = SpeelStatus.gepauzeerd))
            Finally
                ' Stops the server even when an assertion fails.
                Omgeving.App.lan.StopServer()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub FrmInstelOkStoresAndAppliesItsSettings()
        Using o As New Omgeving
            Dim venster = o.Speler()
            Assert.True(venster.niHoofd.Visible)
            ' The handler is set before Instel is called. Once the dialog opens, it clears
            ' chkSysIW, checks chkAuStart and presses OK, and the assertions below read back what
            ' OK stored.
            Omgeving.BijVenster(Of FrmInstel)(Sub(f)
                                                   f.chkSysIW.Checked = False
                                                   f.chkAuStart.Checked = True
                                                   f.knpOK.PerformClick()
                                               End Sub)
            Try
                venster.Instel(venster)
            Finally
                ' OK may have written a CD link under AudioCD, so the whole key is removed even
                ' when Instel throws.
                Dim reg As New BeldeRex.Settings.RegistryEditor(BeldeRex.Settings.RegistryType.ClassesRoot)
                reg.RemoveSetting("", "AudioCD", "", False)
            End Try
            With Omgeving.App.instel
                ' sbic follows chkSysIW and sAStart follows chkAuStart; sbb and msnb are expected
                ' at true and false after OK, and the tray icon must be hidden.
                Assert.False(.Item("sbic").GetBoolean)
                Assert.True(.Item("sbb").GetBoolean)
                Assert.False(.Item("msnb").GetBoolean)
                Assert.True(.Item("sAStart").GetBoolean)
            End With
            Assert.False(venster.niHoofd.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ATrayButtonRunsItsCommand()
        Using o As New Omgeving
            Dim venster = o.Speler()
            Dim speler = Omgeving.Player(venster)
            ' Opens the file without starting it, so playing afterwards can only come from the
            ' tray click.
            speler.AutomatischAfspelen = False
            speler.OpenBestand(o.Mp3("a.mp3", "A"))
            ' _tc and niAfspelen_MouseClick are private, so reflection fetches the tray control
            ' and calls its handler directly with a left single click at 0,0 and no sender.
            Dim tc = DirectCast(GetType(FRMPlayer).GetField("_tc", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(venster), Tray.TrayControl)
            Dim klik = GetType(Tray.TrayControl).GetMethod("niAfspelen_MouseClick", BindingFlags.NonPublic Or BindingFlags.Instance)
            klik.Invoke(tc, {Nothing, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
            Assert.Equal(SpeelStatus.afspelend, speler.SpeelStatus)
            Assert.True(tc.IsActief)
        End Using
    End Sub

    <Fact>
    Public Sub TheMiniPlayerTakesTheWindowsPlaceAndItsButtonsWork()
        Using o As New Omgeving
            Dim venster = o.Speler()
            Dim speler = Omgeving.Player(venster)
            venster.OpenMSEPL(o.Lijst("l.msepl", o.Mp3("a.mp3", "A"), o.Mp3("b.mp3", "B")))
            venster.mnMini.PerformClick()
            Dim mini As FrmMiniPlayer = Nothing
            ' The mini player appears after the menu click, so the open forms are polled until one
            ' of type FrmMiniPlayer shows up; the lambda also keeps it in mini.
            Assert.True(Omgeving.WachtTot(Function()
                                              mini = Application.OpenForms.OfType(Of FrmMiniPlayer).FirstOrDefault()
                                              Return mini IsNot Nothing
                                          End Function))
            ' The mini player takes the main window's place, so the main window must be hidden.
            Assert.False(venster.Visible)

            ' The same button toggles: the first click pauses and the second resumes.
            mini.TSBAfspPauze.PerformClick()
            Assert.Equal(SpeelStatus.gepauzeerd, speler.SpeelStatus)
            mini.TSBAfspPauze.PerformClick()
            Assert.Equal(SpeelStatus.afspelend, speler.SpeelStatus)
            mini.TSBVolgende.PerformClick()
            Assert.EndsWith("b.mp3", speler.Huidig)
            mini.TSBStop.PerformClick()
            Assert.Equal(SpeelStatus.gestopt, speler.SpeelStatus)
            mini.TSBPlaylist.PerformClick()
            ' The playlist button of the mini player turns the external playlist on in the main
            ' window; PlaylistExtern turns it off again.
            Assert.True(venster.mnPlExtern.Checked)
            venster.PlaylistExtern()
            Assert.False(venster.mnPlExtern.Checked)
            ' Back inside the window, the playlist panel must sit directly after the player panel
            ' in the control order.
            Assert.Equal(venster.Controls.GetChildIndex(venster.pnlSpeler) + 1, venster.Controls.GetChildIndex(venster.pnlPlaylist))

            mini.TSBSluit.PerformClick()
            Assert.True(Omgeving.WachtTot(Function() venster.Visible))
            ' Closing the mini player brings the main window back and stores the mini player's
            ' Left in the kleinL setting.
            Assert.Equal(mini.Left, Omgeving.App.instel.Item("kleinL").GetInteger)
        End Using
    End Sub

    <Fact>
    Public Sub TheStyleListsAndLoadsItsImages()
        Using o As New Omgeving
            Dim afbeeldingen As New ImageList
            ' Building the style with "nl" fills the image list with five images.
            Dim stijl As New Tray.style(afbeeldingen, "nl")
            Assert.Equal(5, afbeeldingen.Images.Count)
            Dim stijlen = stijl.AlleStylen
            Assert.Equal(1, stijlen.Count)
            Dim zwart = DirectCast(stijlen(1), ListViewItem)
            Assert.Equal("Zwart", zwart.Text)
            Assert.Equal("zwart", zwart.Tag)
            Assert.Equal("© BeldeRex", zwart.SubItems(2).Text)
            Dim nieuw As String = Nothing
            AddHandler stijl.NieuweStijl, Sub(s, e) nieuw = e.Stijl.ToString
            ' Loading by index 0 raises NieuweStijl with the key zwart; loading a name that does
            ' not exist throws StijlBestaadNietExceptie.
            stijl.LaadImages(0)
            Assert.Equal("zwart", nieuw)
            Assert.Throws(Of Tray.StijlBestaadNietExceptie)(Sub() stijl.LaadImages("geen"))
        End Using
    End Sub

    <Fact>
    Public Sub FrmUOpenKeepsItsUrlHistory()
        Using o As New Omgeving
            Dim tl As New MLI.Languages(Omgeving.AppMap)
            tl.FromLanguageName("Nederlands")
            Const url As String = "http://127.0.0.1/radio"
            Omgeving.BijVenster(Of FrmUOpen)(Sub(f)
                                                  f.cmbBladeren.Text = url
                                                  f.knpOK.PerformClick()
                                              End Sub)
            ' OK returns the typed URL and writes it as the only line of the history file
            ' ges.renvobex in the settings folder.
            Assert.Equal(url, FrmUOpen.OpenURL(Nothing, tl))
            Assert.Equal({url}, File.ReadAllLines(Path.Combine(o.Map, "BeldeRex", "Player", "ges.renvobex")))

            Dim geschiedenis As New List(Of String)
            ' The second time the dialog opens, its combo box already lists the saved URL; Cancel
            ' makes OpenURL return an empty string.
            Omgeving.BijVenster(Of FrmUOpen)(Sub(f)
                                                  geschiedenis.AddRange(f.cmbBladeren.Items.Cast(Of String))
                                                  f.knpAnnuleren.PerformClick()
                                              End Sub)
            Assert.Equal("", FrmUOpen.OpenURL(Nothing, tl))
            Assert.Equal({url}, geschiedenis)

            ' A video file, which the browse filter offers, can be opened.
            Using f As New FrmUOpen
                ' A local path with a video extension is enough to enable OK.
                f.cmbBladeren.Text = "C:\film.avi"
                Assert.True(f.knpOK.Enabled)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub FrmInstelKeepsAnotherProgramsCDCommandAndNeedsNoLan()
        Using o As New Omgeving
            Dim tl As New MLI.Languages(Omgeving.AppMap)
            tl.FromLanguageName("Nederlands")
            Dim reg As New BeldeRex.Settings.RegistryEditor(BeldeRex.Settings.RegistryType.ClassesRoot)
            Const pad As String = "AudioCD\shell\play\command"
            reg.SaveSetting(pad, "", "ander.exe %1")
            Try
                ' FrmInstel is built with the language and Nothing for both other arguments, so
                ' KoppelCD and the server button run without a LAN link.
                Using f As New FrmInstel(tl, Nothing, Nothing)
                    ' Never linked: unlinking leaves the other program's command.
                    f.chkKoppelAanCD.Checked = False
                    f.KoppelCD()
                    Assert.Equal("ander.exe %1", reg.GetSetting(pad, "", Nothing))
                    ' Linked twice, then unlinked: the first backup comes back.
                    f.chkKoppelAanCD.Checked = True
                    f.KoppelCD()
                    f.KoppelCD()
                    ' Once linked, the default command is no longer the other program's.
                    Assert.NotEqual("ander.exe %1", reg.GetSetting(pad, "", Nothing))
                    f.chkKoppelAanCD.Checked = False
                    f.KoppelCD()
                    Assert.Equal("ander.exe %1", reg.GetSetting(pad, "", Nothing))
                    ' Without a LAN link the server button does nothing.
                    f.FBSServer.PerformClick()
                End Using
            Finally
                reg.RemoveSetting("", "AudioCD", "", False)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub TheLanguageMenuSwitchesTexts()
        Using o As New Omgeving
            Dim venster = o.Speler()
            Assert.Equal("Bestand", venster.mnBestand.Text.Replace("&", ""))
            venster.mnTaal.ShowDropDown()
            ' The language items are looked up after ShowDropDown; First throws if none has the
            ' text Test.
            Dim test = venster.mnTaal.DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text = "Test")
            test.PerformClick()
            ' The Test language gives "File" with no ampersand, and the tl setting now holds Test.
            Assert.Equal("File", venster.mnBestand.Text)
            Assert.Equal("Test", Omgeving.App.instel.Item("tl").GetString)
        End Using
    End Sub
End Class
