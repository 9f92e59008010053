<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMiniPlayer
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
        Me.TSMiniPlayer = New System.Windows.Forms.ToolStrip
        Me.cmsMPlayer = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnInstel = New System.Windows.Forms.ToolStripMenuItem
        Me.mnOver = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnTaal = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.mnAfsl = New System.Windows.Forms.ToolStripMenuItem
        Me.TSBOpen = New System.Windows.Forms.ToolStripSplitButton
        Me.TlSCMnBlader = New System.Windows.Forms.ToolStripMenuItem
        Me.TlSCMnURLOpenen = New System.Windows.Forms.ToolStripMenuItem
        Me.TSBPlaylist = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.TSBAfspPauze = New System.Windows.Forms.ToolStripButton
        Me.TSBStop = New System.Windows.Forms.ToolStripButton
        Me.TSBVorige = New System.Windows.Forms.ToolStripButton
        Me.TSBVolgende = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.TSLTijd = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.TSBVolume = New System.Windows.Forms.ToolStripButton
        Me.TSBSluit = New System.Windows.Forms.ToolStripButton
        Me.TSLInfo = New System.Windows.Forms.ToolStripLabel
        Me.tmPlayer = New System.Windows.Forms.Timer(Me.components)
        Me.TSMiniPlayer.SuspendLayout()
        Me.cmsMPlayer.SuspendLayout()
        Me.SuspendLayout()
        '
        'TSMiniPlayer
        '
        Me.TSMiniPlayer.ContextMenuStrip = Me.cmsMPlayer
        Me.TSMiniPlayer.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSBOpen, Me.TSBPlaylist, Me.ToolStripSeparator1, Me.TSBAfspPauze, Me.TSBStop, Me.TSBVorige, Me.TSBVolgende, Me.ToolStripSeparator2, Me.TSLTijd, Me.ToolStripSeparator3, Me.TSBVolume, Me.TSBSluit, Me.TSLInfo})
        Me.TSMiniPlayer.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.TSMiniPlayer.Location = New System.Drawing.Point(0, 0)
        Me.TSMiniPlayer.Name = "TSMiniPlayer"
        Me.TSMiniPlayer.Size = New System.Drawing.Size(252, 39)
        Me.TSMiniPlayer.TabIndex = 0
        Me.TSMiniPlayer.Text = "ToolStrip1"
        '
        'cmsMPlayer
        '
        Me.cmsMPlayer.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnInstel, Me.mnOver, Me.ToolStripSeparator4, Me.mnTaal, Me.ToolStripSeparator5, Me.mnAfsl})
        Me.cmsMPlayer.Name = "cmsMPlayer"
        Me.cmsMPlayer.Size = New System.Drawing.Size(122, 104)
        '
        'mnInstel
        '
        Me.mnInstel.Name = "mnInstel"
        Me.mnInstel.Size = New System.Drawing.Size(121, 22)
        Me.mnInstel.Text = "%instel"
        '
        'mnOver
        '
        Me.mnOver.Name = "mnOver"
        Me.mnOver.Size = New System.Drawing.Size(121, 22)
        Me.mnOver.Text = "%over"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(118, 6)
        '
        'mnTaal
        '
        Me.mnTaal.Image = My.Resources.Resources.taalselect
        Me.mnTaal.Name = "mnTaal"
        Me.mnTaal.Size = New System.Drawing.Size(121, 22)
        Me.mnTaal.Text = "%tl"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(118, 6)
        '
        'mnAfsl
        '
        Me.mnAfsl.Image = My.Resources.Resources.SluitX1Klein
        Me.mnAfsl.Name = "mnAfsl"
        Me.mnAfsl.Size = New System.Drawing.Size(121, 22)
        Me.mnAfsl.Text = "%afsl"
        '
        'TSBOpen
        '
        Me.TSBOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSBOpen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TlSCMnBlader, Me.TlSCMnURLOpenen})
        Me.TSBOpen.Image = My.Resources.Resources.mseplnieuwsmall
        Me.TSBOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBOpen.Name = "TSBOpen"
        Me.TSBOpen.Size = New System.Drawing.Size(32, 20)
        Me.TSBOpen.Text = "ToolStripButton1"
        '
        'TlSCMnBlader
        '
        Me.TlSCMnBlader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TlSCMnBlader.Image = My.Resources.Resources.openknop
        Me.TlSCMnBlader.Name = "TlSCMnBlader"
        Me.TlSCMnBlader.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.TlSCMnBlader.Size = New System.Drawing.Size(166, 22)
        Me.TlSCMnBlader.Text = "%bldn"
        '
        'TlSCMnURLOpenen
        '
        Me.TlSCMnURLOpenen.Name = "TlSCMnURLOpenen"
        Me.TlSCMnURLOpenen.Size = New System.Drawing.Size(166, 22)
        Me.TlSCMnURLOpenen.Text = "%uopen"
        '
        'TSBPlaylist
        '
        Me.TSBPlaylist.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSBPlaylist.Image = My.Resources.Resources.Playlist
        Me.TSBPlaylist.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBPlaylist.Name = "TSBPlaylist"
        Me.TSBPlaylist.Size = New System.Drawing.Size(23, 20)
        Me.TSBPlaylist.Text = "ToolStripButton2"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 23)
        '
        'TSBAfspPauze
        '
        Me.TSBAfspPauze.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSBAfspPauze.Image = My.Resources.Resources.Afspelen
        Me.TSBAfspPauze.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBAfspPauze.Name = "TSBAfspPauze"
        Me.TSBAfspPauze.Size = New System.Drawing.Size(23, 20)
        Me.TSBAfspPauze.Text = "ToolStripButton3"
        '
        'TSBStop
        '
        Me.TSBStop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSBStop.Image = My.Resources.Resources.stopicoon
        Me.TSBStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBStop.Name = "TSBStop"
        Me.TSBStop.Size = New System.Drawing.Size(23, 20)
        Me.TSBStop.Text = "ToolStripButton5"
        '
        'TSBVorige
        '
        Me.TSBVorige.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSBVorige.Image = My.Resources.Resources.Vorige
        Me.TSBVorige.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBVorige.Name = "TSBVorige"
        Me.TSBVorige.Size = New System.Drawing.Size(23, 20)
        Me.TSBVorige.Text = "ToolStripButton6"
        '
        'TSBVolgende
        '
        Me.TSBVolgende.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSBVolgende.Image = My.Resources.Resources.Volgende
        Me.TSBVolgende.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBVolgende.Name = "TSBVolgende"
        Me.TSBVolgende.Size = New System.Drawing.Size(23, 20)
        Me.TSBVolgende.Text = "ToolStripButton7"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 23)
        '
        'TSLTijd
        '
        Me.TSLTijd.IsLink = True
        Me.TSLTijd.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.TSLTijd.LinkColor = System.Drawing.Color.Black
        Me.TSLTijd.Name = "TSLTijd"
        Me.TSLTijd.Size = New System.Drawing.Size(39, 13)
        Me.TSLTijd.Text = "-00:00"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 23)
        '
        'TSBVolume
        '
        Me.TSBVolume.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSBVolume.Image = My.Resources.Resources.MuteUit
        Me.TSBVolume.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBVolume.Name = "TSBVolume"
        Me.TSBVolume.Size = New System.Drawing.Size(23, 20)
        Me.TSBVolume.Text = "ToolStripButton8"
        '
        'TSBSluit
        '
        Me.TSBSluit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSBSluit.Image = My.Resources.Resources.SluitX1Klein
        Me.TSBSluit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSBSluit.Name = "TSBSluit"
        Me.TSBSluit.Size = New System.Drawing.Size(23, 20)
        Me.TSBSluit.Text = "ToolStripButton9"
        '
        'TSLInfo
        '
        Me.TSLInfo.AutoSize = False
        Me.TSLInfo.Name = "TSLInfo"
        Me.TSLInfo.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.TSLInfo.Size = New System.Drawing.Size(250, 13)
        Me.TSLInfo.Text = "BeldeRex Player.MSE"
        '
        'FrmMiniPlayer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Fuchsia
        Me.ClientSize = New System.Drawing.Size(252, 43)
        Me.Controls.Add(Me.TSMiniPlayer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmMiniPlayer"
        Me.ShowInTaskbar = False
        Me.Text = "FrmMiniPlayer"
        Me.TopMost = True
        Me.TransparencyKey = System.Drawing.Color.Fuchsia
        Me.TSMiniPlayer.ResumeLayout(False)
        Me.TSMiniPlayer.PerformLayout()
        Me.cmsMPlayer.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TSMiniPlayer As System.Windows.Forms.ToolStrip
    Friend WithEvents TSBPlaylist As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSBAfspPauze As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSBStop As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSBVorige As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSBVolgende As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSBVolume As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSLTijd As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSBSluit As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSBOpen As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSLInfo As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tmPlayer As System.Windows.Forms.Timer
    Friend WithEvents TlSCMnBlader As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TlSCMnURLOpenen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsMPlayer As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnInstel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnOver As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnTaal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnAfsl As System.Windows.Forms.ToolStripMenuItem
End Class
