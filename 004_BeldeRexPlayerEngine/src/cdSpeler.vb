Imports System.Collections.ObjectModel
Imports System.Collections.Specialized

''' <summary>
''' Biedt vooraf bepaalde functies voor een speler van MusicBank-CD's.
''' </summary>
Public Class cdSpeler
    ''' <summary>
    ''' The fields below hold the playback state. _huidigStation is the selected drive index. _huidigNummer is
    ''' the track index, which is -1 when not playing. _plst is the playlist captured at start.
    ''' </summary>
    Private WithEvents _wmp As AxWMPLib.AxWindowsMediaPlayer
    Private _tl As BeldeRex.MLI.Languages
    Private _huidigStation As Integer = 0 'Station
    Private _huidigNummer As Integer = -1 'Nummer
    Private _actief As Boolean = False
    ''' <summary>
    ''' This is kept apart from currentPlaylist so that track changes can be looked up in the
    ''' disc playlist loaded at start.
    ''' </summary>
    Private _plst As WMPLib.IWMPPlaylist

    ''' <summary>
    ''' Start de cdSpeler.
    ''' </summary>
    ''' <param name="wmp">Het WMP-object voor het afspelen van CD's.</param>
    ''' <param name="tl">Een taalbestand.</param>
    Public Sub New(ByVal wmp As AxWMPLib.AxWindowsMediaPlayer, ByVal tl As BeldeRex.MLI.Languages)
        'Media Player-object doorgeven
        _wmp = wmp
        _tl = tl
    End Sub

    ''' <summary>
    ''' Start/stopt de cdSpeler.
    ''' </summary>
    ''' <value>False komt overeen met stop; True komt overeen met start.</value>
    ''' <returns>Booleaanse waarde betreffende de status van de speler.</returns>
    Public Property Gebruik() As Boolean
        Get
            Return _actief
        End Get
        Set(ByVal value As Boolean)
            ' Setting the current value again does nothing, so no duplicate start or stop
            ' event is raised.
            If _actief <> value Then
                Select Case value
                    Case False '[Stoppen]
                        _actief = False
                        ' A disc track that still plays stops; a file opened since keeps playing.
                        If Left(_wmp.URL, 5) = "wmpcd" Then _wmp.Ctlcontrols.stop()
                        ' -1 marks that no track is playing, and HuidigItemIndex returns it
                        ' after a stop.
                        _huidigNummer = -1
                        RaiseEvent StopCDSPeler()
                    Case True '[Starten]
                        ' Playback starts at the first track only when the selected drive has
                        ' audio tracks. Otherwise _actief stays False and no event fires.
                        If KrijgPlaylist.Count > 0 Then StartAfspelen(0)

                End Select
            End If
        End Set
    End Property

    ''' <summary>
    ''' Geeft de index van een CD-station, de eerste gevonden station.
    ''' </summary>
    ''' <param name="station">De naam van het station.</param>
    ''' <returns>De index van de eerste station dat gevonden werd OF -1 als geen station gevonden werd.</returns>
    Public Function KrijgIndex(ByVal station As String) As Integer
        'Eventuele apenstaartje weghalen
        If station.Length = 3 Then station = station.Substring(0, 2)
        'Lus door de stations
        For loper As Integer = 0 To _wmp.cdromCollection.count - 1
            ' A three-character name like "D:\" was cut to "D:" above. Names of any other
            ' length are compared unchanged.
            If _wmp.cdromCollection.Item(loper).driveSpecifier = station Then
                Return loper
            End If
        Next

        ' -1 is returned when no drive matches, including when there are no drives at all.
        Return -1
    End Function

    ''' <summary>
    ''' Selecteert een station, niettemin dat dit niet meteen naar de speler wordt doorgegeven.
    ''' </summary>
    ''' <param name="index">De index van het te selecteren station.</param>
    Public Sub SelecteerStation(ByVal index As Integer)
        ' The new drive is used by the next parameterless KrijgPlaylist call, and by the next
        ' StartAfspelen call made while not playing.
        _huidigStation = index
    End Sub

    ''' <summary>
    ''' Geeft een lijst van alle beschikbare CD-stations.
    ''' </summary>
    ''' <returns>Een collectie van CD-stations.</returns>
    Public Function KrijgStations() As Collection(Of CDStation)
        Dim lijst As New Collection(Of CDStation)

        ' Each entry keeps its position in cdromCollection as Index, so it can be passed to
        ' SelecteerStation, KrijgPlaylist or CDUitwerpen.
        For loper As Integer = 0 To _wmp.cdromCollection.count - 1
            'Geeft weer of een album afspeelbare tracks bevat
            Dim cd_audio As Boolean = KrijgPlaylist(loper).Count > 0
            'Leden toevoegen aan de lijst
            lijst.Add(New CDStation(_wmp.cdromCollection.Item(loper).driveSpecifier, loper, cd_audio))
        Next

        Return lijst
    End Function

    ''' <summary>
    ''' Geeft een afspeellijst van de naam van alle beschikbare nummers van het huidige album.
    ''' </summary>
    ''' <returns>De afspeellijst.</returns>
    Public Function KrijgPlaylist() As StringCollection
        Return KrijgPlaylist(_huidigStation)
    End Function

    ''' <summary>
    ''' Geeft een afspeellijst van de naam van alle beschikbare nummers van een station.
    ''' </summary>
    ''' <param name="stationIndex">De index van het desbetreffende station.</param>
    ''' <returns>De afspeellijst.</returns>
    Public Function KrijgPlaylist(ByVal stationIndex As Integer) As StringCollection
        Dim lijst As New StringCollection
        Dim loop1 As Integer
        Dim stationPlaylist As WMPLib.IWMPPlaylist = _wmp.cdromCollection.Item(stationIndex).Playlist

        ' On an empty or unreadable disc the first-item lookup throws. The exception is
        ' swallowed and an empty list is returned, which callers treat as no audio.
        Try
            'Bekijken of het medium een nummerlijst bevat (en als dit het geval één is vanuit WMP, want anders is er geen wmpcd)
            If Left(stationPlaylist(0).sourceURL, 5) = "wmpcd" Then
                'Voeg de files toe
                For loop1 = 0 To stationPlaylist.count - 1
                    ' Tracks are numbered from 1 with two digits. Index 0 gives the trck text
                    ' followed by " 01", and index 11 gives " 12".
                    lijst.Add(_tl.Value("trck") & " " & Format(loop1 + 1, "00"))
                Next
            End If
        Catch exc As Exception
        End Try

        Return lijst
    End Function

    ''' <summary>
    ''' Start het afspelen van een track in het huidig selectie.
    ''' </summary>
    ''' <param name="track">De index van de af te spelen track.</param>
    ''' <example>cdSpeler.StartAfspelen(0) [Dit zal de eerste track afspelen.]</example>
    Public Sub StartAfspelen(ByVal track As Integer)
        If _actief = False Then
            ' The drive playlist is loaded only when not yet playing, so a drive selected
            ' during playback takes effect only after a stop.
            _wmp.currentPlaylist = _wmp.cdromCollection.Item(_huidigStation).Playlist
            ' _wmp_PlayStateChange searches _plst, so it must be set before _actief becomes
            ' True.
            _plst = _wmp.cdromCollection.Item(_huidigStation).Playlist
        End If

        'Start het afspelen van de track
        _wmp.Ctlcontrols.playItem(_wmp.currentPlaylist(track))
        ' track is zero-based and must lie within the loaded playlist.
        _huidigNummer = track
        _actief = True

        ' This event is raised on every call, including when jumping to another track during
        ' playback.
        RaiseEvent StartCDSPeler()
    End Sub


    ''' <summary>
    ''' Geeft de index van het huidig afgespeelde nummer.
    ''' </summary>
    ''' <returns>Een integer.</returns>
    Public ReadOnly Property HuidigItemIndex() As Integer
        Get
            ' This is -1 before the first start and after a stop.
            Return _huidigNummer
        End Get
    End Property

    ''' <summary>
    ''' Geeft het index van de geselecteerde kanaal.
    ''' </summary>
    ''' <returns>De index van het kanaal.</returns>
    Public ReadOnly Property HuidigStationIndex() As Integer
        Get
            Return _huidigStation
        End Get
    End Property

    ''' <summary>
    ''' Geeft aan of progressie terug naar vorige nummers mogelijk is.
    ''' </summary>
    Public ReadOnly Property KanVorige() As Boolean
        Get
            ' positie stays 0 when the current media is not found in the playlist, so no
            ' previous track is reported.
            Dim positie As Integer 'Locatie huidige item

            'Huidige positie bepalen
            For loper As Integer = 0 To _wmp.currentPlaylist.count - 1
                If _wmp.currentMedia.isIdentical(_wmp.currentPlaylist(loper)) Then positie = loper
            Next

            'Als het niet het eerste nummer is, is er wel een vorige mogelijkheid
            If positie <= 0 Then Return False Else Return True
        End Get
    End Property

    ''' <summary>
    ''' Geeft aan of progressie verder naar volgende nummers mogelijk is.
    ''' </summary>
    Public ReadOnly Property KanVolgende() As Boolean
        Get
            ' positie stays 0 when the current media is not found, so a next track is reported
            ' unless the disc has only one track.
            Dim positie As Integer 'Locatie huidige item

            'Huidige positie bepalen
            For loper As Integer = 0 To _wmp.currentPlaylist.count - 1
                If _wmp.currentMedia.isIdentical(_wmp.currentPlaylist(loper)) Then positie = loper
            Next

            'Als het niet het laatste nummer is, is er wel een volgende mogelijkheid
            If positie = _wmp.currentPlaylist.count - 1 Then Return False Else Return True

        End Get
    End Property

    ''' <summary>
    ''' Gaat terug naar het vorige nummer.
    ''' </summary>
    Public Sub Vorige()
        ' _huidigNummer is not changed here. It follows once the control reports the transition to
        ' _wmp_PlayStateChange.
        _wmp.Ctlcontrols.previous()
    End Sub

    ''' <summary>
    ''' Gaat verder naar het volgende nummer.
    ''' </summary>
    Public Sub Volgende()
        ' As with Vorige, _huidigNummer and AnderItem are updated only through _wmp_PlayStateChange.
        _wmp.Ctlcontrols.next()
    End Sub

    ''' <summary>
    ''' Werpt een CD uit.
    ''' </summary>
    ''' <param name="stationIndex">De index van de CD-stationgever die de CD moet uitwerpen.</param>
    Public Sub CDUitwerpen(ByVal stationIndex As Integer)
        'Eerst vandaan stoppen (nodig voor formaten als AVI, DVD, enz...; bij CD is dit niet nodig)
        If _actief Then Gebruik = False
        'Werp de CD uit
        _wmp.cdromCollection.Item(stationIndex).eject()
    End Sub

#Region "WMP-Gebeurtenissen"
    'Bij verandering van de CD in een lezer
    Private Sub _wmp_CdromMediaChange(ByVal sender As Object, ByVal e As AxWMPLib._WMPOCXEvents_CdromMediaChangeEvent) Handles _wmp.CdromMediaChange
        ' This is raised for a media change in any drive, not only the selected one.
        RaiseEvent CDSpelerVeranderd()
    End Sub

    ''' <summary>
    ''' Bij statuswijziging van de speler.
    ''' </summary>
    Private Sub _wmp_PlayStateChange(ByVal sender As Object, ByVal e As AxWMPLib._WMPOCXEvents_PlayStateChangeEvent) Handles _wmp.PlayStateChange
        ' This reacts only while playing, when _plst is always set. AnderItem fires once for
        ' every playlist item identical to the current media.
        If _wmp.playState = WMPLib.WMPPlayState.wmppsTransitioning AndAlso _actief Then 'Wanneer er naar een andere item wordt gegaan
            'Bekijk waar de speler zich bevindt
            For loper As Integer = 0 To _plst.count - 1
                With _wmp.currentMedia
                    If .isIdentical(_plst(loper)) Then
                        'Lidobject instellen
                        _huidigNummer = loper
                        'Gebeurtenis uitlokken
                        RaiseEvent AnderItem()
                    End If
                End With
            Next
        End If
    End Sub
#End Region

#Region "Gebeurtenisbehandelaars"
    ''' <summary>
    ''' Verraderd dat het CD-speler opstartte.
    ''' </summary>
    Public Event StartCDSPeler()

    ''' <summary>
    ''' Verraderd dat het CD-speler stopte.
    ''' </summary>
    Public Event StopCDSPeler()

    ''' <summary>
    ''' Verraderd dat een ander nummer zich aan het afspelen is.
    ''' </summary>
    Public Event AnderItem()

    ''' <summary>
    ''' Verraderd dat een een andere CD ingestoken is in de player.
    ''' </summary>
    Public Event CDSpelerVeranderd()

#End Region

#Region "Structuren"
    ''' <summary>
    ''' Biedt informatie over een CD-station.
    ''' </summary>
    Public Structure CDStation
        ''' <summary>
        ''' This is a snapshot taken in KrijgStations. isCdAudio does not follow later disc
        ''' changes.
        ''' </summary>
        Private _naam As String
        Private _index As Integer
        Private _cd_audio As Boolean

        ''' <summary>
        ''' Maakt een nieuwe beschrijving van een CD-station.
        ''' </summary>
        ''' <param name="naam">De naam van de CD-stationgever.</param>
        ''' <param name="index">De index van het station.</param>
        ''' <param name="cdAudio">Of het station muzieknummers bevat.</param>
        Public Sub New(ByVal naam As String, ByVal index As Integer, ByVal cdAudio As Boolean)
            ' naam is the driveSpecifier string as returned by the control.
            _naam = naam
            _index = index
            _cd_audio = cdAudio
        End Sub

        ''' <summary>
        ''' Geeft de naam van de CD-stationgever terug
        ''' </summary>
        ''' <returns>Een string.</returns>
        Public ReadOnly Property Naam() As String
            Get
                Return _naam
            End Get
        End Property

        ''' <summary>
        ''' Geeft de index van het station terug.
        ''' </summary>
        ''' <returns>Een integer.</returns>
        Public ReadOnly Property Index() As Integer
            Get
                Return _index
            End Get
        End Property

        ''' <summary>
        ''' Geeft informatie over een CD-station.
        ''' </summary>
        ''' <value>Booleaanse waarde</value>
        ''' <returns>True: bevat muzieknummers. False: bevat geen muzieknummers.</returns>
        Public ReadOnly Property isCdAudio() As Boolean
            Get
                Return _cd_audio
            End Get
        End Property
    End Structure
#End Region

End Class
