''' <summary>
''' Tests the engine's CD player, its video window, the player's timer and the FrmVC form, each in a
''' fresh Hulp folder with a clPlayer built on the Test language. The CD test maps drive letters to
''' folders through the WMP_CDROM environment variable, which is set only around the clPlayer
''' constructor. It then drives CD and playlist through one player to show that using one turns the
''' other off. The other tests hook the events an object raises and check what is reported when a
''' window opens, hides, closes or is disposed.
''' </summary>
Public Class CDenVensterTests

    <Fact>
    Public Sub CdSpelerPlaysAStandInDrive()
        Using h As New Hulp
            h.Mp3("disc/01.mp3", "Een", frames:=400)
            h.Mp3("disc/02.mp3", "Twee", frames:=400)
            ' D points at a folder with two 400-frame MP3 files; E points at a folder that is
            ' never created, which makes it a drive without CD audio.
            Environment.SetEnvironmentVariable("WMP_CDROM", "D=" & Path.Combine(h.Map, "disc") & ";E=" & Path.Combine(h.Map, "leeg"))
            Dim pl As clPlayer
            Try
                pl = New clPlayer(h.Taal())
            Finally
                ' The variable is cleared right after construction, and the later assertions still
                ' see both drives, so the drives are taken while the player is being built.
                Environment.SetEnvironmentVariable("WMP_CDROM", Nothing)
            End Try
            Dim cd = pl.CDSpeler

            Dim stations = cd.KrijgStations()
            Assert.Equal(2, stations.Count)
            Assert.Equal("D:", stations(0).Naam)
            Assert.True(stations(0).isCdAudio)
            Assert.False(stations(1).isCdAudio)
            ' A drive name with a trailing backslash gives the same index as "D:", and an unknown
            ' drive gives -1.
            Assert.Equal(0, cd.KrijgIndex("D:\"))
            Assert.Equal(-1, cd.KrijgIndex("F:"))
            Assert.Equal({"Track 01", "Track 02"}, cd.KrijgPlaylist(0).Cast(Of String)())

            pl.PlayList.Gebruik = True
            cd.SelecteerStation(0)
            ' Turning the CD on turns the playlist off, so only one source is in use.
            cd.Gebruik = True
            Assert.False(pl.PlayList.Gebruik)
            Assert.Equal(0, cd.HuidigItemIndex)
            Assert.Equal("Een", pl.Informatie.Titel)
            Assert.True(cd.KanVolgende)
            Assert.False(cd.KanVorige)

            Dim anderItem As Integer = 0
            AddHandler cd.AnderItem, Sub() anderItem += 1
            ' A Volgende command sent to the player moves the CD to track 2 and raises AnderItem
            ' once; on the last track KanVolgende becomes false and KanVorige true.
            pl.Functie(clPlayer.Commandos.Volgende)
            Assert.Equal(1, anderItem)
            Assert.Equal(1, cd.HuidigItemIndex)
            Assert.Equal("Twee", pl.Informatie.Titel)
            Assert.False(cd.KanVolgende)
            Assert.True(cd.KanVorige)

            ' Stopping the CD stops the disc; a playlist item that takes over keeps playing.
            cd.Gebruik = False
            Assert.Equal(SpeelStatus.gestopt, pl.SpeelStatus)
            cd.Gebruik = True
            pl.PlayList.RijToevoegen({h.Mp3("los.mp3", "Los", frames:=400)})
            pl.PlayList.SelectieIndex = 0
            ' Selecting a playlist row switches the CD off, while the new item starts playing.
            Assert.False(cd.Gebruik)
            Assert.Equal(SpeelStatus.afspelend, pl.SpeelStatus)
            cd.Gebruik = True

            Dim veranderd As Boolean = False
            AddHandler cd.CDSpelerVeranderd, Sub() veranderd = True
            ' Ejecting drive 0 turns the CD off, resets the item index to -1, raises
            ' CDSpelerVeranderd and leaves that drive without tracks.
            cd.CDUitwerpen(0)
            Assert.False(cd.Gebruik)
            Assert.Equal(-1, cd.HuidigItemIndex)
            Assert.True(veranderd)
            Assert.Empty(cd.KrijgPlaylist(0))
        End Using
    End Sub

    <Fact>
    Public Sub VideoViewerShowsThePlayerInItsWindowAndClosesIt()
        Using h As New Hulp
            Dim pl As New clPlayer(h.Taal())
            Dim instelling As New BeldeRex.Settings.Setting("vba", True, "app")
            Dim vv As New VideoViewer(pl, h.Taal(), Nothing, instelling)
            Dim venster As Form = Nothing
            AddHandler vv.VensterGeopend, Sub(s, e) venster = CType(s, Form)
            ' Showing the video window is left to the VideoGestart handler; opening the four-byte
            ' "RIFF" .avi file is enough to raise it.
            AddHandler pl.VideoGestart, Sub(s, e) vv.VideoWeergeven()
            Dim video = Path.Combine(h.Map, "film.avi")
            File.WriteAllText(video, "RIFF")
            pl.OpenBestand(video)

            Assert.True(vv.isWeergegeven)
            Assert.Equal(1, venster.Controls.Count)
            Assert.True(venster.TopMost)
            Assert.EndsWith(" - Video", venster.Text)
            ' Changing the setting after the window is open switches TopMost off at once.
            instelling.setting = False
            Assert.False(venster.TopMost)

            Dim gesloten As Boolean = False
            AddHandler vv.VensterGesloten, Sub(s, e) gesloten = True
            vv.VideoVerbergen()
            Assert.True(gesloten)
            Assert.False(vv.isWeergegeven)
            ' Hiding the video raises VensterGesloten and takes the player control out of the
            ' window, which leaves it empty.
            Assert.Equal(0, venster.Controls.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ThePlayersTimerStopsWhenItsFormIsDisposed()
        Using h As New Hulp
            Dim pl As New clPlayer(h.Taal())
            Dim venster As New Form
            venster.Controls.Add(pl)
            venster.Show()
            venster.Dispose()
            ' _tm is private, so reflection reads it; disposing the form that holds the player
            ' must also stop the player's timer.
            Dim tm = DirectCast(GetType(clPlayer).GetField("_tm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(pl), Timer)
            Assert.False(tm.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub FrmVCReportsItsValuesWhenItCloses()
        Using h As New Hulp
            Dim vc As New FrmVC(h.Taal())
            Dim waarden As New List(Of Integer)
            Dim stil As New List(Of Boolean)
            AddHandler vc.NieuweWaarde, Sub(w) waarden.Add(w)
            AddHandler vc.StilAanUit, Sub(w) stil.Add(w)
            ' Both values are set before Show, yet each event fires only once, on Close, with the
            ' last value.
            vc.waarde = 35
            vc.stil = True
            vc.Show()
            ' Lets the form finish showing before it is closed.
            Application.DoEvents()
            vc.Close()
            Assert.Equal({35}, waarden)
            Assert.Equal({True}, stil)
        End Using
    End Sub
End Class
