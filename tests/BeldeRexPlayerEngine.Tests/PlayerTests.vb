Imports BeldeRex.Player.Engine.Events

Public Class PlayerTests

    <Fact>
    Public Sub OpeningAFileRaisesAnderNummerAndShowsItsTags()
        Using h As New Hulp
            Dim bestand = h.Mp3("een.mp3", "Song", "Band", "Plaat")
            Dim pl As New clPlayer(h.Taal())
            Dim nummers As New List(Of String)
            AddHandler pl.AnderNummer, Sub(s, e) nummers.Add(e.Bestand)
            ' Opening starts playback at once, because AutomatischAfspelen is left at its default.
            pl.OpenBestand(bestand)

            Assert.Equal({bestand}, nummers)
            Assert.Equal(bestand, pl.Huidig)
            Assert.Equal(SpeelStatus.afspelend, pl.SpeelStatus)
            Dim inf = pl.Informatie
            Assert.Equal("Song", inf.Titel)
            Assert.Equal("Band", inf.Artiest)
            Assert.Equal("Plaat", inf.Album)
            ' The 128 comes from the MPEG1 frame header Hulp writes.
            Assert.Equal(128, inf.Bitrate)
            Assert.Equal("Song - Band (128 Kbps)" & vbNewLine & "Plaat", pl.Info())
            ' With these arguments the bitrate is dropped and the position is added after the
            ' album.
            Assert.Equal("Song - Band" & vbNewLine & "Plaat (00:00)", pl.Info(True, False, False))
        End Using
    End Sub

    <Fact>
    Public Sub InformatieFillsMissingTagsAndInfoWithoutMediaSaysLoading()
        Using h As New Hulp
            Dim pl As New clPlayer(h.Taal())
            ' Without media, Info gives the loading text of the Test language (ophbds).
            Assert.Equal("loading", pl.Info())
            Assert.Equal("00:00", pl.HuidigePositieString)
            pl.OpenBestand(h.Mp3("leeg.mp3"))
            Assert.Equal("leeg", pl.Informatie.Titel)
            ' Without a tag, the title falls back to the file name without extension and the
            ' artist to the language's unknown text (obkd).
            Assert.Equal("unknown", pl.Informatie.Artiest)
        End Using
    End Sub

    <Fact>
    Public Sub FunctieChangesSpeelStatus()
        Using h As New Hulp
            Dim pl As New clPlayer(h.Taal())
            pl.AutomatischAfspelen = False
            Dim statussen As New List(Of SpeelStatus)
            AddHandler pl.AndereSpeelStatus, Sub(s, e) statussen.Add(e.Status)
            pl.OpenBestand(h.Mp3("een.mp3", frames:=400))
            ' With AutomatischAfspelen off, opening a file raises no status event, so the list
            ' holds only the three commands' statuses in order.
            Assert.Empty(statussen)
            pl.Functie(clPlayer.Commandos.Afspelen)
            Assert.Equal(SpeelStatus.afspelend, pl.SpeelStatus)
            pl.Functie(clPlayer.Commandos.Pauze)
            Assert.Equal(SpeelStatus.gepauzeerd, pl.SpeelStatus)
            pl.Functie(clPlayer.Commandos.Stoppen)
            Assert.Equal(SpeelStatus.gestopt, pl.SpeelStatus)
            Assert.Equal(New SpeelStatus() {SpeelStatus.afspelend, SpeelStatus.gepauzeerd, SpeelStatus.gestopt}, statussen.ToArray())
            ' A local file can be paused; compare OpenURL below.
            Assert.True(pl.KanPauze)
        End Using
    End Sub

    <Fact>
    Public Sub AfspelenWithoutMediaStartsThePlaylist()
        Using h As New Hulp
            Dim pl As New clPlayer(h.Taal())
            Dim a = h.Mp3("a.mp3")
            pl.PlayList.RijToevoegen({a})
            ' With no media loaded, Afspelen starts the playlist at its first row and puts it in
            ' use.
            pl.Functie(clPlayer.Commandos.Afspelen)
            Assert.Equal(a, pl.Huidig)
            Assert.True(pl.PlayList.Gebruik)
        End Using
    End Sub

    <Fact>
    Public Sub APlaylistInUsePlaysItsNextItemWhenATrackEnds()
        Using h As New Hulp
            ' 5 frames last about 0.13 s (5 * 417 * 8 / 128000), so a ends well within WachtTot's
            ' 5 s; 400 frames last about 10.4 s, so b and c keep playing for the whole test.
            Dim a = h.Mp3("a.mp3", frames:=5)
            Dim b = h.Mp3("b.mp3", frames:=400)
            Dim c = h.Mp3("c.mp3", frames:=400)
            Dim pl As New clPlayer(h.Taal())
            pl.PlayList.RijToevoegen({a, b, c})
            pl.PlayList.SelectieIndex = 0
            Assert.Equal(a, pl.Huidig)
            Assert.True(pl.KanVolgende)
            Assert.False(pl.KanVorige)

            ' When a ends, the playlist in use moves on to b by itself and keeps playing.
            Assert.True(Hulp.WachtTot(Function() pl.Huidig = b))
            Assert.Equal(SpeelStatus.afspelend, pl.SpeelStatus)
            Assert.True(pl.KanVorige)

            pl.Functie(clPlayer.Commandos.Volgende)
            Assert.Equal(c, pl.Huidig)
            Assert.False(pl.KanVolgende)
            pl.Functie(clPlayer.Commandos.Vorige)
            Assert.Equal(b, pl.Huidig)
        End Using
    End Sub

    <Fact>
    Public Sub ShufflePlaysEveryItemOnceThenStopsWhenTurnedOff()
        Using h As New Hulp
            Dim pl As New clPlayer(h.Taal())
            Dim lijst = {h.Mp3("a.mp3"), h.Mp3("b.mp3"), h.Mp3("c.mp3")}
            pl.PlayList.RijToevoegen(lijst)
            Dim gespeeld As New HashSet(Of String)
            pl.Functie(clPlayer.Commandos.Shuffle)
            Assert.True(pl.PlayList.Shuffle)
            gespeeld.Add(pl.Huidig)
            While pl.KanVolgende
                pl.Functie(clPlayer.Commandos.Volgende)
                gespeeld.Add(pl.Huidig)
            End While
            ' Each of the three files is played once before KanVolgende turns false.
            Assert.Equal(New HashSet(Of String)(lijst), gespeeld)
            Assert.False(pl.KanVorige)
            pl.Functie(clPlayer.Commandos.Shuffle)
            Assert.False(pl.PlayList.Shuffle)
            ' Turning shuffle off again leaves the player stopped.
            Assert.Equal(SpeelStatus.gestopt, pl.SpeelStatus)
        End Using
    End Sub

    <Fact>
    Public Sub VolumeClampsAndRaisesAnderVolume()
        Using h As New Hulp
            Dim pl As New clPlayer(h.Taal())
            Dim volumes As New List(Of Integer)
            AddHandler pl.AnderVolume, Sub(s, e) volumes.Add(e.Volume)
            pl.Volume = -5
            Assert.Equal(0, pl.Volume)
            pl.Volume = 150
            Assert.Equal(100, pl.Volume)
            pl.Volume = 40
            ' Out-of-range values are clamped to 0 and 100, and AnderVolume reports every set with
            ' the clamped value.
            Assert.Equal({0, 100, 40}, volumes)
        End Using
    End Sub

    <Fact>
    Public Sub BalansString()
        Using h As New Hulp
            Dim pl As New clPlayer(h.Taal())
            ' The texts come from the Test language: gecent when centred, otherwise the percentage
            ' with the left or right text.
            Assert.Equal("Centered", pl.BalansString)
            pl.Balans = -30
            Assert.Equal("30% left", pl.BalansString)
            pl.Balans = 25
            Assert.Equal("25%  right", pl.BalansString)
        End Using
    End Sub

    <Fact>
    Public Sub TijdOverCountsDownFromTheLength()
        Using h As New Hulp
            Dim pl As New clPlayer(h.Taal())
            pl.AutomatischAfspelen = False
            Assert.Equal("00:00", pl.TijdOver())
            ' 1690 frames of 417 bytes at 128 kbps last about 44 seconds.
            pl.OpenBestand(h.Mp3("lang.mp3", frames:=1690))
            ' 1690 * 417 bytes * 8 = 5,637,840 bits; at 128000 bit/s that is 44.04 s, shown as
            ' 00:44; after seeking to 10 s, 34 s remain.
            Assert.Equal("00:44", pl.TijdOver())
            pl.HuidigePositie = 10
            Assert.Equal("00:34", pl.TijdOver())
            Assert.Equal("00:10", pl.HuidigePositieString)
            Assert.Equal("00:44", pl.LengteNummerString)
        End Using
    End Sub

    <Fact>
    Public Sub OpenBestandRefusesOtherExtensionsAndRelativePaths()
        Using h As New Hulp
            Dim pl As New clPlayer(h.Taal())
            Dim tekst = Path.Combine(h.Map, "a.txt")
            File.WriteAllText(tekst, "x")
            ' A file that exists but has another extension throws.
            Assert.Throws(Of Exception)(Sub() pl.OpenBestand(tekst))
            ' A relative path does not throw; it loads nothing, so Huidig stays empty.
            pl.OpenBestand("relatief.mp3")
            Assert.Equal("", pl.Huidig)
            Assert.False(pl.IsPlayerGeladen)
        End Using
    End Sub

    <Fact>
    Public Sub OpenURLGivesItsProtocolAndNoPause()
        Using h As New Hulp
            Dim pl As New clPlayer(h.Taal())
            pl.PlayList.Gebruik = True
            ' A URL takes over from the playlist, which goes out of use, and a stream cannot be
            ' paused.
            pl.OpenURL("http://127.0.0.1/stream")
            Assert.Equal("http://127.0.0.1/stream", pl.Huidig)
            Assert.False(pl.PlayList.Gebruik)
            Assert.False(pl.KanPauze)
        End Using
    End Sub
End Class
