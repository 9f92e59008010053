Imports WMPLib
Imports BeldeRex.MLI
Imports BeldeRex.Player.Engine.Events
Imports BeldeRex.Player.Engine.MSN

''' <summary>
''' Mediaspeler
''' </summary>
Public Class clPlayer
    Inherits ContainerControl

#Region " Declaraties "
    Private WithEvents wmp As AxWMPLib.AxWindowsMediaPlayer
    Private WithEvents tl As Languages
    Private WithEvents plst As PlayList
    Private WithEvents tm As Timer
    Private WithEvents frVC As FrmVC
    Private WithEvents cdsp As cdSpeler
    ''' <summary>
    ''' Last results of KanVorige and KanVolgende. Each read of those properties recomputes and
    ''' overwrites them.
    ''' </summary>
    Private _kvor, _kvol As Boolean
    ''' <summary>
    ''' Set after a track ended and the playlist advanced. The 100 ms timer then calls Afspelen
    ''' until playback runs. Any Functie call clears it again.
    ''' </summary>
    Private _volgendeAfspelen As Boolean

#End Region


    ''' <summary>
    ''' Sets the messenger status when a track opens and clears it on end, stop and dispose.
    ''' </summary>
    Private _msn As MSNMuziekInfo

#Region " Klasse "
    ''' <summary>
    ''' Initialiseerd een nieuwe mediaspeler.
    ''' </summary>
    ''' <param name="tl">De talencontrole, gebruikt om een juist bericht te genereren.</param>
    Public Sub New(ByVal tl As Languages)

        MyBase.New()

        _volgendeAfspelen = False
        _msn = New MSNMuziekInfo

        ' Must run before cdSpeler is built below, because cdSpeler receives the wmp instance
        ' created here.
        InitMediaspeler()

        Me.tl = tl
        Me.plst = New PlayList
        Me.cdsp = New cdSpeler(wmp, tl)

    End Sub
    ''' <summary>
    ''' Schijf de Player.
    ''' </summary>
    Sub Dispose()

        ' The timer goes first because tm_Tick reads wmp.playState.
        Me.tm.Dispose()
        Me.wmp.Dispose()
        MyBase.Dispose()

    End Sub
    ''' <summary>
    ''' Geeft aan of er naar een volgende nummer mogelijk is.
    ''' </summary>
    Public ReadOnly Property KanVolgende() As Boolean
        Get
            ' The CD player is the source while its Gebruik flag is set, otherwise the
            ' playlist.
            If cdsp.Gebruik = False Then
                _kvol = Me.plst.KanVolgende
            Else
                _kvol = Me.cdsp.KanVolgende
            End If
            Return _kvol
        End Get
    End Property
    ''' <summary>
    ''' Geeft aan of er naar een vorig nummer mogelijk is.
    ''' </summary>
    Public ReadOnly Property KanVorige() As Boolean
        Get
            If cdsp.Gebruik = False Then
                _kvor = Me.plst.KanVorige
            Else
                _kvor = Me.cdsp.KanVorige
            End If
            Return _kvor
        End Get
    End Property
    ''' <summary>
    ''' Geeft aan of een nummer gepauzeerd kan worden.
    ''' </summary>
    Public ReadOnly Property KanPauze() As Boolean
        Get
            ' Pause is offered only for local files or when no protocol is reported yet, so
            ' web streams return False.
            If LCase(wmp.network.sourceProtocol) = "file" Or wmp.network.sourceProtocol = "" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' Opent een nummer.
    ''' </summary>
    ''' <param name="bestand">Een string met de locatie van de te openen file.</param>
    ''' <param name="playlist">Geeft aan of het bestand uit de lijst met nummers afkomstig is.</param>
    Public Sub OpenBestand(ByVal bestand As String, Optional ByVal playlist As Boolean = False)

        Try
            ' Set before any checks, so the playlist flag changes even when the file is
            ' rejected or fails to open.
            Me.plst.Gebruik = playlist

            ' Only drive-letter paths such as "C:\a.mp3" and, on a machine without drive
            ' letters, paths from the root such as "/a.mp3" are opened. Anything else returns
            ' without error or change.
            If Strings.Right(Strings.Left(bestand, 2), 1) = ":" Or bestand.StartsWith("/") Then

                ' The extension is the last three characters, so a name ending in ".flac"
                ' gives "lac" and is rejected.
                Dim ext As String = LCase(Strings.Right(bestand, 3))

                Select Case ext
                    Case "mp3", "wma", "wav", "mid"
                        wmp.currentMedia = wmp.newMedia(bestand)


                    Case "mpg", "avi", "wmv"
                        wmp.currentMedia = wmp.newMedia(bestand)
                        RaiseEvent VideoGestart(Me, New System.EventArgs)

                    Case Else
                        ' This message never reaches the caller: the Catch below replaces
                        ' every exception with one generic message.
                        Throw New Exception("Bestand wordt niet ondersteund.")
                End Select

            End If

        Catch
            Throw New Exception("Bestand kan niet worden geopend.")
        End Try

    End Sub
    ''' <summary>
    ''' Opent een webadres.
    ''' </summary>
    ''' <param name="URL">Een string met de te openen URL.</param>
    Public Sub OpenURL(ByVal URL As String)

        Try
            ' Errors are swallowed. When the assignment throws, the playlist flag is left
            ' unchanged.
            wmp.URL = URL

            Me.plst.Gebruik = False
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Voert een bepaalde functie uit.
    ''' </summary>
    ''' <param name="Com"></param>
    Public Sub Functie(ByVal Com As Commandos)
        Try

            Select Case Com
                Case Commandos.Afspelen

                    ' Not applies to the whole comparison, so this reads "no URL loaded and
                    ' the playlist has entries". In that case the first entry is selected
                    ' instead of calling play.
                    If Not Me.wmp.URL <> "" AndAlso Me.plst.Aantal > 0 Then
                        Me.plst.SelectieIndex = 0
                    Else
                        Me.wmp.Ctlcontrols.play()
                    End If

                Case Commandos.Pauze

                    Me.wmp.Ctlcontrols.pause()

                Case Commandos.Stoppen

                    Me.wmp.Ctlcontrols.stop()

                Case Commandos.Volgende

                    ' The playlist takes precedence over the CD when both flags are set. With
                    ' neither set the command does nothing.
                    If plst.Gebruik Then
                        Me.plst.Volgende()
                    ElseIf cdsp.Gebruik Then
                        Me.cdsp.Volgende()
                    End If

                Case Commandos.Vorige

                    If plst.Gebruik Then
                        Me.plst.Vorige()
                    ElseIf cdsp.Gebruik Then
                        Me.cdsp.Vorige()
                    End If

                Case Commandos.Shuffle

                    If Not Me.plst.Shuffle Then
                        Me.plst.Shuffle = True
                    Else
                        Me.plst.Shuffle = False
                    End If

            End Select

            ' Clears the auto-play flag after every command. If a command throws first, the
            ' flag stays set and the timer tries again on its next tick.
            _volgendeAfspelen = False

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Toon een volumevenster.
    ''' </summary>
    ''' <param name="owner">Het overliggende venster.</param>
    ''' <param name="x">De x-coordinaat van het volumevenster.</param>
    ''' <param name="y">De y-coordinaat van het volumevenster.</param>
    Public Sub VolumeVenster(ByVal owner As Form, ByVal x As Integer, ByVal y As Integer)

        ' Each call creates a new window. Reassigning the WithEvents field means only this
        ' newest window's events are handled, so an earlier window is closed first.
        If Me.frVC IsNot Nothing AndAlso Not Me.frVC.IsDisposed Then Me.frVC.Close()
        Me.frVC = New FrmVC(Me.tl)

        ' The initial volume and mute values are seeded between setting doeniets on and off.
        ' Keep any new seeding inside this bracket.
        Me.frVC.doeniets = True
        ' Matches the owner's topmost state so the window can appear above a topmost owner.
        Me.frVC.TopMost = owner.TopMost
        Me.frVC.Location = New Point(x, y)
        Me.frVC.waarde = Volume
        Me.frVC.stil = Stil
        Me.frVC.doeniets = False

        Me.frVC.Show()

    End Sub
#End Region

#Region " Eigenschappen "
    ''' <summary>
    ''' Geeft een string met het huidige bestand.
    ''' </summary>
    Public ReadOnly Property Huidig() As String
        Get
            Return Me.wmp.URL
        End Get
    End Property

    ''' <summary>
    ''' Geeft de huidige speelstatus terug.
    ''' </summary>
    Public ReadOnly Property SpeelStatus() As SpeelStatus
        Get
            Return Me.wmp.playState
        End Get
    End Property

    ''' <summary>
    ''' Geeft het mediaspeler element terug.
    ''' </summary>
    Friend ReadOnly Property MediaPlayer() As AxWMPLib.AxWindowsMediaPlayer
        Get
            Return Me.wmp
        End Get
    End Property

    ''' <summary>
    ''' Geeft het aantal seconden terug van het huidige bestand.
    ''' </summary>
    Public ReadOnly Property LengteNummer() As Double
        Get
            Return Me.wmp.currentMedia.duration
        End Get
    End Property

    ''' <summary>
    ''' Geeft de lengte van het huidige bestand terug. (mm:ss).
    ''' </summary>
    Public ReadOnly Property LengteNummerString() As String
        Get
            Try
                Return Me.wmp.currentMedia.durationString
            Catch ex As Exception
                Return "00:00"
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Geeft de playlist terug.
    ''' </summary>
    Public ReadOnly Property PlayList() As PlayList
        Get
            Return Me.plst
        End Get
    End Property

    ''' <summary>
    ''' Geeft het cdSpeler element terug.
    ''' </summary>
    Public ReadOnly Property CDSpeler() As cdSpeler
        Get
            Return Me.cdsp
        End Get
    End Property

    ''' <summary>
    ''' Geeft een string terug met de huidige positie in het bestand. (mm:ss)
    ''' </summary>
    Public ReadOnly Property HuidigePositieString() As String
        Get

            Try
                Dim positie As String = Me.wmp.Ctlcontrols.currentPositionString

                ' An empty position string is treated as a failure so callers get "00:00".
                If positie = "" Then Throw New Exception

                Return positie
            Catch ex As Exception
                Return "00:00"
            End Try

        End Get
    End Property
    ''' <summary>
    ''' Geeft het percentiel van het balans terug.
    ''' </summary>
    Public ReadOnly Property BalansString() As String
        Get
            Dim bal As Integer = Me.Balans

            ' Balance runs from -100 (left) to 100 (right). For example, -30 gives "30% " plus
            ' the left text, and 25 gives "25%  " plus the right text.
            Select Case bal
                Case Is = 0
                    Return tl.Value("gecent")
                Case Is < 0
                    Return (0 - bal) & "% " & tl.Value("blinks")
                Case Is > 0
                    Return bal & "%  " & tl.Value("brechts")
                Case Else
                    Return ""
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Geeft een clInfo object terug met informatie over een bestand.
    ''' </summary>
    Public ReadOnly Property Informatie() As clInfo
        Get
            Dim tmp As New clInfo
            Dim bestand, t As String

            bestand = Me.wmp.URL
            t = ""

            tmp.Bestand = bestand
            tmp.Titel = wmp.currentMedia.getItemInfo("name")
            tmp.Artiest = wmp.currentMedia.getItemInfo("artist")
            tmp.Album = wmp.currentMedia.getItemInfo("album")
            Try
                ' Converts bits per second to Kbps, for example "128000" becomes 128. A
                ' missing or non-numeric value gives -1.
                tmp.Bitrate = CInt(CInt(wmp.currentMedia.getItemInfo("bitrate")) / 1000)
            Catch
                tmp.Bitrate = -1
            End Try

            ' Without a language object, empty fields stay empty instead of getting the
            ' placeholder text.
            If Not tl Is Nothing Then t = tl.Value("obkd")

            If tmp.Titel = "" Then tmp.Titel = t
            If tmp.Artiest = "" Then tmp.Artiest = t
            If tmp.Album = "" Then tmp.Album = t

            Return tmp
        End Get
    End Property
    ''' <summary>
    ''' Geeft aan of er een verbonden aan een perifiraal apparaat.
    ''' </summary>
    Public ReadOnly Property IsPlayerGeladen() As Boolean
        Get
            ' Only the "playlist open, no media" state counts as not loaded. Every other open
            ' state returns True.
            If Me.wmp.openState = WMPOpenState.wmposPlaylistOpenNoMedia Then
                Return False
            End If

            Return True
        End Get
    End Property

#Region " Properties "
    ''' <summary>
    ''' Stelt het volume in, of haalt dit op.
    ''' </summary>
    Public Property Volume() As Integer
        Get
            Return wmp.settings.volume
        End Get
        Set(ByVal Value As Integer)
            Dim nieuwVolume As Integer

            ' Clamps to 0..100, so -5 gives 0 and 150 gives 100. The event carries the clamped
            ' value and fires even when nothing changed.
            If Value < 1 Then
                nieuwVolume = 0
            ElseIf Value >= 100 Then
                nieuwVolume = 100
            Else
                nieuwVolume = Value
            End If

            Me.wmp.settings.volume = nieuwVolume

            RaiseEvent AnderVolume(Me, New NieuwVolumeEventArgs(nieuwVolume))

        End Set

    End Property
    ''' <summary>
    ''' Stelt het balaans in, of haalt dit op.
    ''' </summary>
    Public Property Balans() As Integer
        Get
            Return wmp.settings.balance
        End Get
        Set(ByVal Value As Integer)
            ' Passed through without a range check.
            wmp.settings.balance = Value
        End Set
    End Property
    ''' <summary>
    ''' Stelt de stil-modus in, of haalt dit op.
    ''' </summary>
    Public Property Stil() As Boolean
        Get
            Return wmp.settings.mute
        End Get
        Set(ByVal Value As Boolean)
            wmp.settings.mute = Value
        End Set
    End Property
    ''' <summary>
    ''' Stelt de huidige positie in, of haalt dit op.
    ''' </summary>
    Public Property HuidigePositie() As Double
        Get
            Return wmp.Ctlcontrols.currentPosition
        End Get
        Set(ByVal Value As Double)
            wmp.Ctlcontrols.currentPosition = Value
        End Set
    End Property
    ''' <summary>
    ''' Stelt de automatische afspeel-modus in, of haalt dit op.
    ''' </summary>
    Public Property AutomatischAfspelen() As Boolean
        Get
            Return Me.wmp.settings.autoStart
        End Get
        Set(ByVal Value As Boolean)
            wmp.settings.autoStart = Value
        End Set
    End Property

    ''' <summary>
    ''' Geeft een string met informatie over het huidige nummer terug.
    ''' </summary>
    Public Function Info(Optional ByVal tijdw As Boolean = False, Optional ByVal over As Boolean = False, Optional ByVal sbitrate As Boolean = True, Optional ByVal AlbumW As Boolean = True) As String
        ' Returned when no branch builds a text.
        Dim m As String = My.Application.Info.Title

        Try
            Dim inf As clInfo = Me.Informatie
            Dim lBuff() As String
            Dim titel, artiest, album, tijd As String
            Dim bitrate As Integer

            ' CD tracks never show a bitrate.
            If Me.cdsp.Gebruik = True Then
                sbitrate = False
            End If

            titel = inf.Titel
            artiest = inf.Artiest
            album = inf.Album
            bitrate = inf.Bitrate
            tijd = wmp.Ctlcontrols.currentPositionString

            If tijd = "" Then tijd = "00:00"

            ' With time, the layout is "Titel - Artiest (128 Kbps)", a new line, then "Album
            ' (01:23)". Without time, the album goes on its own line and no time is shown.
            If tijdw = True Then

                If AlbumW = False Then
                    album = ""
                Else
                    album = album & " "
                End If

                ' Shows the remaining time instead of the position.
                If over = True Then tijd = TijdOver()

                If sbitrate = True Then
                    lBuff = New String() {titel, " - ", artiest, " (", CStr(bitrate), " Kbps)" + vbNewLine, album, "(", tijd, ")"}
                    m = String.Concat(lBuff)
                Else
                    lBuff = New String() {titel, " - ", artiest, vbNewLine, album, "(", tijd, ")"}
                    m = String.Concat(lBuff)
                End If

            Else

                If AlbumW = False Then
                    album = ""
                Else
                    album = vbNewLine & album
                End If

                If sbitrate = True Then
                    lBuff = New String() {titel, " - ", artiest, " (", CStr(bitrate), " Kbps)", album}
                    m = String.Concat(lBuff)
                Else
                    m = titel + " - " + artiest + album
                End If

            End If

            Return m

        Catch ex As NullReferenceException
            Return tl.Value("ophbds")
        Catch
            Return My.Application.Info.Title
        End Try

    End Function
    ''' <summary>
    ''' Geeft de resterende tijd tot het eind van het nummer terug. (mm:ss)
    ''' </summary>
    Public Function TijdOver() As String
        Try
            ' Example: duration 200.4 and position 50 give 150.4. CLng rounds this to 150, so
            ' m = 2 and s = 30.4, which rounds to 30, giving "02:30".
            Dim over As Double = wmp.currentMedia.duration - wmp.Ctlcontrols.currentPosition
            Dim m As Double = CLng(over) \ 60
            Dim s As Double = over - (m * 60)

            s = Math.Round(s, 0)

            ' A position past the end gives a negative remainder, which returns "00:00".
            If s < 0 Then Throw New Exception()

            Dim t As String = Format(m, "00") & ":" & Format(s, "00")

            If t = "" Then Throw New Exception()

            Return t
        Catch ex As Exception
            Return "00:00"
        End Try
    End Function
    ''' <summary>
    ''' Geeft de het aantal seconden tot bet eind van het nummer terug.
    ''' </summary>
    Public Function SecondenOver() As Integer
        ' CInt rounds to the nearest whole second.
        Return CInt(wmp.currentMedia.duration - wmp.Ctlcontrols.currentPosition)
    End Function
#End Region

#End Region

#Region " Events "
    Public Event AnderNummer(ByVal sender As Object, ByVal e As AnderNummerEventArgs)
    Public Event AnderVolume(ByVal sender As Object, ByVal e As NieuwVolumeEventArgs)
    Public Event AndereSpeelStatus(ByVal sender As Object, ByVal e As AndereSpeelStatusEventArgs)
    Public Event VideoGestart(ByVal sender As Object, ByVal e As EventArgs)

#End Region

#Region " Kale Eventhandler "
    Private Sub wmp_OpenStateChange(ByVal sender As Object, ByVal e As AxWMPLib._WMPOCXEvents_OpenStateChangeEvent) Handles wmp.OpenStateChange
        ' Fires only once the media is fully open, so the tag reads in clPlayer_AnderNummer
        ' see the new track.
        If Me.wmp.openState = WMPOpenState.wmposMediaOpen Then
            RaiseEvent AnderNummer(Me, New AnderNummerEventArgs(wmp.URL))
        End If
    End Sub
#End Region

#Region " Dikke Eventhandler "
    Private Sub InitMediaspeler()

        Me.wmp = New AxWMPLib.AxWindowsMediaPlayer
        Me.wmp.BeginInit()

        ' The player is docked to fill this control.
        Controls.Add(Me.wmp)

        Me.wmp.IsAccessible = False
        Me.wmp.Dock = DockStyle.Fill

        Me.tm = New Timer
        ' Polls every 100 ms for the auto-play flag set when a track ends.
        Me.tm.Interval = 100
        Me.tm.Start()

    End Sub
    Private Sub plst_AnderItem(ByVal sender As Object, ByVal e As AnderNummerEventArgs) Handles plst.AnderItem

        ' The CD mode is switched off only after the file has been opened as a playlist item.
        OpenBestand(e.Bestand, True)
        cdsp.Gebruik = False

    End Sub
    Private Sub plst_EindVanLijst(ByVal sender As Object, ByVal e As EventArgs) Handles plst.EindVanLijst
        _kvol = False
    End Sub
    Private Sub wmp_PlayStateChange(ByVal sender As Object, ByVal e As AxWMPLib._WMPOCXEvents_PlayStateChangeEvent) Handles wmp.PlayStateChange

        If Me.wmp.playState = WMPPlayState.wmppsMediaEnded Then
            ' Functie clears _volgendeAfspelen, so the flag must be set after the call, not before.
            If plst.Gebruik = True And KanVolgende = True Then
                Me.Functie(Commandos.Volgende)
                _volgendeAfspelen = True
            End If
            ' The status is cleared on end and stop, but not on pause.
            _msn.wisMuziekInfo()
        ElseIf Me.wmp.playState = WMPPlayState.wmppsStopped Then
            _msn.wisMuziekInfo()
        End If

        ' The sender passed on is the media player control, not this player.
        RaiseEvent AndereSpeelStatus(sender, New AndereSpeelStatusEventArgs(Me.wmp.playState))

    End Sub
    Private Sub tm_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tm.Tick
        If Me.wmp.playState <> WMPPlayState.wmppsPlaying AndAlso _volgendeAfspelen = True AndAlso plst.Gebruik = True Then
            Me.Functie(Commandos.Afspelen)
        End If

    End Sub
    Private Sub clPlayer_AnderNummer(ByVal sender As Object, ByVal e As AnderNummerEventArgs) Handles Me.AnderNummer
        Dim titel, artiest As String

        ' Reads "title", while Informatie reads "name" for the same field.
        titel = wmp.currentMedia.getItemInfo("title")
        artiest = wmp.currentMedia.getItemInfo("artist")

        _msn.ZetMuziekInfo(titel, artiest)
    End Sub
    Private Sub clPlayer_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

        _msn.wisMuziekInfo()
        ' Also when the control is disposed with its form, the timer must not read the player.
        Me.tm.Dispose()

    End Sub
    ' vc nieuwe Waarde
    Private Sub frVC_NieuweWaarde(ByVal waarde As Integer) Handles frVC.NieuweWaarde

        ' Written directly, so the 0..100 clamp in the Volume setter does not apply here.
        wmp.settings.volume = waarde
        RaiseEvent AnderVolume(Me, New NieuwVolumeEventArgs(waarde))

    End Sub
    ' vc stil aan/uit
    Private Sub frVC_StilAanUit(ByVal waarde As Boolean) Handles frVC.StilAanUit

        wmp.settings.mute = waarde
        ' Mute changes report the current volume unchanged, so listeners can refresh their
        ' display.
        RaiseEvent AnderVolume(Me, New NieuwVolumeEventArgs(Volume))

    End Sub
    Private Sub cdsp_StartCDSPeler() Handles cdsp.StartCDSPeler
        ' The CD and the playlist exclude each other: starting the CD turns the playlist off,
        ' and a playlist item turns the CD off.
        Me.plst.Gebruik = False
    End Sub
    Private Sub plst_ShuffleVeranderd(ByVal sender As Object, ByVal e As NieuwGebruikEventArgs) Handles plst.ShuffleVeranderd

        ' Turning shuffle off stops playback.
        If e.NieuwGebruik = False Then
            Functie(Commandos.Stoppen)
        End If

    End Sub
#End Region

#Region " Enumeraties "
    Public Enum Commandos
        Afspelen
        Pauze
        Stoppen
        Vorige
        Volgende
        Shuffle
    End Enum

#End Region

End Class
