''' <summary>
''' Exercises PlayList on its own: adding without duplicates, moving and removing rows, stepping
''' forward and back, shuffle, saving and loading, and building ListView rows. Most tests use
''' made-up paths under /m that need not exist; only the file tests use Hulp files. The count of
''' PlayListVeranderd events shows which calls raise it.
''' </summary>
Public Class PlayListTests

    <Fact>
    Public Sub ToevoegenVerwijderenEnVerplaatsen()
        Dim p As New PlayList
        Dim veranderd As Integer = 0
        AddHandler p.PlayListVeranderd, Sub(s, e) veranderd += 1
        Assert.Equal(0, p.Toevoegen("/m/a.mp3"))
        Assert.Equal(1, p.Toevoegen("/m/b.mp3"))
        ' A path already in the list is not added again.
        Assert.Equal(0, p.Toevoegen("/m/b.mp3"))
        p.RijToevoegen({"/m/b.mp3", "/m/c.mp3", "/m/d.mp3"})
        p.RijToevoegen({"/m/c.mp3"})
        ' Three events: the two Toevoegen calls that added a path and the first RijToevoegen; the
        ' duplicate add and the all-duplicate RijToevoegen raise none.
        Assert.Equal(3, veranderd)
        Assert.Equal({"/m/a.mp3", "/m/b.mp3", "/m/c.mp3", "/m/d.mp3"}, p.GeefLijstArray())

        p.SelectieIndex = 1
        ' With no argument the selected row moves, and the selection follows it: b goes from 1 to
        ' 0.
        Assert.Equal(0, p.BeweegOmhoog())
        Assert.Equal("/m/b.mp3", p.SelectieWaarde)
        Assert.Equal(0, p.BeweegOmhoog(0))
        Assert.Equal(3, p.BeweegOmlaag("/m/c.mp3"))
        Assert.Equal(3, p.BeweegOmlaag(3))
        Assert.Equal(-1, p.BeweegOmlaag("/m/x.mp3"))
        ' Trace: a,b,c,d becomes b,a,c,d when b moves up, then b,a,d,c when c moves down; moving
        ' the top row up or the bottom row down leaves it in place.
        Assert.Equal({"/m/b.mp3", "/m/a.mp3", "/m/d.mp3", "/m/c.mp3"}, p.GeefLijstArray())

        ' The playing track keeps its place when a neighbour moves past it.
        p.SelectieIndex = 1
        ' d moves from 2 to 1, which gives b,d,a,c, and the selection follows a to index 2; moving
        ' d down again restores b,a,d,c.
        p.BeweegOmhoog(2)
        Assert.Equal("/m/a.mp3", p.SelectieWaarde)
        p.BeweegOmlaag(1)
        Assert.Equal("/m/a.mp3", p.SelectieWaarde)

        p.Verwijder("/m/a.mp3")
        p.Verwijder(0)
        Assert.Equal({"/m/d.mp3", "/m/c.mp3"}, p.GeefLijstArray())
        p.NieuwePlaylist()
        Assert.Equal(0, p.Aantal)
        Assert.Equal(-1, p.SelectieIndex)
        ' Six events: the three above plus the two removals and NieuwePlaylist; moves and
        ' selection changes raise none.
        Assert.Equal(6, veranderd)
    End Sub

    <Fact>
    Public Sub VolgendeEnVorigeVolgenDeLijst()
        Dim p As New PlayList({"/m/a.mp3", "/m/b.mp3"})
        ' KanVolgende stays false until the list is in use.
        Assert.False(p.KanVolgende)
        p.Gebruik = True
        Dim items As New List(Of String)
        Dim eind As Boolean = False
        AddHandler p.AnderItem, Sub(s, e) items.Add(e.Bestand)
        AddHandler p.EindVanLijst, Sub(s, e) eind = True
        p.SelectieIndex = 0
        Assert.True(p.KanVolgende)
        Assert.False(p.KanVorige)
        ' Stepping to the last item raises EindVanLijst; AnderItem fires for the selection and for
        ' each step.
        Assert.Equal("/m/b.mp3", p.Volgende())
        Assert.True(eind)
        Assert.False(p.KanVolgende)
        Assert.True(p.KanVorige)
        Assert.Equal("/m/a.mp3", p.Vorige())
        Assert.Equal({"/m/a.mp3", "/m/b.mp3", "/m/a.mp3"}, items)
    End Sub

    <Fact>
    Public Sub ShuffleEndsOnAListWithAPathTwice()
        Dim p As New PlayList({"/m/a.mp3", "/m/b.mp3", "/m/a.mp3"})
        p.Shuffle = True
        Dim gespeeld As New List(Of String) From {p.SelectieWaarde}
        Assert.True(Task.Run(Sub()
                                 ' The list holds a path twice; the loop runs on a task with a
                                 ' 5-second limit, and shuffle must end after two items instead of
                                 ' looping forever.
                                 While p.KanVolgende
                                     gespeeld.Add(p.Volgende())
                                 End While
                             End Sub).Wait(5000))
        Assert.Equal(2, gespeeld.Count)
    End Sub

    <Fact>
    Public Sub OpslaanOpenenEnControleren()
        Using h As New Hulp
            Dim a = h.Mp3("a.mp3")
            Dim weg = Path.Combine(h.Map, "weg.mp3")
            Dim p As New PlayList({a, weg})
            Dim bestand = Path.Combine(h.Map, "lijst.msepl")
            p.PlayListOpslaan(bestand)
            ' One path per line, with the missing file kept.
            Assert.Equal({a, weg}, File.ReadAllLines(bestand))

            Dim q As New PlayList({"/m/oud.mp3"})
            q.SelectieIndex = 0
            q.PlayListOpenen(bestand)
            Assert.Equal({a, weg}, q.GeefLijstArray())
            ' Opening replaces the old contents and clears the selection.
            Assert.Equal(-1, q.SelectieIndex)
            Dim veranderd As Boolean = False
            AddHandler q.PlayListVeranderd, Sub(s, e) veranderd = True
            q.ControleerPlaylist()
            Assert.True(veranderd)
            ' ControleerPlaylist drops the path whose file does not exist and raises
            ' PlayListVeranderd.
            Assert.Equal({a}, q.GeefLijstArray())
        End Using
    End Sub

    <Fact>
    Public Sub MaakListViewItemsUsesTagsOrFallbackRows()
        Using h As New Hulp
            Dim getagd = h.Mp3("getagd.mp3", "Titel", "Artiest", "")
            Dim kaal = h.Mp3("kaal.mp3")
            Dim wav = Path.Combine(h.Map, "geluid.wav")
            File.WriteAllText(wav, "RIFF")
            Dim p As New PlayList({getagd, kaal, wav})
            p.ZetOnbekend("?")
            p.LeesBitrate = True
            p.Gebruik = True
            p.SelectieIndex = 0
            Dim rijen = p.MaakListViewItems(kaal)

            ' A tagged file shows title, artist, the unknown text for its empty album, and the
            ' bitrate in kbps; the selected item in use is bold.
            Assert.Equal({"Titel", "Artiest", "?", "128"}, Teksten(rijen(0)))
            Assert.True(rijen(0).Font.Bold)
            ' The untagged file falls back to its name without extension; the path passed to
            ' MaakListViewItems marks its row as selected.
            Assert.Equal({"kaal", "?", "?", "128"}, Teksten(rijen(1)))
            Assert.True(rijen(1).Selected)
            Assert.False(rijen(1).Font.Bold)
            ' The .wav row has n/a for artist and album and no bitrate column.
            Assert.Equal({"geluid", "n/a", "n/a"}, Teksten(rijen(2)))
        End Using
    End Sub

    Private Shared Function Teksten(rij As ListViewItem) As String()
        Dim t As New List(Of String)
        For Each sub_ As ListViewItem.ListViewSubItem In rij.SubItems
            t.Add(sub_.Text)
        Next
        Return t.ToArray()
    End Function
End Class
