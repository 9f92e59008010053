' A small toolbar window that shows and controls a player engine it shares with a host form. The
' constructor receives the engine, the host form and the language object. A timer then polls the
' engine to refresh button states, the time label, the mute icon and the track info. Button clicks
' pass commands to the engine or call methods on the host. The play/pause button follows the
' engine's play-state event, captions are rebuilt by ZetTaal on each language change, and the
' window position is restored from and saved to application settings under "kleinL" and "kleinT".
Imports System.ComponentModel
Imports BeldeRex.Settings
Imports BeldeRex.Events
Imports BeldeRex.Player.Engine

Public Class FrmMiniPlayer
    ''' <summary>
    ''' Declared WithEvents so wmp_AndereSpeelStatus receives play-state changes; the instance comes
    ''' from the constructor and is shared with the host.
    ''' </summary>
    Private WithEvents wmp As clPlayer
    Private host As FRMPlayer
    ''' <summary>
    ''' Starts False, so the time label shows the current position until the user switches it.
    ''' </summary>
    Private _resterendeTijd As Boolean = False
    ''' <summary>
    ''' Declared WithEvents so tl_NewFile can re-apply all captions when the language object raises
    ''' NewFile.
    ''' </summary>
    Private WithEvents tl As MLI.Languages

    ''' <summary>
    ''' Load and the timer use wmp, host and tl directly, so none of them may be Nothing.
    ''' </summary>
    Public Sub New(ByVal wmp As clPlayer, ByVal host As FRMPlayer, ByVal tl As MLI.Languages)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.wmp = wmp
        Me.host = host
        Me.tl = tl

    End Sub

    Private Sub ZetTaal()
        ' The translated "plst" text is read before the rules are added because it becomes the
        ' replacement for the %plst placeholder in other strings.
        Dim pl_txt As String = tl.Value("plst")
        Dim tav As String = "&"
        Dim drp As String = "..."
        Dim reps As New ObjectModel.Collection(Of MLI.ReplaceRule) From {New MLI.ReplaceRule("%plst", pl_txt), New MLI.ReplaceRule("%e", tav), New MLI.ReplaceRule("%dp", ":")}
        ' The rules are registered before any caption is read, so %plst, %e and %dp in later
        ' strings are already substituted.
        tl.AddReplaceRules(reps)

        'WerkbalkItems
        TSBOpen.Text = tl.Value("opb")
        TlSCMnBlader.Text = tl.Value("bldn") & drp
        TlSCMnURLOpenen.Text = tl.Value("uopen") & drp

        ' Menu captions that open a dialog get "..." appended; the "afsp" caption set just below
        ' is later replaced by SpeelStatus to match the play state.
        TSBPlaylist.Text = tl.Value("wgvn")

        TSBAfspPauze.Text = tl.Value("afsp")
        TSBStop.Text = tl.Value("stp")
        TSBVorige.Text = tl.Value("vrg")
        TSBVolgende.Text = tl.Value("vlg")
        TSBVolume.Text = tl.Value("vlme")
        TSBSluit.Text = tl.Value("slt")
        mnInstel.Text = tl.Value("instel") & drp
        mnOver.Text = tl.Value("over") & drp
        mnTaal.Text = tl.Value("tl")
        mnAfsl.Text = tl.Value("afsl")
    End Sub

    ''' <summary>
    ''' Runs for as long as the timer runs and polls the engine, because only the play/pause button
    ''' is driven by an engine event.
    ''' </summary>
    Private Sub tmPlayer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmPlayer.Tick
        TSBVolgende.Enabled = wmp.KanVolgende
        TSBVorige.Enabled = wmp.KanVorige
        ' While playing, the button is enabled only if the engine can pause. In every other state
        ' it stays enabled so playback can be started.
        If wmp.SpeelStatus = Engine.SpeelStatus.afspelend Then
            TSBAfspPauze.Enabled = wmp.KanPauze
        Else
            TSBAfspPauze.Enabled = True
        End If
        ' _resterendeTijd is toggled by clicking the time label. The "-" marks remaining time.
        If _resterendeTijd Then
            TSLTijd.Text = "-" & wmp.TijdOver()
        Else
            TSLTijd.Text = wmp.HuidigePositieString
        End If

        If wmp.Stil Then
            TSBVolume.Image = My.Resources.Mute
        Else
            TSBVolume.Image = My.Resources.MuteUit
        End If
        ' Mirrors the check state of the host's external-playlist menu item, so a toggle made in
        ' either window shows in both.
        TSBPlaylist.Checked = host.mnPlExtern.Checked
        Dim info As String
        Try
            ' If Info throws, the label is cleared. An empty result is treated the same way, and
            ' the check below puts the application title there instead.
            info = wmp.Info(False, False, True, False)
            TSLInfo.Text = info
        Catch ex As Exception
            TSLInfo.Text = ""
        End Try


        If TSLInfo.Text = "" Then TSLInfo.Text = My.Application.Info.Title

    End Sub

    Private Sub TSBOpen_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBOpen.ButtonClick, TlSCMnBlader.Click
        host.Bladeren(Me)
    End Sub

    Private Sub TSBPlaylist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBPlaylist.Click
        host.PlaylistExtern()
    End Sub

    ''' <summary>
    ''' Play state decides the command: playing pauses, paused or stopped plays, and any other state
    ''' does nothing.
    ''' </summary>
    Private Sub TSBAfspPauze_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBAfspPauze.Click
        If wmp.SpeelStatus = Engine.SpeelStatus.afspelend Then
            wmp.Functie(clPlayer.Commandos.Pauze)
        ElseIf (wmp.SpeelStatus = Engine.SpeelStatus.gepauzeerd) Or (wmp.SpeelStatus = Engine.SpeelStatus.gestopt) Then
            wmp.Functie(clPlayer.Commandos.Afspelen)
        End If

    End Sub

    Private Sub TSBStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBStop.Click
        wmp.Functie(clPlayer.Commandos.Stoppen)
    End Sub

    Private Sub TSBVorige_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBVorige.Click
        wmp.Functie(clPlayer.Commandos.Vorige)
    End Sub

    Private Sub TSBVolgende_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBVolgende.Click
        wmp.Functie(clPlayer.Commandos.Volgende)
    End Sub

    Private Sub TSLTijd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSLTijd.Click
        _resterendeTijd = Not _resterendeTijd
    End Sub

    Private Sub TSBVolume_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBVolume.Click
        ' Opens the engine's volume window at the cursor's screen position.
        wmp.VolumeVenster(Me, Cursor.Position.X, Cursor.Position.Y)
    End Sub

    Private Sub TSBSluit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBSluit.Click
        Me.Close()
    End Sub

    Private Sub TSLInfo_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TSLInfo.MouseDown
        ' Only a left-button press on the info label starts moving the window.
        If e.Button = MouseButtons.Left Then
            MoveObject.MoveForm(Me)
        End If
    End Sub

    Private Sub FrmMiniPlayer_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Full opacity while active and half opacity while inactive; hovering the toolbar
        ' activates the form and brings it back to full opacity.
        Me.Opacity = 1
    End Sub

    Private Sub FrmMiniPlayer_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        Me.Opacity = 0.5
    End Sub

    Private Sub FrmMiniPlayer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Saves the position so the next Load can restore it.
        With My.Application.instel
            .PutItem("kleinL", Me.Left)
            .PutItem("kleinT", Me.Top)
        End With
    End Sub

    Private Sub FrmMiniPlayer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Captions are set before SpeelStatus so the play/pause text matches the state. The client
        ' area is then sized to the toolbar, and the stored position is applied, falling back to
        ' the current Left/Top when a key is missing; setting them triggers the Move clamp.
        tmPlayer.Start()
        ZetTaal()
        SpeelStatus(wmp.SpeelStatus)
        Me.ClientSize = TSMiniPlayer.Size
        With My.Application.instel
            Me.Left = .Item("kleinL", Me.Left).GetInteger
            Me.Top = .Item("kleinT", Me.Top).GetInteger
        End With
    End Sub

    Private Sub wmp_AndereSpeelStatus(ByVal sender As Object, ByVal e As BeldeRex.Player.Engine.Events.AndereSpeelStatusEventArgs) Handles wmp.AndereSpeelStatus
        SpeelStatus(e.Status)
    End Sub

    ''' <summary>
    ''' States other than playing, stopped or paused leave the button unchanged.
    ''' </summary>
    Private Sub SpeelStatus(ByVal sts As Engine.SpeelStatus)
        Select Case sts
            Case Engine.SpeelStatus.afspelend
                TSBAfspPauze.Image = My.Resources.Pauze
                TSBAfspPauze.Text = tl.Value("pze")
            Case Engine.SpeelStatus.gestopt, Engine.SpeelStatus.gepauzeerd
                TSBAfspPauze.Image = My.Resources.Afspelen
                TSBAfspPauze.Text = tl.Value("afsp")
        End Select
    End Sub

    Private Sub TSMiniPlayer_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMiniPlayer.MouseEnter
        Me.Activate()
    End Sub

    Private Sub FrmMiniPlayer_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Move
        ' Keeps the window inside the working area. Example: working width 1920, form width 400,
        ' Left 1600 gives 2000 >= 1920, so Left becomes 1520. Setting Left or Top raises Move
        ' again, and that second pass finds the window in range.
        Dim workingRectangle As Rectangle = My.Computer.Screen.WorkingArea
        If Me.Left + Me.Width >= workingRectangle.Width Then
            Me.Left = workingRectangle.Width - Me.Width
        End If
        If Me.Top + Me.Height >= workingRectangle.Height Then
            Me.Top = workingRectangle.Height - Me.Height
        End If
        If Me.Top <= 0 Then
            Me.Top = 0
        End If
        If Me.Left <= 0 Then
            Me.Left = 0
        End If
    End Sub

    Private Sub TlSCMnURLOpenen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TlSCMnURLOpenen.Click
        Dim uri As String = FrmUOpen.OpenURL(Me, tl)
        ' An empty string from the dialog means no URL was given, so nothing is opened.
        If uri <> "" Then
            wmp.OpenURL(uri)
        End If
    End Sub

    Private Sub mnAfsl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnAfsl.Click
        ' Closes the host form, not only this window.
        host.Close()
    End Sub

    Private Sub mnInstel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnInstel.Click
        host.Instel(Me)
    End Sub

    Private Sub mnOver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnOver.Click
        Using infoVenster As New FrmOver(tl)
            infoVenster.ShowDialog(Me)
        End Using
    End Sub

    Private Sub cmsMPlayer_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsMPlayer.Opening
        ' The language list is rebuilt on every opening, so it always lists the current languages
        ' and checks the active one.
        mnTaal.DropDownItems.Clear()
        For Each L As String In tl.getLanguagesCollection()
            Dim i As New ToolStripMenuItem(L, Nothing, New EventHandler(AddressOf mnTaal_Item_Click))
            If tl.Current = L Then
                i.Checked = True
            End If
            mnTaal.DropDownItems.Add(i)
        Next
    End Sub

    Private Sub mnTaal_Item_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If TypeOf sender Is ToolStripItem Then
            With DirectCast(sender, ToolStripItem)
                ' Switches the language and stores its name under "tl"; the captions are refreshed
                ' through tl_NewFile when the language object raises NewFile.
                tl.FromLanguageName(.Text)
                My.Application.instel.PutItem("tl", .Text)
            End With
        End If
    End Sub

    Private Sub tl_NewFile(ByVal sender As Object, ByVal e As NewLanguageEventArgs) Handles tl.NewFile
        ZetTaal()
        ' As in Load, the play/pause caption follows the play state after ZetTaal.
        SpeelStatus(wmp.SpeelStatus)
    End Sub

End Class
