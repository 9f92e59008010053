' A settings dialog that fills its controls from stored settings (`My.Application.instel`), the
' tray control, the LAN server object and the registry, and writes choices back when Apply or OK
' is pressed. Captions come from `tl`, and `ZetTaal` runs again whenever `tl` raises `NewFile`.
' The server combo and the `FBSServer` image follow `lan`'s running state, and the `ServerGestopt`
' event undoes what a start set. Apply stores only the language. OK passes the tray button flags
' to `_tc` and, for administrators only, rewrites the CD and playlist registry links.
Imports BeldeRex.Lan

Public Class FrmInstel
    Private q As String = """"
    ''' <summary>
    ''' Command stored as the AudioCD play handler: the quoted executable path, " -cd ", then the
    ''' quoted %1 placeholder for the shell to fill, e.g. "C:\P\x.exe" -cd "%1". Load treats the CD
    ''' as linked only on an exact match with this string, so any change in quoting or spacing makes
    ''' an existing link read as unlinked.
    ''' </summary>
    Private cdsppad As String = q + Application.ExecutablePath + q + " -cd " + q + "%1" + q
    ''' <summary>
    ''' `lan` may be Nothing, and every use checks for that; assigning the WithEvents fields here
    ''' attaches their handlers.
    ''' </summary>
    Public Sub New(ByVal tl As BeldeRex.MLI.Languages, ByVal lan As clsLan, ByVal tc As Tray.TrayControl)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.tl = tl
        Me.lan = lan
        _tc = tc
    End Sub
    ''' <summary>
    ''' Registers the replace rules with `tl` before reading any caption; the `%sysb` rule's value
    ''' is itself read before the rules are added.
    ''' </summary>
    Private Sub ZetTaal()
        Dim plst As String = tl.Value("plst")
        Dim e As String = "&"
        Dim eind As String = "..."

        With tl
            Dim lst As New System.Collections.ObjectModel.Collection(Of MLI.ReplaceRule)
            With lst
                .Add(New MLI.ReplaceRule("%p", My.Application.Info.Title))
                .Add(New MLI.ReplaceRule("%plst", plst))
                .Add(New MLI.ReplaceRule("%sysb", tl.Value("sysb")))
                .Add(New MLI.ReplaceRule("%e", e))
            End With
            .AddReplaceRules(lst)
        End With

        Me.Text = tl.Value("instel") + eind
        knpOK.Text = tl.Value("ok")
        knpAnnuleren.Text = tl.Value("ann")
        knpToep.Text = tl.Value("toep")
        grpBTaal.Text = tl.Value("tl")
        grpBSysbalk.Text = tl.Value("sysb")
        grpbServer.Text = tl.Value("serv")
        tpStd.Text = tl.Value("std")
        tpBesturing.Text = tl.Value("bestu")
        tpSys.Text = tl.Value("sys")

        chkSysIW.Text = tl.Value("sysiw")
        chkSysBW.Text = tl.Value("sysbw")
        chkMNSysb.Text = tl.Value("mnsysb")

        lblIP.Text = tl.Value("ip") + ":"

        chkAfsp.Text = tl.Value("afsp")
        chkPauz.Text = tl.Value("pze")
        chkStop.Text = tl.Value("stp")
        chkVorig.Text = tl.Value("vrg")
        chkVolgende.Text = tl.Value("vlg")

        chkAuStart.Text = tl.Value("austart")

        CHNaam.Text = tl.Value("stijl")
        CHDoor.Text = tl.Value("door")
        CHCop.Text = tl.Value("cop")

        lblZichtbaar.Text = tl.Value("zbic")

        chkKoppelAanCD.Text = tl.Value("kacd")
        chkKAMSEPL.Text = tl.Value("kamsepl")

        knpWUG.Text = tl.Value("vuh")
    End Sub
    Private Sub FrmInstel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ZetTaal()
        cmbTaal.Items.AddRange(tl.getLanguages)
        cmbTaal.Text = tl.Current()

        ' Missing settings fall back to these defaults: "sbic" and "sbb" to True, "msnb" to False.
        chkSysIW.Checked = My.Application.instel("sbic", True).GetBoolean()
        chkSysBW.Checked = My.Application.instel("sbb", True).GetBoolean()
        ' Disabled explicitly because assigning False to an already unchecked box raises no
        ' CheckedChanged, so `chkSysBW_CheckedChanged` would not run.
        If Not chkSysBW.Checked Then
            chkAfsp.Enabled = False
            chkPauz.Enabled = False
            chkStop.Enabled = False
            chkVorig.Enabled = False
            chkVolgende.Enabled = False
        End If

        chkMNSysb.Checked = My.Application.instel("msnb", False).GetBoolean()

        cmbServ.Items.AddRange(BeldeRex.Lan.TCPServer.MijnIPStringArray)
        cmbServ.SelectedIndex = 0
        Dim ipStr As String = My.Application.instel("sHost", "").GetString()
        ' The stored host overrides index 0's text, and a running server then overrides both.
        cmbServ.Text = ipStr

        chkAuStart.Checked = My.Application.instel("sAStart", False).GetBoolean()
        If Not lan Is Nothing AndAlso lan.IsActief Then
            cmbServ.Text = lan.ServerIP
            cmbServ.Enabled = False
            FBSServer.Image = My.Resources.stopicoon
        End If

        StylesInlezen()

        Dim rt As New Settings.RegistryTools

        ' Detected by the same extension and ProgID that `KoppelPlaylist` writes, so the two must
        ' stay in step.
        chkKAMSEPL.Checked = rt.FileHandleExists(".MSEPL", "BeldeRex.Playlist")
        If rt.GetRegistryEditor.GetSetting(Settings.RegistryType.ClassesRoot, "AudioCD\shell\play\command", "", "") = cdsppad Then
            chkKoppelAanCD.Checked = True
        Else
            chkKoppelAanCD.Checked = False
        End If

        ' Non-administrators still see the current links but cannot change them; `knpOK_Click`
        ' checks the role again before writing.
        Dim princ As New Security.Principal.WindowsPrincipal(Security.Principal.WindowsIdentity.GetCurrent)
        If Not princ.IsInRole(Security.Principal.WindowsBuiltInRole.Administrator) Then
            chkKAMSEPL.Enabled = False
            chkKoppelAanCD.Enabled = False
        End If

        ' Loaded after `chkSysBW`, so these assignments may raise `chkAfsp_CheckedChanged` while
        ' the others still hold their designer values.
        chkAfsp.Checked = _tc.KrijgWeergegeven(Tray.TrayControl.SpelerKnoppen.afspelen)
        chkPauz.Checked = _tc.KrijgWeergegeven(Tray.TrayControl.SpelerKnoppen.pauze)
        chkStop.Checked = _tc.KrijgWeergegeven(Tray.TrayControl.SpelerKnoppen.stop)
        chkVorig.Checked = _tc.KrijgWeergegeven(Tray.TrayControl.SpelerKnoppen.vorige)
        chkVolgende.Checked = _tc.KrijgWeergegeven(Tray.TrayControl.SpelerKnoppen.volgende)

    End Sub

    Private Sub knpToep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles knpToep.Click
        ' Switches the language at once and saves its name under "tl".
        tl.FromLanguageName(cmbTaal.Text)
        My.Application.instel.PutItem("tl", cmbTaal.Text)

    End Sub
    ''' <summary>
    ''' The `chkMNSysb` option depends on the tray icon; turning the icon off also clears it and
    ''' locks it.
    ''' </summary>
    Private Sub chkSysIW_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSysIW.CheckedChanged

        If chkSysIW.Checked Then
            chkMNSysb.Enabled = True
        Else
            chkMNSysb.Checked = False
            chkMNSysb.Enabled = False
        End If
    End Sub



    Private WithEvents lan As clsLan

    ''' <summary>
    ''' Restores the combo and the play image that a successful start in `FBSServer_Click` or Load
    ''' replaced.
    ''' </summary>
    Private Sub lan_ServerGestopt() Handles lan.ServerGestopt
        cmbServ.Enabled = True
        FBSServer.Image = My.Resources.Afspelen
    End Sub

    Private Sub lvStijl_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvStijl.ItemActivate
        Dim s As Tray.style = _tc.KrijgStijl()
        ' The style name is the first selected item's Tag; the list is then rebuilt to show the
        ' new state.
        Dim nieuweStijl As String = CStr(lvStijl.SelectedItems.Item(0).Tag)
        s.LaadImages(nieuweStijl)
        StylesInlezen()
    End Sub
    ''' <summary>
    ''' Sets the style language from "lanc" in lower case and relists every style. Errors are shown
    ''' in a message box rather than raised, so Load carries on.
    ''' </summary>
    Private Sub StylesInlezen()
        Try
            Dim s As Tray.style = _tc.KrijgStijl()

            s.ZetTaal(LCase(tl.Value("lanc")))

            lvStijl.Items.Clear()

            With s.AlleStylen
                ' `AlleStylen` is indexed from 1 here; an empty collection leaves the list empty.
                For j As Integer = 1 To .Count
                    lvStijl.Items.Add(.Item(j))
                Next
            End With

            For i As Integer = 0 To lvStijl.Columns.Count - 1
                lvStijl.Columns(i).AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "BeldeRex", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub chkAfsp_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAfsp.CheckedChanged

        ' Runs only on `chkAfsp` changes. If it is unchecked while the other four are already off,
        ' the whole tray button set is turned off, which then disables all five.
        If Not chkAfsp.Checked AndAlso Not chkPauz.Checked AndAlso Not chkStop.Checked AndAlso Not chkVorig.Checked AndAlso Not chkVolgende.Checked Then
            chkSysBW.Checked = False
        End If
    End Sub

    Private Sub chkSysBW_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSysBW.CheckedChanged
        If Not chkSysBW.Checked Then
            chkAfsp.Enabled = False
            chkPauz.Enabled = False
            chkStop.Enabled = False
            chkVorig.Enabled = False
            chkVolgende.Enabled = False
        Else
            chkAfsp.Enabled = True
            chkPauz.Enabled = True
            chkStop.Enabled = True
            chkVorig.Enabled = True
            chkVolgende.Enabled = True
        End If
    End Sub

    Private Sub knpOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles knpOK.Click
        ' Flags go in the order play, pause, stop, previous, next.
        _tc.ZetWeergegevenKnoppen(chkAfsp.Checked, chkPauz.Checked, chkStop.Checked, chkVorig.Checked, chkVolgende.Checked)

        Dim princ As New Security.Principal.WindowsPrincipal(Security.Principal.WindowsIdentity.GetCurrent)
        If princ.IsInRole(Security.Principal.WindowsBuiltInRole.Administrator) Then
            KoppelCD()
            KoppelPlaylist(chkKAMSEPL.Checked)
        End If

    End Sub

    ''' <summary>
    ''' Edits the default value of `AudioCD\shell\play\command` under ClassesRoot, keeping the
    ''' replaced handler in "mse_back".
    ''' </summary>
    Public Sub KoppelCD()
        Try

            Dim re As New Settings.RegistryEditor
            Dim cdCommando As String = "AudioCD\shell\play\command"

            re.Type = Settings.RegistryType.ClassesRoot

            If chkKoppelAanCD.Checked Then
                ' The current default command is read before it is overwritten and kept in
                ' "mse_back". Swapping these steps would lose the previous handler. While already
                ' linked, the default is the player's own command and the backup stays.
                Dim backup As String = CStr(re.GetSetting(cdCommando, "", String.Empty))
                If backup <> cdsppad Then re.SaveSetting(cdCommando, "mse_back", backup)
                re.SaveSetting(cdCommando, "", cdsppad)
            Else
                ' Restores the command saved in "mse_back" when linking, then removes the backup
                ' value. Without a backup the player was never linked and nothing changes.
                Dim backup As Object = re.GetSetting(cdCommando, "mse_back", Nothing)
                If backup IsNot Nothing Then
                    re.SaveSetting(cdCommando, "", CStr(backup))
                    re.RemoveSetting(cdCommando, "", "mse_back", False)
                End If
            End If


        Catch ex As Exception
            ' Registry errors are reported here instead of raised, so `knpOK_Click` still goes on
            ' to `KoppelPlaylist`.
            MessageBox.Show(ex.Message, "BeldeRex", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' True registers ".MSEPL" under ProgID "BeldeRex.Playlist", using icon index 1 of the
    ''' executable (e.g. C:\P\x.exe,1, unquoted) and an open verb that runs "C:\P\x.exe" -msepl
    ''' "%1". False removes the extension.
    ''' </summary>
    Public Sub KoppelPlaylist(ByVal koppel As Boolean)
        Dim q As String = """"c.ToString()
        Try
            Dim rt As New Settings.RegistryTools

            If koppel Then
                Dim cms As New System.Collections.ObjectModel.Collection(Of Settings.Command)
                With cms
                    .Add(New Settings.Command("open", "&Open", q + Application.ExecutablePath + q + " -msepl " + q + "%1" + q, True))
                End With
                rt.AddFileHandler(".MSEPL", "BeldeRex.Playlist", "BeldeRex Playlist Bestand", Application.ExecutablePath + ",1", cms)
            Else
                rt.RemoveExtention(".MSEPL")
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "BeldeRex", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub knpWUG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles knpWUG.Click
        ' Deletes the history file only after the user answers Yes. `File.Delete` does nothing for
        ' an absent file but throws if the folder is missing.
        If MessageBox.Show(tl.Value("wisurlg"), My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Dim instelMap As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\BeldeRex\Player"
            Dim geschiedenisBestand As String = instelMap + "\" + "ges.renvobex"
            IO.File.Delete(geschiedenisBestand)
        End If
    End Sub

    Private Sub FBSServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FBSServer.Click
        ' Toggles the server. Stopping leaves the UI reset to `lan_ServerGestopt`; with no `lan`
        ' object nothing happens.
        If Not lan Is Nothing AndAlso lan.IsActief Then
            lan.StopServer()
        ElseIf Not lan Is Nothing Then
            ' The combo's index is used on `MijnLokaleAdressen`, so that array must line up with
            ' `MijnIPStringArray`, which filled the list.
            lan.SetIp(TCPServer.MijnLokaleAdressen()(cmbServ.SelectedIndex))
            lan.StartServer()

            ' If the start fails, the combo stays editable and the image unchanged.
            If lan.IsActief Then
                cmbServ.Enabled = False
                FBSServer.Image = My.Resources.stopicoon
            End If
        End If

    End Sub

    Private Sub tl_NewFile(ByVal sender As Object, ByVal e As BeldeRex.Events.NewLanguageEventArgs) Handles tl.NewFile
        ZetTaal()
    End Sub

    ''' <summary>
    ''' WithEvents so that `tl_NewFile` re-applies captions when the language file changes.
    ''' </summary>
    Private WithEvents tl As BeldeRex.MLI.Languages
    Private WithEvents _tc As Tray.TrayControl
End Class
