Imports BeldeRex.Player.Engine

''' <summary>
''' The main window: it holds the player and its playlist, and joins the tray buttons, the LAN
''' server, the mini player and the other windows to them.
''' </summary>
Public Class FRMPlayer
    ''' <summary>
    ''' Language source for every text in the window; assigning it to this WithEvents field hooks
    ''' tl_NewFile, which sets all texts again when the language changes.
    ''' </summary>
    Private WithEvents tl As MLI.Languages
    Private WithEvents wmp As clPlayer
    Private WithEvents plst As PlayList
    ''' <summary>
    ''' Taken from wmp rather than made here, so the playlist and CD events handled below are those
    ''' of the player's own playlist and CD player.
    ''' </summary>
    Private WithEvents cdsp As cdSpeler
    Private WithEvents tc As Tray.TrayControl
    Private WithEvents vv As VideoViewer
    Private WithEvents lan As clsLan
    ''' <summary>
    ''' The stay-on-top setting; FRMPlayer_Load reads it once and vba_SettingChanged follows later
    ''' changes.
    ''' </summary>
    Private WithEvents vba As Settings.Setting
    ''' <summary>
    ''' Nothing while the playlist panel sits in the main window; set by PlaylistExtern and cleared
    ''' again in frmPlaylist_FormClosing.
    ''' </summary>
    Private WithEvents frmPlaylist As Form
    ''' <summary>
    ''' Nothing while no mini player is open; frmMini_FormClosed clears it.
    ''' </summary>
    Private WithEvents frmMini As FrmMiniPlayer

    ''' <summary>
    ''' Everything is made here and not in Load, because Startup may call OpenCD or OpenMSEPL on
    ''' the default instance before the window is shown.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' Loaded before it is handed to the field, so tl_NewFile does not run before the player exists.
        Dim taal As New MLI.Languages(My.Application.AppPad())
        ' The saved language name defaults to Nederlands; if setting it throws, Nederlands is
        ' loaded instead.
        Try
            taal.FromLanguageName(My.Application.instel("tl", "Nederlands").GetString)
        Catch ex As Exception
            taal.FromLanguageName("Nederlands")
        End Try
        tl = taal
        ' Needs tl set, because the replace rules read translated words from it.
        ZetRegels()

        ' The player is made before plst and cdsp, which are read from it, and before ZetTaal,
        ' which asks for its play state.
        wmp = New clPlayer(tl)
        wmp.Dock = DockStyle.Fill
        pnlSpeler.Controls.Add(wmp)
        ' Assigning these WithEvents fields hooks PlaylistVeranderd and cdsp_Veranderd, so list
        ' changes refill lvPlaylist from here on.
        plst = wmp.PlayList
        cdsp = wmp.CDSpeler

        ' The tray control is given the context menu cmsHoofd, whose items are handled here with
        ' the cm prefix.
        tc = New Tray.TrayControl(tl, cmsHoofd)
        ' Read before the VideoViewer is made, because the viewer is handed the same setting
        ' object.
        vba = My.Application.instel("vba", False)
        vv = New VideoViewer(wmp, tl, Icon, vba)
        lan = My.Application.lan
        ' Runs last, since it needs plst and wmp.
        ZetTaal()
    End Sub

#Region " Wat de andere vensters aanroepen "
    ''' <summary>
    ''' Adds the chosen files to the playlist and plays the first of them.
    ''' </summary>
    Public Sub Bladeren(ByVal owner As IWin32Window)
        ' Using disposes the dialog whether or not files were chosen.
        Using venster As New FrmUOpen
            venster.ZetTaal(tl)
            venster.OFD.Multiselect = True
            If venster.OFD.ShowDialog(owner) = DialogResult.OK Then
                plst.RijToevoegen(venster.OFD.FileNames)
                ' IndexOf finds the first entry with that path, so a file already in the list
                ' selects its earlier entry; a path that is not found gives -1.
                plst.SelectieIndex = Array.IndexOf(plst.GeefLijstArray(), venster.OFD.FileNames(0))
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Checked shows the playlist panel in a window of its own; closing that window brings it back.
    ''' </summary>
    Public Sub PlaylistExtern()
        ' The check mark is flipped first, so it already holds the new state when the branch below
        ' reads it.
        mnPlExtern.Checked = Not mnPlExtern.Checked
        If mnPlExtern.Checked Then
            ' A fresh window each time; it stays out of the taskbar and shares the main window's
            ' icon, and ZetTaal keeps its title in the current language.
            frmPlaylist = New Form With {.Text = tl.Value("plst"), .Icon = Icon, .Size = New Size(320, 400), .ShowInTaskbar = False}
            pnlPlaylist.Dock = DockStyle.Fill
            ' A control has one parent, so adding the panel here takes it out of the main window.
            frmPlaylist.Controls.Add(pnlPlaylist)
            frmPlaylist.Show(Me)
        ElseIf frmPlaylist IsNot Nothing Then
            ' Closing raises frmPlaylist_FormClosing, which docks the panel back and clears
            ' frmPlaylist.
            frmPlaylist.Close()
        End If
    End Sub

    ''' <summary>
    ''' FrmInstel reads sbic, sbb, msnb and sAStart; on OK they are stored here and applied.
    ''' </summary>
    Public Sub Instel(ByVal owner As IWin32Window)
        Using venster As New FrmInstel(tl, My.Application.lan, tc)
            If venster.ShowDialog(owner) = DialogResult.OK Then
                With My.Application.instel
                    .PutItem("sbic", venster.chkSysIW.Checked)
                    .PutItem("sbb", venster.chkSysBW.Checked)
                    .PutItem("msnb", venster.chkMNSysb.Checked)
                    .PutItem("sAStart", venster.chkAuStart.Checked)
                End With
                ' Applies sbb and sbic at once; msnb is read on each resize and sAStart only at
                ' Load.
                PasInstellingenToe()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Starts the CD in the drive named like "D:"; a drive that isn't there does nothing.
    ''' </summary>
    Public Sub OpenCD(ByVal station As String)
        ' KrijgIndex gives -1 for a name that matches no drive.
        Dim index As Integer = cdsp.KrijgIndex(station)
        If index = -1 Then Exit Sub
        ' A CD that already plays is stopped first, so the new drive's tracks are loaded.
        cdsp.Gebruik = False
        cdsp.SelecteerStation(index)
        ' Turning Gebruik back on starts the newly selected station.
        cdsp.Gebruik = True
    End Sub

    ''' <summary>
    ''' Opens a playlist file and plays its first item.
    ''' </summary>
    Public Sub OpenMSEPL(ByVal bestand As String)
        plst.PlayListOpenen(bestand)
        ' An empty playlist leaves the selection as it was.
        If plst.Aantal > 0 Then plst.SelectieIndex = 0
        ' Refilled here because the file may have been opened before Load, when nothing else has
        ' filled lvPlaylist yet.
        VulPlaylist()
    End Sub

    ''' <summary>
    ''' What a second start hands on: "cd" with a drive or "plst" with a playlist file.
    ''' </summary>
    Public Sub OpenTweede(ByVal soort As String, ByVal waarde As String)
        ' Any other kind is ignored.
        Select Case soort
            Case "cd" : OpenCD(waarde)
            Case "plst" : OpenMSEPL(waarde)
        End Select
    End Sub
#End Region

#Region " Taal en instellingen "
    ''' <summary>
    ''' %plst goes before %p, because the rules run in order and %p would otherwise eat it.
    ''' </summary>
    Private Sub ZetRegels()
        ' Old rules are removed first, so a language change replaces them instead of adding a
        ' second set.
        tl.RemoveAlleReplaceRules()
        ' %plst and %sysb take translated words, which is why tl_NewFile runs ZetRegels again.
        tl.AddReplaceRule("%plst", tl.Value("plst"))
        tl.AddReplaceRule("%sysb", tl.Value("sysb"))
        tl.AddReplaceRule("%p", My.Application.Info.Title)
        ' %e stands for "&" and %dp for ":".
        tl.AddReplaceRule("%e", "&")
        tl.AddReplaceRule("%dp", ":")
    End Sub

    Private Sub ZetTaal()
        ' Added to the texts of items that open a window or dialog.
        Dim drp As String = "..."
        Text = My.Application.Info.Title
        mnBestand.Text = tl.Value("bstnd") : mnAfspelen.Text = tl.Value("afsp") : mnBeeld.Text = tl.Value("bld")
        mnCD.Text = tl.Value("cd") : mnExtra.Text = tl.Value("extr") : mnHelp.Text = tl.Value("hlp")
        mnOpen.Text = tl.Value("bldn") & drp : mnURL.Text = tl.Value("uopen") & drp : mnAfsluiten.Text = tl.Value("afsl")
        mnStop.Text = tl.Value("stp") : mnVorige.Text = tl.Value("vrg") : mnVolgende.Text = tl.Value("vlg")
        mnShuffle.Text = tl.Value("shuf") : mnVolume.Text = tl.Value("vlme") & drp : mnEQ.Text = tl.Value("vlmzb") & drp
        mnPlExtern.Text = tl.Value("wgvn") : mnMini.Text = tl.Value("mini") : mnBovenaan.Text = tl.Value("abv")
        mnTaal.Text = tl.Value("tl") : mnInstel.Text = tl.Value("instel") & drp : mnOver.Text = tl.Value("over") & drp
        ' The tray menu copies the main menu's texts, and the toolbar below copies them too, so
        ' one translation serves all three.
        cmStop.Text = mnStop.Text : cmVorige.Text = mnVorige.Text : cmVolgende.Text = mnVolgende.Text
        cmHerstel.Text = tl.Value("hrstl") : cmAfsluiten.Text = mnAfsluiten.Text

        tsbOpen.Text = mnOpen.Text : tsbStop.Text = mnStop.Text : tsbVorige.Text = mnVorige.Text
        tsbVolgende.Text = mnVolgende.Text : tsbShuffle.Text = mnShuffle.Text : tsbVolume.Text = mnVolume.Text
        tsbPlaylist.Text = mnPlExtern.Text : tsbMini.Text = mnMini.Text
        tsbNieuw.Text = tl.Value("nwpl") : tsbToevoegen.Text = mnOpen.Text : tsbVerwijder.Text = tl.Value("verw")
        tsbOmhoog.Text = tl.Value("omh") : tsbOmlaag.Text = tl.Value("oml") : tsbPlOpenen.Text = tl.Value("plopn") & drp
        tsbPlOpslaan.Text = tl.Value("plops") & drp : tsbControleer.Text = tl.Value("plctr")
        chTitel.Text = tl.Value("titel") : chArtiest.Text = tl.Value("art") : chAlbum.Text = tl.Value("alb")
        ' The playlist gets the translated "obkd" text to use in its rows.
        plst.ZetOnbekend(tl.Value("obkd"))
        niHoofd.Text = My.Application.Info.Title
        ' Only when the playlist has its own window.
        If frmPlaylist IsNot Nothing Then frmPlaylist.Text = tl.Value("plst")
        ' The play/pause texts depend on both the language and the play state.
        SpeelStatusWeergeven()
    End Sub

    Private Sub tl_NewFile(ByVal sender As Object, ByVal e As BeldeRex.Events.NewLanguageEventArgs) Handles tl.NewFile
        ' ZetRegels runs first, so the %plst and %sysb rules hold the new language's words before
        ' the texts are set again.
        ZetRegels()
        ZetTaal()
        ' The rows are rebuilt because plst was handed a new "obkd" text.
        VulPlaylist()
    End Sub

    ''' <summary>
    ''' sbb shows the tray buttons and sbic the program's own tray icon; both default to shown.
    ''' </summary>
    Private Sub PasInstellingenToe()
        ' Both default to true, so without stored settings the tray buttons and tray icon are
        ' shown.
        tc.Knoppen(My.Application.instel("sbb", True).GetBoolean)
        niHoofd.Visible = My.Application.instel("sbic", True).GetBoolean
    End Sub

    Private Sub vba_SettingChanged(ByVal sender As Object, ByVal e As EventArgs) Handles vba.SettingChanged
        ' The check mark follows the window's state rather than the click.
        TopMost = vba.GetBoolean
        mnBovenaan.Checked = TopMost
    End Sub
#End Region

#Region " Venster "
    Private Sub FRMPlayer_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        niHoofd.Icon = Icon
        ' SettingChanged only covers later changes, so the starting value is applied here.
        TopMost = vba.GetBoolean
        mnBovenaan.Checked = TopMost
        PasInstellingenToe()
        ' The LAN server starts only when sAStart is set.
        If My.Application.instel("sAStart", False).GetBoolean Then lan.StartServer()
        VulPlaylist()
        ' The timer starts last, once the player, the settings and the list are in place.
        tmPlayer.Start()
    End Sub

    Private Sub FRMPlayer_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' The tray buttons and tray icon are removed when the window closes.
        tc.Knoppen(False)
        niHoofd.Visible = False
    End Sub

    ''' <summary>
    ''' With msnb a minimized window hides to the tray.
    ''' </summary>
    Private Sub FRMPlayer_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        ' Minimizing without msnb leaves the window in the taskbar as usual.
        If WindowState = FormWindowState.Minimized AndAlso My.Application.instel("msnb", False).GetBoolean Then Hide()
    End Sub

    ''' <summary>
    ''' The tray icon's double-click and the tray menu's restore item both bring the hidden or
    ''' minimized window back.
    ''' </summary>
    Private Sub Herstel(ByVal sender As Object, ByVal e As EventArgs) Handles niHoofd.DoubleClick, cmHerstel.Click
        Show()
        ' Show alone would leave a minimized window minimized, so the state is set to Normal
        ' before Activate brings it to the front.
        WindowState = FormWindowState.Normal
        Activate()
    End Sub

    ''' <summary>
    ''' Shows the player's text with its time, and lets the buttons follow the player as the mini
    ''' player's timer does.
    ''' </summary>
    Private Sub tmPlayer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmPlayer.Tick
        ' Each flag is read once per tick and shared by the toolbar, the main menu and the tray
        ' menu, so the three always agree.
        Dim volgende As Boolean = wmp.KanVolgende
        Dim vorige As Boolean = wmp.KanVorige
        tsbVolgende.Enabled = volgende : mnVolgende.Enabled = volgende : cmVolgende.Enabled = volgende
        tsbVorige.Enabled = vorige : mnVorige.Enabled = vorige : cmVorige.Enabled = vorige
        SpeelStatusWeergeven()
        tsbShuffle.Checked = plst.Shuffle : mnShuffle.Checked = plst.Shuffle
        tsbPlaylist.Checked = mnPlExtern.Checked
        tsbVolume.Image = If(wmp.Stil, My.Resources.Mute, My.Resources.MuteUit)
        ' While nothing is loaded the label shows the program title instead of the player's text.
        lblInfo.Text = If(wmp.IsPlayerGeladen, wmp.Info(True), My.Application.Info.Title)
    End Sub

    Private Sub SpeelStatusWeergeven()
        ' Only the playing state shows Pause; any other state shows Play.
        Dim spelend As Boolean = wmp.SpeelStatus = SpeelStatus.afspelend
        Dim tekst As String = tl.Value(If(spelend, "pze", "afsp"))
        Dim afbeelding As Image = If(spelend, My.Resources.Pauze, My.Resources.Afspelen)
        ' Play is always enabled; while playing, the button is enabled only if the player can
        ' pause. Example: playing with KanPauze False gives False OrElse False, so the button is
        ' disabled.
        tsbAfspPauze.Enabled = Not spelend OrElse wmp.KanPauze
        mnAfspPauze.Enabled = tsbAfspPauze.Enabled : cmAfspPauze.Enabled = tsbAfspPauze.Enabled
        tsbAfspPauze.Text = tekst : mnAfspPauze.Text = tekst : cmAfspPauze.Text = tekst
        tsbAfspPauze.Image = afbeelding : mnAfspPauze.Image = afbeelding : cmAfspPauze.Image = afbeelding
    End Sub
#End Region

#Region " Menu en werkbalk "
    Private Sub Openen(ByVal sender As Object, ByVal e As EventArgs) Handles mnOpen.Click, tsbOpen.Click, tsbToevoegen.Click
        Bladeren(Me)
    End Sub

    Private Sub mnURL_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnURL.Click
        ' OpenURL returns an empty string when no address is given, and nothing is opened then.
        Dim uri As String = FrmUOpen.OpenURL(Me, tl)
        If uri <> "" Then wmp.OpenURL(uri)
    End Sub

    Private Sub AfspelenPauze(ByVal sender As Object, ByVal e As EventArgs) Handles mnAfspPauze.Click, tsbAfspPauze.Click, cmAfspPauze.Click
        ' One button toggles: while playing it pauses, otherwise it plays.
        If wmp.SpeelStatus = SpeelStatus.afspelend Then
            wmp.Functie(clPlayer.Commandos.Pauze)
        Else
            wmp.Functie(clPlayer.Commandos.Afspelen)
        End If
    End Sub

    Private Sub Stoppen(ByVal sender As Object, ByVal e As EventArgs) Handles mnStop.Click, tsbStop.Click, cmStop.Click
        wmp.Functie(clPlayer.Commandos.Stoppen)
    End Sub

    Private Sub Vorige(ByVal sender As Object, ByVal e As EventArgs) Handles mnVorige.Click, tsbVorige.Click, cmVorige.Click
        wmp.Functie(clPlayer.Commandos.Vorige)
    End Sub

    Private Sub Volgende(ByVal sender As Object, ByVal e As EventArgs) Handles mnVolgende.Click, tsbVolgende.Click, cmVolgende.Click
        wmp.Functie(clPlayer.Commandos.Volgende)
    End Sub

    Private Sub Shuffle(ByVal sender As Object, ByVal e As EventArgs) Handles mnShuffle.Click, tsbShuffle.Click
        wmp.Functie(clPlayer.Commandos.Shuffle)
    End Sub

    Private Sub Volume(ByVal sender As Object, ByVal e As EventArgs) Handles mnVolume.Click, tsbVolume.Click
        ' The volume window opens at the mouse pointer, in screen coordinates.
        wmp.VolumeVenster(Me, Cursor.Position.X, Cursor.Position.Y)
    End Sub

    Private Sub mnEQ_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnEQ.Click
        ' Shown modeless and not disposed here; each click opens another equalizer window.
        Dim eq As New FrmEQ(tl, wmp)
        eq.Show(Me)
    End Sub

    Private Sub Extern(ByVal sender As Object, ByVal e As EventArgs) Handles mnPlExtern.Click, tsbPlaylist.Click
        PlaylistExtern()
    End Sub

    ''' <summary>
    ''' Runs both when PlaylistExtern closes the window and when the user closes it with its own
    ''' close box.
    ''' </summary>
    Private Sub frmPlaylist_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles frmPlaylist.FormClosing
        pnlPlaylist.Dock = DockStyle.Right
        Controls.Add(pnlPlaylist)
        ' Docking follows the z-order, so the panel takes lblInfo's place in it instead of the end
        ' where Add puts it.
        Controls.SetChildIndex(pnlPlaylist, Controls.GetChildIndex(lblInfo))
        ' Unchecked here too, because a close from the window's own close box does not pass
        ' through PlaylistExtern.
        mnPlExtern.Checked = False
        ' Nothing tells ZetTaal and PlaylistExtern that no separate window exists.
        frmPlaylist = Nothing
    End Sub

    ''' <summary>
    ''' The mini player takes the main window's place; the window comes back when it closes.
    ''' </summary>
    Private Sub MiniPlayer(ByVal sender As Object, ByVal e As EventArgs) Handles mnMini.Click, tsbMini.Click
        ' A new mini player each time; frmMini_FormClosed shows this window again.
        frmMini = New FrmMiniPlayer(wmp, Me, tl)
        Hide()
        frmMini.Show()
    End Sub

    Private Sub frmMini_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles frmMini.FormClosed
        frmMini = Nothing
        ' The main window may already be disposed when the mini player closes, and Show would
        ' throw on it then.
        If Not IsDisposed Then Show()
    End Sub

    ''' <summary>
    ''' One entry a drive; a drive with audio plays through OpenCD.
    ''' </summary>
    Private Sub mnCD_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs) Handles mnCD.DropDownOpening
        ' Rebuilt on every opening, so the list follows the drives and discs present at that
        ' moment.
        mnCD.DropDownItems.Clear()
        Dim stations = cdsp.KrijgStations()
        For Each station As cdSpeler.CDStation In stations
            Dim i As New ToolStripMenuItem(station.Naam, My.Resources.cdaudio, New EventHandler(AddressOf mnCDStation_Click))
            ' Only drives holding an audio CD can be clicked.
            i.Enabled = station.isCdAudio
            ' A drive is checked only while the CD player is in use and that drive is the current
            ' one.
            i.Checked = cdsp.Gebruik AndAlso cdsp.HuidigStationIndex = station.Index
            mnCD.DropDownItems.Add(i)
        Next
        mnCD.DropDownItems.Add(New ToolStripSeparator)
        Dim uitwerpen As New ToolStripMenuItem(tl.Value("uitw"), My.Resources.eject, New EventHandler(AddressOf mnUitwerpen_Click))
        ' Eject is disabled when there are no drives at all.
        uitwerpen.Enabled = stations.Count > 0
        mnCD.DropDownItems.Add(uitwerpen)
    End Sub

    Private Sub mnCDStation_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The item's text is the drive name, which OpenCD matches through KrijgIndex.
        OpenCD(DirectCast(sender, ToolStripItem).Text)
    End Sub

    Private Sub mnUitwerpen_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Ejects the drive last selected, which may differ from the one clicked in the list.
        cdsp.CDUitwerpen(cdsp.HuidigStationIndex)
    End Sub

    Private Sub mnBovenaan_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnBovenaan.Click
        ' Stores the toggled value; TopMost is not set here but follows vba through
        ' vba_SettingChanged.
        My.Application.instel.PutItem("vba", Not vba.GetBoolean)
    End Sub

    ''' <summary>
    ''' Rebuilt on every opening, as the mini player's language menu.
    ''' </summary>
    Private Sub mnTaal_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs) Handles mnTaal.DropDownOpening
        mnTaal.DropDownItems.Clear()
        For Each L As String In tl.getLanguagesCollection()
            Dim i As New ToolStripMenuItem(L, Nothing, New EventHandler(AddressOf mnTaal_Item_Click))
            ' The current language is checked.
            i.Checked = tl.Current = L
            mnTaal.DropDownItems.Add(i)
        Next
    End Sub

    Private Sub mnTaal_Item_Click(ByVal sender As Object, ByVal e As EventArgs)
        With DirectCast(sender, ToolStripItem)
            ' Loading the language raises NewFile, so tl_NewFile sets the texts again; the name is
            ' then stored for the next start.
            tl.FromLanguageName(.Text)
            My.Application.instel.PutItem("tl", .Text)
        End With
    End Sub

    Private Sub mnInstel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnInstel.Click
        Instel(Me)
    End Sub

    Private Sub mnOver_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnOver.Click
        Using infoVenster As New FrmOver(tl)
            infoVenster.ShowDialog(Me)
        End Using
    End Sub

    Private Sub Afsluiten(ByVal sender As Object, ByVal e As EventArgs) Handles mnAfsluiten.Click, cmAfsluiten.Click
        ' Close raises FormClosing, which removes the tray buttons and icon.
        Close()
    End Sub
#End Region

#Region " Playlist "
    ''' <summary>
    ''' While the CD plays it lists the CD's tracks with the playing one selected.
    ''' </summary>
    Private Sub VulPlaylist()
        lvPlaylist.Items.Clear()
        If cdsp.Gebruik Then
            For Each nummer As String In cdsp.KrijgPlaylist()
                ' After Add the new row's index is Count - 1, so only the playing track is
                ' selected; with HuidigItemIndex 2 the third row is selected.
                lvPlaylist.Items.Add(nummer).Selected = lvPlaylist.Items.Count - 1 = cdsp.HuidigItemIndex
            Next
        Else
            ' Rows come ready-made from plst, which is given the player's current item.
            For Each item As ListViewItem In plst.MaakListViewItems(wmp.Huidig)
                lvPlaylist.Items.Add(item)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Any change to the playlist, its current item or its use rebuilds the whole list.
    ''' </summary>
    Private Sub PlaylistVeranderd(ByVal sender As Object, ByVal e As EventArgs) Handles plst.PlayListVeranderd, plst.AnderItem, plst.GebruikVeranderd
        VulPlaylist()
    End Sub

    Private Sub cdsp_Veranderd() Handles cdsp.AnderItem, cdsp.StopCDSPeler, cdsp.CDSpelerVeranderd
        VulPlaylist()
    End Sub

    ''' <summary>
    ''' Only the first selected row counts; -1 means none.
    ''' </summary>
    Private Function GeselecteerdeIndex() As Integer
        If lvPlaylist.SelectedItems.Count = 0 Then Return -1
        Return lvPlaylist.SelectedItems(0).Index
    End Function

    Private Sub lvPlaylist_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lvPlaylist.DoubleClick
        Dim index As Integer = GeselecteerdeIndex()
        If index = -1 Then Exit Sub
        ' In CD mode a row index is a track number; otherwise it is the playlist index, and
        ' setting SelectieIndex plays that item.
        If cdsp.Gebruik Then
            cdsp.StartAfspelen(index)
        Else
            plst.SelectieIndex = index
        End If
    End Sub

    Private Sub tsbNieuw_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbNieuw.Click
        plst.NieuwePlaylist()
    End Sub

    Private Sub tsbVerwijder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbVerwijder.Click
        Dim index As Integer = GeselecteerdeIndex()
        ' While the CD is in use the rows are CD tracks, so nothing is removed from the playlist.
        If index <> -1 AndAlso Not cdsp.Gebruik Then plst.Verwijder(index)
    End Sub

    Private Sub Verplaatsen(ByVal sender As Object, ByVal e As EventArgs) Handles tsbOmhoog.Click, tsbOmlaag.Click
        Dim index As Integer = GeselecteerdeIndex()
        If index = -1 OrElse cdsp.Gebruik Then Exit Sub
        ' The move returns the item's new index, which is selected again after the rebuild because
        ' VulPlaylist clears the list.
        index = If(sender Is tsbOmhoog, plst.BeweegOmhoog(index), plst.BeweegOmlaag(index))
        VulPlaylist()
        lvPlaylist.Items(index).Selected = True
    End Sub

    Private Function PlaylistFilter() As String
        ' For example "Playlist (*.msepl)|*.msepl": the text before the bar is shown and the
        ' pattern after it filters the files.
        Return tl.Value("plst") & " (*.msepl)|*.msepl"
    End Function

    Private Sub tsbPlOpenen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbPlOpenen.Click
        Using ofd As New OpenFileDialog With {.Filter = PlaylistFilter()}
            If ofd.ShowDialog(Me) = DialogResult.OK Then
                ' Unlike OpenMSEPL, no item is selected here, so opening a list does not start it.
                plst.PlayListOpenen(ofd.FileName)
                VulPlaylist()
            End If
        End Using
    End Sub

    Private Sub tsbPlOpslaan_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbPlOpslaan.Click
        Using sfd As New SaveFileDialog With {.Filter = PlaylistFilter()}
            If sfd.ShowDialog(Me) = DialogResult.OK Then plst.PlayListOpslaan(sfd.FileName)
        End Using
    End Sub

    Private Sub tsbControleer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbControleer.Click
        plst.ControleerPlaylist()
    End Sub
#End Region

#Region " Speler, tray en LAN "
    Private Sub wmp_VideoGestart(ByVal sender As Object, ByVal e As EventArgs) Handles wmp.VideoGestart
        ' When playback of video starts, the viewer is asked to show it.
        vv.VideoWeergeven()
    End Sub

    Private Sub tc_CommandoUitvoeren(ByVal sender As Object, ByVal commando As Tray.CommandoEventArgs) Handles tc.CommandoUitvoeren
        ' Tray commands are already player commands and pass through unchanged.
        wmp.Functie(commando.Commando)
    End Sub

    ''' <summary>
    ''' Raised on the server's thread, so the command runs on the window's thread.
    ''' </summary>
    Private Sub lan_Commando(ByVal cmd As clsLan.functies) Handles lan.Commando
        ' Only these five LAN functions map to player commands; any other is dropped.
        Dim commando As clPlayer.Commandos
        Select Case cmd
            Case clsLan.functies.afspelen : commando = clPlayer.Commandos.Afspelen
            Case clsLan.functies.pauze : commando = clPlayer.Commandos.Pauze
            Case clsLan.functies.stop : commando = clPlayer.Commandos.Stoppen
            Case clsLan.functies.vorige : commando = clPlayer.Commandos.Vorige
            Case clsLan.functies.volgende : commando = clPlayer.Commandos.Volgende
            Case Else : Exit Sub
        End Select
        ' BeginInvoke queues the call on the window's thread and returns without waiting; the
        ' chosen command travels with the lambda.
        BeginInvoke(New Action(Sub() wmp.Functie(commando)))
    End Sub
#End Region

End Class
