<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRMPlayer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.msHoofd = New System.Windows.Forms.MenuStrip
        Me.mnBestand = New System.Windows.Forms.ToolStripMenuItem
        Me.mnAfspelen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnBeeld = New System.Windows.Forms.ToolStripMenuItem
        Me.mnCD = New System.Windows.Forms.ToolStripMenuItem
        Me.mnExtra = New System.Windows.Forms.ToolStripMenuItem
        Me.mnHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnURL = New System.Windows.Forms.ToolStripMenuItem
        Me.mnAfsluiten = New System.Windows.Forms.ToolStripMenuItem
        Me.mnAfspPauze = New System.Windows.Forms.ToolStripMenuItem
        Me.mnStop = New System.Windows.Forms.ToolStripMenuItem
        Me.mnVorige = New System.Windows.Forms.ToolStripMenuItem
        Me.mnVolgende = New System.Windows.Forms.ToolStripMenuItem
        Me.mnShuffle = New System.Windows.Forms.ToolStripMenuItem
        Me.mnVolume = New System.Windows.Forms.ToolStripMenuItem
        Me.mnEQ = New System.Windows.Forms.ToolStripMenuItem
        Me.mnPlExtern = New System.Windows.Forms.ToolStripMenuItem
        Me.mnMini = New System.Windows.Forms.ToolStripMenuItem
        Me.mnBovenaan = New System.Windows.Forms.ToolStripMenuItem
        Me.mnTaal = New System.Windows.Forms.ToolStripMenuItem
        Me.mnInstel = New System.Windows.Forms.ToolStripMenuItem
        Me.mnOver = New System.Windows.Forms.ToolStripMenuItem
        Me.cmAfspPauze = New System.Windows.Forms.ToolStripMenuItem
        Me.cmStop = New System.Windows.Forms.ToolStripMenuItem
        Me.cmVorige = New System.Windows.Forms.ToolStripMenuItem
        Me.cmVolgende = New System.Windows.Forms.ToolStripMenuItem
        Me.cmHerstel = New System.Windows.Forms.ToolStripMenuItem
        Me.cmAfsluiten = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.tsKnoppen = New System.Windows.Forms.ToolStrip
        Me.tsPlaylist = New System.Windows.Forms.ToolStrip
        Me.tsbOpen = New System.Windows.Forms.ToolStripButton
        Me.tsbAfspPauze = New System.Windows.Forms.ToolStripButton
        Me.tsbStop = New System.Windows.Forms.ToolStripButton
        Me.tsbVorige = New System.Windows.Forms.ToolStripButton
        Me.tsbVolgende = New System.Windows.Forms.ToolStripButton
        Me.tsbShuffle = New System.Windows.Forms.ToolStripButton
        Me.tsbVolume = New System.Windows.Forms.ToolStripButton
        Me.tsbPlaylist = New System.Windows.Forms.ToolStripButton
        Me.tsbMini = New System.Windows.Forms.ToolStripButton
        Me.tsbNieuw = New System.Windows.Forms.ToolStripButton
        Me.tsbToevoegen = New System.Windows.Forms.ToolStripButton
        Me.tsbVerwijder = New System.Windows.Forms.ToolStripButton
        Me.tsbOmhoog = New System.Windows.Forms.ToolStripButton
        Me.tsbOmlaag = New System.Windows.Forms.ToolStripButton
        Me.tsbPlOpenen = New System.Windows.Forms.ToolStripButton
        Me.tsbPlOpslaan = New System.Windows.Forms.ToolStripButton
        Me.tsbControleer = New System.Windows.Forms.ToolStripButton
        Me.cmsHoofd = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.pnlSpeler = New System.Windows.Forms.Panel
        Me.pnlPlaylist = New System.Windows.Forms.Panel
        Me.lblInfo = New System.Windows.Forms.Label
        Me.lvPlaylist = New BeldeRex.Controls.ListView
        Me.chTitel = New System.Windows.Forms.ColumnHeader
        Me.chArtiest = New System.Windows.Forms.ColumnHeader
        Me.chAlbum = New System.Windows.Forms.ColumnHeader
        Me.niHoofd = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.tmPlayer = New System.Windows.Forms.Timer(Me.components)
        Me.msHoofd.SuspendLayout()
        Me.SuspendLayout()
        '
        'msHoofd
        '
        Me.msHoofd.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnBestand, Me.mnAfspelen, Me.mnBeeld, Me.mnCD, Me.mnExtra, Me.mnHelp})
        Me.msHoofd.Location = New System.Drawing.Point(0, 0)
        Me.msHoofd.Name = "msHoofd"
        Me.msHoofd.TabIndex = 0
        '
        'mnBestand
        '
        Me.mnBestand.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnOpen, Me.mnURL, Me.ToolStripSeparator1, Me.mnAfsluiten})
        Me.mnBestand.Name = "mnBestand"
        Me.mnBestand.Text = "%bstnd"
        '
        'mnAfspelen
        '
        Me.mnAfspelen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnAfspPauze, Me.mnStop, Me.mnVorige, Me.mnVolgende, Me.ToolStripSeparator2, Me.mnShuffle, Me.mnVolume, Me.mnEQ})
        Me.mnAfspelen.Name = "mnAfspelen"
        Me.mnAfspelen.Text = "%afsp"
        '
        'mnBeeld
        '
        Me.mnBeeld.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnPlExtern, Me.mnMini, Me.mnBovenaan})
        Me.mnBeeld.Name = "mnBeeld"
        Me.mnBeeld.Text = "%bld"
        '
        'mnCD
        '
        Me.mnCD.Name = "mnCD"
        Me.mnCD.Text = "%cd"
        '
        'mnExtra
        '
        Me.mnExtra.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnTaal, Me.mnInstel})
        Me.mnExtra.Name = "mnExtra"
        Me.mnExtra.Text = "%extr"
        '
        'mnHelp
        '
        Me.mnHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnOver})
        Me.mnHelp.Name = "mnHelp"
        Me.mnHelp.Text = "%hlp"
        '
        'mnOpen
        '
        Me.mnOpen.Image = My.Resources.Resources.openknop
        Me.mnOpen.Name = "mnOpen"
        Me.mnOpen.Text = "%bldn"
        '
        'mnURL
        '
        Me.mnURL.Image = My.Resources.Resources.msepl
        Me.mnURL.Name = "mnURL"
        Me.mnURL.Text = "%uopen"
        '
        'mnAfsluiten
        '
        Me.mnAfsluiten.Image = My.Resources.Resources.SluitX1Klein
        Me.mnAfsluiten.Name = "mnAfsluiten"
        Me.mnAfsluiten.Text = "%afsl"
        '
        'mnAfspPauze
        '
        Me.mnAfspPauze.Image = My.Resources.Resources.Afspelen
        Me.mnAfspPauze.Name = "mnAfspPauze"
        Me.mnAfspPauze.Text = "%afsp"
        '
        'mnStop
        '
        Me.mnStop.Image = My.Resources.Resources.stopicoon
        Me.mnStop.Name = "mnStop"
        Me.mnStop.Text = "%stp"
        '
        'mnVorige
        '
        Me.mnVorige.Image = My.Resources.Resources.Vorige
        Me.mnVorige.Name = "mnVorige"
        Me.mnVorige.Text = "%vrg"
        '
        'mnVolgende
        '
        Me.mnVolgende.Image = My.Resources.Resources.Volgende
        Me.mnVolgende.Name = "mnVolgende"
        Me.mnVolgende.Text = "%vlg"
        '
        'mnShuffle
        '
        Me.mnShuffle.Image = My.Resources.Resources.willekeurig
        Me.mnShuffle.Name = "mnShuffle"
        Me.mnShuffle.Text = "%shuf"
        '
        'mnVolume
        '
        Me.mnVolume.Image = My.Resources.Resources.MuteUit
        Me.mnVolume.Name = "mnVolume"
        Me.mnVolume.Text = "%vlme"
        '
        'mnEQ
        '
        Me.mnEQ.Name = "mnEQ"
        Me.mnEQ.Text = "%vlmzb"
        '
        'mnPlExtern
        '
        Me.mnPlExtern.Image = My.Resources.Resources.Playlist
        Me.mnPlExtern.Name = "mnPlExtern"
        Me.mnPlExtern.Text = "%wgvn"
        '
        'mnMini
        '
        Me.mnMini.Image = My.Resources.Resources.minipl
        Me.mnMini.Name = "mnMini"
        Me.mnMini.Text = "%mini"
        '
        'mnBovenaan
        '
        Me.mnBovenaan.Name = "mnBovenaan"
        Me.mnBovenaan.Text = "%abv"
        '
        'mnTaal
        '
        Me.mnTaal.Image = My.Resources.Resources.taalselect
        Me.mnTaal.Name = "mnTaal"
        Me.mnTaal.Text = "%tl"
        '
        'mnInstel
        '
        Me.mnInstel.Name = "mnInstel"
        Me.mnInstel.Text = "%instel"
        '
        'mnOver
        '
        Me.mnOver.Image = My.Resources.Resources.BeldeRex
        Me.mnOver.Name = "mnOver"
        Me.mnOver.Text = "%over"
        '
        'cmAfspPauze
        '
        Me.cmAfspPauze.Image = My.Resources.Resources.Afspelen
        Me.cmAfspPauze.Name = "cmAfspPauze"
        Me.cmAfspPauze.Text = "%afsp"
        '
        'cmStop
        '
        Me.cmStop.Image = My.Resources.Resources.stopicoon
        Me.cmStop.Name = "cmStop"
        Me.cmStop.Text = "%stp"
        '
        'cmVorige
        '
        Me.cmVorige.Image = My.Resources.Resources.Vorige
        Me.cmVorige.Name = "cmVorige"
        Me.cmVorige.Text = "%vrg"
        '
        'cmVolgende
        '
        Me.cmVolgende.Image = My.Resources.Resources.Volgende
        Me.cmVolgende.Name = "cmVolgende"
        Me.cmVolgende.Text = "%vlg"
        '
        'cmHerstel
        '
        Me.cmHerstel.Name = "cmHerstel"
        Me.cmHerstel.Text = "%hrstl"
        '
        'cmAfsluiten
        '
        Me.cmAfsluiten.Image = My.Resources.Resources.SluitX1Klein
        Me.cmAfsluiten.Name = "cmAfsluiten"
        Me.cmAfsluiten.Text = "%afsl"
        '
        'tsKnoppen
        '
        Me.tsKnoppen.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbOpen, Me.ToolStripSeparator3, Me.tsbAfspPauze, Me.tsbStop, Me.tsbVorige, Me.tsbVolgende, Me.ToolStripSeparator4, Me.tsbShuffle, Me.tsbVolume, Me.tsbPlaylist, Me.tsbMini})
        Me.tsKnoppen.Name = "tsKnoppen"
        Me.tsKnoppen.TabIndex = 1
        '
        'tsPlaylist
        '
        Me.tsPlaylist.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNieuw, Me.tsbToevoegen, Me.tsbVerwijder, Me.tsbOmhoog, Me.tsbOmlaag, Me.tsbPlOpenen, Me.tsbPlOpslaan, Me.tsbControleer})
        Me.tsPlaylist.Name = "tsPlaylist"
        Me.tsPlaylist.TabIndex = 1
        '
        'tsbOpen
        '
        Me.tsbOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
        Me.tsbOpen.Image = My.Resources.Resources.openknop
        Me.tsbOpen.Name = "tsbOpen"
        Me.tsbOpen.Text = "%bldn"
        '
        'tsbAfspPauze
        '
        Me.tsbAfspPauze.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
        Me.tsbAfspPauze.Image = My.Resources.Resources.Afspelen
        Me.tsbAfspPauze.Name = "tsbAfspPauze"
        Me.tsbAfspPauze.Text = "%afsp"
        '
        'tsbStop
        '
        Me.tsbStop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
        Me.tsbStop.Image = My.Resources.Resources.stopicoon
        Me.tsbStop.Name = "tsbStop"
        Me.tsbStop.Text = "%stp"
        '
        'tsbVorige
        '
        Me.tsbVorige.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
        Me.tsbVorige.Image = My.Resources.Resources.Vorige
        Me.tsbVorige.Name = "tsbVorige"
        Me.tsbVorige.Text = "%vrg"
        '
        'tsbVolgende
        '
        Me.tsbVolgende.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
        Me.tsbVolgende.Image = My.Resources.Resources.Volgende
        Me.tsbVolgende.Name = "tsbVolgende"
        Me.tsbVolgende.Text = "%vlg"
        '
        'tsbShuffle
        '
        Me.tsbShuffle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
        Me.tsbShuffle.Image = My.Resources.Resources.willekeurig
        Me.tsbShuffle.Name = "tsbShuffle"
        Me.tsbShuffle.Text = "%shuf"
        '
        'tsbVolume
        '
        Me.tsbVolume.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
        Me.tsbVolume.Image = My.Resources.Resources.MuteUit
        Me.tsbVolume.Name = "tsbVolume"
        Me.tsbVolume.Text = "%vlme"
        '
        'tsbPlaylist
        '
        Me.tsbPlaylist.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
        Me.tsbPlaylist.Image = My.Resources.Resources.Playlist
        Me.tsbPlaylist.Name = "tsbPlaylist"
        Me.tsbPlaylist.Text = "%wgvn"
        '
        'tsbMini
        '
        Me.tsbMini.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
        Me.tsbMini.Image = My.Resources.Resources.minipl
        Me.tsbMini.Name = "tsbMini"
        Me.tsbMini.Text = "%mini"
        '
        'tsbNieuw
        '
        Me.tsbNieuw.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNieuw.Image = My.Resources.Resources.Nieuw
        Me.tsbNieuw.Name = "tsbNieuw"
        Me.tsbNieuw.Text = "%nwpl"
        '
        'tsbToevoegen
        '
        Me.tsbToevoegen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbToevoegen.Image = My.Resources.Resources.plusbutton
        Me.tsbToevoegen.Name = "tsbToevoegen"
        Me.tsbToevoegen.Text = "%bldn"
        '
        'tsbVerwijder
        '
        Me.tsbVerwijder.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbVerwijder.Image = My.Resources.Resources.verwijder
        Me.tsbVerwijder.Name = "tsbVerwijder"
        Me.tsbVerwijder.Text = "%verw"
        '
        'tsbOmhoog
        '
        Me.tsbOmhoog.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOmhoog.Image = My.Resources.Resources.Omhoog
        Me.tsbOmhoog.Name = "tsbOmhoog"
        Me.tsbOmhoog.Text = "%omh"
        '
        'tsbOmlaag
        '
        Me.tsbOmlaag.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOmlaag.Image = My.Resources.Resources.Omlaag
        Me.tsbOmlaag.Name = "tsbOmlaag"
        Me.tsbOmlaag.Text = "%oml"
        '
        'tsbPlOpenen
        '
        Me.tsbPlOpenen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPlOpenen.Image = My.Resources.Resources.openknop
        Me.tsbPlOpenen.Name = "tsbPlOpenen"
        Me.tsbPlOpenen.Text = "%plopn"
        '
        'tsbPlOpslaan
        '
        Me.tsbPlOpslaan.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPlOpslaan.Image = My.Resources.Resources.opslaan
        Me.tsbPlOpslaan.Name = "tsbPlOpslaan"
        Me.tsbPlOpslaan.Text = "%plops"
        '
        'tsbControleer
        '
        Me.tsbControleer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbControleer.Image = My.Resources.Resources.herladen
        Me.tsbControleer.Name = "tsbControleer"
        Me.tsbControleer.Text = "%plctr"
        '
        'cmsHoofd
        '
        Me.cmsHoofd.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmAfspPauze, Me.cmStop, Me.cmVorige, Me.cmVolgende, Me.ToolStripSeparator5, Me.cmHerstel, Me.cmAfsluiten})
        Me.cmsHoofd.Name = "cmsHoofd"
        '
        'pnlSpeler
        '
        Me.pnlSpeler.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSpeler.Name = "pnlSpeler"
        Me.pnlSpeler.TabIndex = 2
        '
        'pnlPlaylist
        '
        Me.pnlPlaylist.Controls.Add(Me.lvPlaylist)
        Me.pnlPlaylist.Controls.Add(Me.tsPlaylist)
        Me.pnlPlaylist.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlPlaylist.Name = "pnlPlaylist"
        Me.pnlPlaylist.Size = New System.Drawing.Size(280, 300)
        Me.pnlPlaylist.TabIndex = 3
        '
        'lvPlaylist
        '
        Me.lvPlaylist.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chTitel, Me.chArtiest, Me.chAlbum})
        Me.lvPlaylist.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvPlaylist.FullRowSelect = True
        Me.lvPlaylist.HideSelection = False
        Me.lvPlaylist.MultiSelect = False
        Me.lvPlaylist.Name = "lvPlaylist"
        Me.lvPlaylist.TabIndex = 0
        Me.lvPlaylist.View = System.Windows.Forms.View.Details
        '
        'chTitel
        '
        Me.chTitel.Text = "%titel"
        Me.chTitel.Width = 90
        '
        'chArtiest
        '
        Me.chArtiest.Text = "%art"
        Me.chArtiest.Width = 90
        '
        'chAlbum
        '
        Me.chAlbum.Text = "%alb"
        Me.chAlbum.Width = 90
        '
        'lblInfo
        '
        Me.lblInfo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(640, 34)
        Me.lblInfo.TabIndex = 4
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'niHoofd
        '
        Me.niHoofd.ContextMenuStrip = Me.cmsHoofd
        '
        'tmPlayer
        '
        Me.tmPlayer.Interval = 250
        '
        'FRMPlayer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 420)
        Me.ContextMenuStrip = Me.cmsHoofd
        Me.Controls.Add(Me.pnlSpeler)
        Me.Controls.Add(Me.pnlPlaylist)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.tsKnoppen)
        Me.Controls.Add(Me.msHoofd)
        Me.MainMenuStrip = Me.msHoofd
        Me.Name = "FRMPlayer"
        Me.Text = "%prog"
        Me.msHoofd.ResumeLayout(False)
        Me.msHoofd.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents msHoofd As System.Windows.Forms.MenuStrip
    Friend WithEvents mnBestand As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnAfspelen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnBeeld As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnCD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnExtra As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnURL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnAfsluiten As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnAfspPauze As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnStop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnVorige As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnVolgende As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnShuffle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnVolume As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnEQ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnPlExtern As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnMini As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnBovenaan As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnTaal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnInstel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnOver As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmAfspPauze As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmStop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmVorige As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmVolgende As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmHerstel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmAfsluiten As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsKnoppen As System.Windows.Forms.ToolStrip
    Friend WithEvents tsPlaylist As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAfspPauze As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbStop As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbVorige As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbVolgende As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbShuffle As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbVolume As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPlaylist As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbMini As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbNieuw As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbToevoegen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbVerwijder As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbOmhoog As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbOmlaag As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPlOpenen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPlOpslaan As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbControleer As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmsHoofd As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents pnlSpeler As System.Windows.Forms.Panel
    Friend WithEvents pnlPlaylist As System.Windows.Forms.Panel
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lvPlaylist As BeldeRex.Controls.ListView
    Friend WithEvents chTitel As System.Windows.Forms.ColumnHeader
    Friend WithEvents chArtiest As System.Windows.Forms.ColumnHeader
    Friend WithEvents chAlbum As System.Windows.Forms.ColumnHeader
    Friend WithEvents niHoofd As System.Windows.Forms.NotifyIcon
    Friend WithEvents tmPlayer As System.Windows.Forms.Timer
End Class
