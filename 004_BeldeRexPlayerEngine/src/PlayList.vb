' Keeps an ordered list of track paths, the index of the track now playing (_ind) and, for
' shuffle, the set of paths already played. Navigation (SelectieIndex, Volgende, Vorige,
' ShuffleVolgende, Shuffle) moves _ind and reports each move through AnderItem. Editing
' (Toevoegen, RijToevoegen, Verwijder, NieuwePlaylist, ControleerPlaylist) mostly raises
' PlayListVeranderd, while the move methods and PlayListOpenen change the list silently. Gebruik
' gates KanVolgende and KanVorige, and together with _ind decides which row MaakListViewItems sets
' in bold. Play lists are read and written as plain text, one path per line.
Imports System.Windows.Forms
Imports System.Drawing
Imports BeldeRex.Player.Engine.Events
Imports System.Collections.ObjectModel

Public Class PlayList
    Private _mp3 As MP3Info
    ''' <summary>
    ''' Ordered track paths. Every index in this class, _ind included, points into this collection.
    ''' </summary>
    Private _bestanden As New Collection(Of String) 'Array
    'voor het shufflen
    Private _shuffle_gespeeld As New Collection(Of String)  'Array 
    'zijn de opties
    Private _leesArtiest As Boolean = True
    Private _leesTitel As Boolean = True
    Private _leesAlbum As Boolean = True
    Private _leesBitrate As Boolean = False
    Private _leesBestand As Boolean = False
    Private _leesTrackNr As Boolean = False

    'public listview waar alle items staan
    Friend _listviewitems As New Collection(Of ListViewItem)

    ''' <summary>
    ''' -1 means nothing is playing. SelectieWaarde, the move methods and the bold row in
    ''' MaakListViewItems all read this value.
    ''' </summary>
    Private _ind As Integer = -1 'index waarop momenteel gespeeld wordt
    Private _sind As Integer = -1 ' Geselecteerde index
    Private _gebruik As Boolean 'Is playlist in gebruik
    Private _bestand As String 'bestand van playlist
    Private _shuffle As Boolean = False 'is shuffle aan of uit?
    ''' <summary>
    ''' Shown for a missing ID3v1 artist or album. The catch branch of MaakListViewItems writes a
    ''' literal "n/a" instead.
    ''' </summary>
    Private _onbekend As String = "n/a"

    Public Event AnderItem(ByVal sender As Object, ByVal e As AnderNummerEventArgs)
    Public Event EindVanLijst(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event GebruikVeranderd(ByVal sender As Object, ByVal e As NieuwGebruikEventArgs)
    Public Event PlayListVeranderd(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ShuffleVeranderd(ByVal sender As Object, ByVal e As NieuwGebruikEventArgs)

    Public Sub New(ByVal bestanden As String())
        ZetBestanden(bestanden)
    End Sub
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Returns a new array copy, so changing the array leaves the list as it is.
    ''' </summary>
    Public Function GeefLijstArray() As String()
        Dim s(_bestanden.Count - 1) As String

        For i As Integer = 0 To _bestanden.Count - 1
            s(i) = CStr(_bestanden(i))
        Next

        Return s
    End Function

    Public Property SelectieIndex() As Integer
        Get
            Return _ind
        End Get
        Set(ByVal value As Integer)
            ' Choosing a track by hand always switches shuffle off. ShuffleVeranderd is raised
            ' before AnderItem, and AnderItem carries the path at the new index.
            Dim vorige As Integer = _ind
            Dim isShuffle As Boolean = _shuffle
            _ind = value
            _shuffle = False
            RaiseEvent ShuffleVeranderd(Me, New NieuwGebruikEventArgs(False, isShuffle))
            RaiseEvent AnderItem(Me, New AnderNummerEventArgs(SelectieWaarde, vorige, _ind))
        End Set
    End Property
    ''' <summary>
    ''' Any index outside the list, including -1, gives "" instead of an exception.
    ''' </summary>
    Public ReadOnly Property SelectieWaarde() As String
        Get
            Try
                Return _bestanden(_ind)
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    ''' <summary>
    ''' With an empty list and _ind at -1, Count - 1 is also -1, so this returns True.
    ''' </summary>
    Public Function LaatsteItem() As Boolean
        If _ind = _bestanden.Count - 1 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function EersteItem() As Boolean
        If _ind = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public ReadOnly Property Aantal() As Integer
        Get
            Return _bestanden.Count
        End Get
    End Property

    ''' <summary>
    ''' Without shuffle the answer depends only on position. On an empty list with _ind at -1 it is
    ''' False.
    ''' </summary>
    Public ReadOnly Property KanVolgende() As Boolean
        Get
            If Not _gebruik Then Return False
            If _shuffle Then
                ' Except works as a set difference, so a path listed twice needs to appear only
                ' once in the played set.
                If _bestanden.Except(_shuffle_gespeeld).Any() Then Return True
            Else
                If Not (_ind = _bestanden.Count - 1) Then Return True
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property KanVorige() As Boolean
        Get
            If Not _gebruik Then Return False
            If _shuffle Then Return False
            If _ind <= 0 Then Return False
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Appends to the current list without clearing it or checking for duplicates, and raises no
    ''' event.
    ''' </summary>
    Public Sub ZetBestanden(ByVal bestanden As String())
        For i As Integer = 0 To bestanden.Length - 1
            _bestanden.Add(bestanden(i))
        Next
    End Sub

    ''' <summary>
    ''' Only -1 is turned into "". Any other index outside the list throws.
    ''' </summary>
    Public Function KrijgBestand(ByVal index As Integer) As String
        If index = -1 Then
            Return ""
        Else
            Return _bestanden.Item(index)
        End If
    End Function

    Public Sub ZetOnbekend(ByVal onb As String)
        _onbekend = onb
    End Sub

    ''' <summary>
    ''' Rebuilds _listviewitems from scratch and returns it, one row per path in list order. Column
    ''' order is title text, then artist, album, bitrate and path, each only if its Lees flag is
    ''' set.
    ''' </summary>
    Public Function MaakListViewItems(Optional ByVal selectieTekst As String = "") As Collection(Of ListViewItem)
        _listviewitems.Clear()
        For i As Integer = 0 To _bestanden.Count - 1
            Dim _liItem As New ListViewItem
            _mp3 = New MP3Info
            Try
                'Juiste file opzoeken
                If LCase(Right(_bestanden(i), 3)) <> "mp3" Then Throw New Exception
                ' A non-mp3 extension has already thrown above, so such files reach the catch
                ' branch and get a name-only row.
                _mp3.Filename = _bestanden.Item(i)

                Dim tit, art, alb As String
                With _mp3.ID3v1Tag
                    tit = .Title
                    art = .Artist
                    alb = .Album
                    ' Falls back to the file name without its folder and extension. For example,
                    ' "C:\Muziek\a.b.mp3" becomes "a.b.mp3" and then "a", cut at the first dot.
                    If tit.Length = 0 Then
                        Dim tit2 As String
                        tit2 = Right(_bestanden.Item(i), _bestanden.Item(i).Length - _bestanden.Item(i).LastIndexOfAny({"\"c, "/"c}) - 1)
                        tit2 = Left(tit2, tit2.IndexOf("."))
                        tit = tit2
                    End If
                    If art.Length = 0 Then art = _onbekend
                    If alb.Length = 0 Then alb = _onbekend
                    'Fill Listview:
                    If _leesTitel = True Then _liItem.Text = tit
                    If _leesArtiest = True Then _liItem.SubItems.Add(art)
                    If _leesAlbum = True Then _liItem.SubItems.Add(alb)
                End With
                If _leesBitrate = True Then
                    ' The bitrate is turned into whole kbps, for example 128000 becomes 128. A
                    ' zero bitrate shows an empty cell.
                    Dim bit As Integer = _mp3.Bitrate / 1000
                    If bit = 0 Then
                        _liItem.SubItems.Add("")
                    Else
                        _liItem.SubItems.Add(bit.ToString)
                    End If
                End If
                If _leesBestand = True Then _liItem.SubItems.Add(_mp3.Filename)
                'Als item aan het afspelen is, zet in vetgedrukt
                If _mp3.Filename = selectieTekst Then _liItem.Selected = True 'En toon de selectie in de playlist
                ' Only the playing track is set in bold, and only while the list is in use. A
                ' different selectieTekst row can be selected at the same time.
                If _mp3.Filename = SelectieWaarde AndAlso Gebruik Then _liItem.Font = New Font(_liItem.Font, FontStyle.Bold)
            Catch ex As Exception
                ' The fallback row uses the same file-name rule as above, followed by two fixed
                ' "n/a" cells.
                Dim tit2 As String
                tit2 = Right(_bestanden.Item(i), _bestanden.Item(i).Length - _bestanden.Item(i).LastIndexOfAny({"\"c, "/"c}) - 1)
                tit2 = Left(tit2, tit2.IndexOf("."))
                _liItem.Text = tit2
                _liItem.SubItems.Add("n/a")
                _liItem.SubItems.Add("n/a")

                If SelectieWaarde = _bestanden.Item(i) AndAlso Gebruik Then _liItem.Font = New Font(_liItem.Font, FontStyle.Bold)
            Finally
                ' Runs for both branches, so no path is skipped in the result.
                _listviewitems.Add(_liItem)
            End Try
        Next

        Return _listviewitems
    End Function

    Public Property LeesTitel() As Boolean
        Get
            Return _leesTitel
        End Get
        Set(ByVal value As Boolean)
            _leesTitel = value
        End Set
    End Property
    Public Property LeesArtiest() As Boolean
        Get
            Return _leesArtiest
        End Get
        Set(ByVal value As Boolean)
            _leesArtiest = value
        End Set
    End Property
    Public Property LeesAlbum() As Boolean
        Get
            Return _leesAlbum
        End Get
        Set(ByVal value As Boolean)
            _leesAlbum = value
        End Set
    End Property
    Public Property LeesBitrate() As Boolean
        Get
            Return _leesBitrate
        End Get
        Set(ByVal value As Boolean)
            _leesBitrate = value
        End Set
    End Property
    Public Property LeesBestand() As Boolean
        Get
            Return _leesBestand
        End Get
        Set(ByVal value As Boolean)
            _leesBestand = value
        End Set
    End Property
    Public Property LeesTrackNr() As Boolean
        Get
            Return _leesTrackNr
        End Get
        Set(ByVal value As Boolean)
            _leesTrackNr = value
        End Set
    End Property

    ''' <summary>
    ''' Keeps only the paths that still exist on disk, in their original order. _ind and the shuffle
    ''' history are left as they were.
    ''' </summary>
    Public Sub ControleerPlaylist()
        Dim tijdelijk As New Collection(Of String) 'Array
        For Each item As String In _bestanden
            If IO.File.Exists(item) Then
                tijdelijk.Add(item)
            End If
        Next

        ' tijdelijk is always a new collection, so the Else branch runs on every call and
        ' PlayListVeranderd is raised even when nothing was dropped.
        If _bestanden Is tijdelijk Then
            '    'Er werd niets anders toegevoegd:
        Else
            _bestanden = tijdelijk
            RaiseEvent PlayListVeranderd(Me, System.EventArgs.Empty)
        End If
    End Sub
    ''' <summary>
    ''' Replaces the list with the file's lines and resets _ind. Unlike NieuwePlaylist, it raises no
    ''' event and keeps the shuffle history.
    ''' </summary>
    Public Sub PlayListOpenen(ByVal bestand As String)
        _bestanden.Clear()
        _ind = -1
        Dim reader As New IO.StreamReader(bestand)
        While reader.EndOfStream = False
            _bestanden.Add(reader.ReadLine)
        End While
        reader.Close()
        _bestand = bestand
    End Sub
    ''' <summary>
    ''' Writes one path per line, the same format PlayListOpenen reads back.
    ''' </summary>
    Public Sub PlayListOpslaan(ByVal bestand As String)
        Dim writer As New IO.StreamWriter(bestand)
        For i As Integer = 0 To _bestanden.Count - 1
            writer.WriteLine(_bestanden(i))
        Next
        writer.Close()
        _bestand = bestand
    End Sub
    Public Sub NieuwePlaylist()
        _bestanden.Clear()
        ' Nothing plays yet in the new list, and shuffle starts over.
        _ind = -1
        _shuffle_gespeeld.Clear()
        _bestand = ""
        RaiseEvent PlayListVeranderd(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' In shuffle mode ShuffleVolgende picks the track and sets _ind itself. It returns "" once
    ''' every path has been played.
    ''' </summary>
    Public Function Volgende() As String
        Dim _vorig As Integer = _ind
        If _shuffle Then
            Dim v As String = ShuffleVolgende()
            RaiseEvent AnderItem(Me, New AnderNummerEventArgs(v, _vorig, _ind))
            Return v
        Else
            ' Moving to the next track is plain index arithmetic. For example, with 3 tracks and
            ' _ind 1, this becomes 2, AnderItem reports 1 to 2, and EindVanLijst fires because the
            ' last track is now playing.
            _ind += 1
            RaiseEvent AnderItem(Me, New AnderNummerEventArgs(SelectieWaarde, _vorig, _ind))
            If _ind = _bestanden.Count - 1 Then
                RaiseEvent EindVanLijst(Me, New EventArgs)
            End If
            Return _bestanden.Item(_ind)
        End If
    End Function
    ''' <summary>
    ''' Steps back without a bounds check. The old index is rebuilt as _ind + 1 for the event.
    ''' </summary>
    Public Function Vorige() As String
        _ind -= 1
        RaiseEvent AnderItem(Me, New AnderNummerEventArgs(SelectieWaarde, _ind + 1, _ind))
        Return _bestanden.Item(_ind)
    End Function

    ''' <summary>
    ''' Returns the new index and raises PlayListVeranderd. A path already in the list leaves it
    ''' unchanged, raises nothing and returns 0, the Integer default.
    ''' </summary>
    Public Function Toevoegen(ByVal bestand As String) As Integer
        If _bestanden.IndexOf(bestand) = -1 Then
            _bestanden.Add(bestand)
            Dim index As Integer = _bestanden.IndexOf(bestand)
            RaiseEvent PlayListVeranderd(Me, New EventArgs)
            Return index
        Else

        End If
    End Function

    ''' <summary>
    ''' Appends only paths not yet present, including repeats within the array itself, because each
    ''' check sees the growing list. PlayListVeranderd is raised only if something was added.
    ''' </summary>
    Public Sub RijToevoegen(ByVal bestanden As String())
        Dim toegevoegd As Integer = 0
        For i As Integer = 0 To bestanden.Length - 1
            If _bestanden.IndexOf(bestanden(i)) = -1 Then
                '    'niet reeds toegevoegd
                _bestanden.Add(bestanden(i))
                toegevoegd += 1
            End If
        Next
        If toegevoegd > 0 Then
            RaiseEvent PlayListVeranderd(Me, New EventArgs())
        End If
    End Sub
    ''' <summary>
    ''' Unlike the array overload, this one replaces the whole list, keeps duplicates and always
    ''' raises the event.
    ''' </summary>
    Public Sub RijToevoegen(ByVal bestanden As Collection(Of String))
        _bestanden.Clear()
        For i As Integer = 0 To bestanden.Count - 1
            _bestanden.Add(bestanden(i))
        Next
        RaiseEvent PlayListVeranderd(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Drops every occurrence of the path. _ind is not adjusted, so it may now point at a different
    ''' track.
    ''' </summary>
    Public Sub Verwijder(ByVal bestand As String)
        Dim tijdelijk As New Collection(Of String)
        For i As Integer = 0 To _bestanden.Count - 1
            If _bestanden(i) <> bestand Then tijdelijk.Add(_bestanden(i))
        Next
        Try
            ' Collection.Remove takes out only the first matching entry of the played set.
            _shuffle_gespeeld.Remove(bestand)
        Catch ex As Exception

        End Try

        _bestanden = tijdelijk

        RaiseEvent PlayListVeranderd(Me, New EventArgs)
    End Sub
    ''' <summary>
    ''' Index -1 turns into "", so only entries equal to "" would be removed.
    ''' </summary>
    Public Sub Verwijder(ByVal index As Integer)
        Verwijder(KrijgBestand(index))
    End Sub
    Public Sub Verwijder()
        Verwijder(KrijgBestand(SelectieIndex))
    End Sub

    ''' <summary>
    ''' The setter raises GebruikVeranderd even when the value does not change.
    ''' </summary>
    Public Property Gebruik() As Boolean
        Get
            Return _gebruik
        End Get
        Set(ByVal value As Boolean)
            Dim vorig As Boolean = _gebruik
            _gebruik = value
            RaiseEvent GebruikVeranderd(Me, New NieuwGebruikEventArgs(value, vorig))
        End Set
    End Property

    ''' <summary>
    ''' An unknown path gives index -1, which the index overload treats like the top row and returns
    ''' 0.
    ''' </summary>
    Public Function BeweegOmhoog(ByVal bestand As String) As Integer
        Dim i As Integer = _bestanden.IndexOf(bestand)
        Return BeweegOmhoog(i)
    End Function

    Public Function BeweegOmhoog(ByVal index As Integer) As Integer
        ' Index 0 and -1 both return 0 and leave the list unchanged.
        If index <= 0 Then Return 0
        Dim nieuw As Integer = index - 1
        'Tijdelijke string
        Dim tmp As String = _bestanden.Item(index)
        ' The playing index follows the moved track, or the playing track it swaps with.
        If _ind = index Then
            _ind = nieuw
        ElseIf _ind = nieuw Then
            _ind = index
        End If
        ' Swaps with the row above. For example, [A,B,C] with index 2 becomes [A,C,B], and nieuw
        ' is 1.
        _bestanden.RemoveAt(index)
        _bestanden.Insert(nieuw, tmp)

        Return nieuw
    End Function
    ''' <summary>
    ''' The result is stored back into _ind. With nothing playing (-1) the call returns 0, so track
    ''' 0 becomes the playing index.
    ''' </summary>
    Public Function BeweegOmhoog() As Integer
        _ind = BeweegOmhoog(_ind)
        Return _ind
    End Function
    Public Function BeweegOmlaag(ByVal bestand As String) As Integer
        Dim i As Integer = _bestanden.IndexOf(bestand)
        Return BeweegOmlaag(i)
    End Function

    ''' <summary>
    ''' Returns -1 for an unknown path. The bottom row stays where it is and its own index is
    ''' returned.
    ''' </summary>
    Public Function BeweegOmlaag(ByVal index As Integer) As Integer
        If index = -1 Then Return -1 'onbestaand bestand
        If index = _bestanden.Count - 1 Then Return _bestanden.Count - 1 'Niet verplaatsen, helemaal beneden
        Dim nieuw As Integer = index + 1
        'Tijdelijke string
        Dim tmp As String = _bestanden.Item(index)
        If _ind = index Then
            _ind = nieuw
        ElseIf _ind = nieuw Then
            _ind = index
        End If
        ' Inserts before removing, so the insert goes at nieuw + 1. For example, [A,B,C] with
        ' index 0 becomes [A,B,A,C], then [B,A,C].
        _bestanden.Insert(nieuw + 1, tmp)
        _bestanden.RemoveAt(index)

        Return nieuw
    End Function
    ''' <summary>
    ''' With _ind at -1 this returns -1 and nothing moves.
    ''' </summary>
    Public Function BeweegOmlaag() As Integer
        _ind = BeweegOmlaag(_ind)
        Return _ind
    End Function

    Public Function ShuffleVolgende() As String
        Try
            ' The loop below ends only because at least one track is still missing from the played
            ' set; a path listed twice counts once.
            If _bestanden.Except(_shuffle_gespeeld).Any() Then
                'Speel een willekeurige track af
                _shuffle = True
                Randomize()
                Dim j As Integer
                Dim sSel As String
                Do
                    ' Rnd lies in [0,1), and assigning to an Integer rounds the result. With 3
                    ' tracks the value falls in [0,2) and rounds to 0, 1 or 2, so every index can
                    ' be reached.
                    j = Rnd() * (_bestanden.Count - 1)
                    sSel = _bestanden.Item(j)
                Loop While _shuffle_gespeeld.Contains(sSel)
                'if we get out of the loop here, the item isn't played yet
                _shuffle_gespeeld.Add(sSel)
                _ind = j

                Return sSel
            Else
                Return ""
            End If
        Catch ex As ArgumentOutOfRangeException
            Stop
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Does nothing and raises nothing on an empty list. Otherwise it first puts the list in use.
    ''' </summary>
    Public Property Shuffle() As Boolean
        Get
            Return _shuffle
        End Get
        Set(ByVal value As Boolean)
            Dim vorig As Boolean = _shuffle

            If _bestanden.Count > 0 Then
                If Not _gebruik Then Gebruik = True 'Playlist opnieuw gebruiken wanneer shuffle aangezet wordt en de playlist was onbruikbaar
                'voorkomen dat hij elke keer begint te schudden:
                If Not (_shuffle = value) And value Then
                    ' Only a switch from off to on clears the played set and starts playing at
                    ' once. Turning it on while it is already on changes nothing but still raises
                    ' ShuffleVeranderd.
                    _shuffle_gespeeld.Clear()
                    'raise event
                    Dim _vorige As Integer = _ind
                    Dim _volgende As String = ShuffleVolgende()
                    RaiseEvent AnderItem(Me, New AnderNummerEventArgs(_volgende, _vorige, _ind))
                Else
                    ' ShuffleVolgende sets _shuffle to True itself, so only switching off has to
                    ' be written here.
                    If Not value Then _shuffle = value
                End If
                RaiseEvent ShuffleVeranderd(Me, New NieuwGebruikEventArgs(_shuffle, vorig))
            End If
        End Set
    End Property
End Class

''' <summary>
''' Event data that holds the collection reference passed to the constructor and hands it back
''' unchanged.
''' </summary>
Public Class ListViewEventArgs
    Inherits System.EventArgs

    Private _col As Collection

    Public Sub New(ByVal ListViewItems As Collection)
        _col = ListViewItems
    End Sub
    Public ReadOnly Property ListViewItems() As Collection
        Get
            Return _col
        End Get
    End Property
End Class
