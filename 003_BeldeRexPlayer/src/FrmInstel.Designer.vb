<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmInstel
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
        Me.tcInstel = New System.Windows.Forms.TabControl
        Me.tpStd = New System.Windows.Forms.TabPage
        Me.grpBSysbalk = New System.Windows.Forms.GroupBox
        Me.chkMNSysb = New System.Windows.Forms.CheckBox
        Me.chkSysBW = New System.Windows.Forms.CheckBox
        Me.chkSysIW = New System.Windows.Forms.CheckBox
        Me.grpbServer = New System.Windows.Forms.GroupBox
        Me.FBSServer = New BeldeRex.Controls.FlatButton
        Me.chkAuStart = New System.Windows.Forms.CheckBox
        Me.lblIP = New System.Windows.Forms.Label
        Me.cmbServ = New System.Windows.Forms.ComboBox
        Me.grpBTaal = New System.Windows.Forms.GroupBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.knpToep = New System.Windows.Forms.Button
        Me.cmbTaal = New System.Windows.Forms.ComboBox
        Me.tpBesturing = New System.Windows.Forms.TabPage
        Me.lblZichtbaar = New System.Windows.Forms.Label
        Me.lvStijl = New System.Windows.Forms.ListView
        Me.CHNaam = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.CHDoor = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.CHCop = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.chkVolgende = New System.Windows.Forms.CheckBox
        Me.chkVorig = New System.Windows.Forms.CheckBox
        Me.chkStop = New System.Windows.Forms.CheckBox
        Me.chkPauz = New System.Windows.Forms.CheckBox
        Me.chkAfsp = New System.Windows.Forms.CheckBox
        Me.tpSys = New System.Windows.Forms.TabPage
        Me.knpWUG = New System.Windows.Forms.Button
        Me.chkKAMSEPL = New System.Windows.Forms.CheckBox
        Me.chkKoppelAanCD = New System.Windows.Forms.CheckBox
        Me.knpAnnuleren = New System.Windows.Forms.Button
        Me.knpOK = New System.Windows.Forms.Button
        Me.tcInstel.SuspendLayout()
        Me.tpStd.SuspendLayout()
        Me.grpBSysbalk.SuspendLayout()
        Me.grpbServer.SuspendLayout()
        Me.grpBTaal.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpBesturing.SuspendLayout()
        Me.tpSys.SuspendLayout()
        Me.SuspendLayout()
        '
        'tcInstel
        '
        Me.tcInstel.Controls.Add(Me.tpStd)
        Me.tcInstel.Controls.Add(Me.tpBesturing)
        Me.tcInstel.Controls.Add(Me.tpSys)
        Me.tcInstel.Location = New System.Drawing.Point(12, 12)
        Me.tcInstel.Name = "tcInstel"
        Me.tcInstel.SelectedIndex = 0
        Me.tcInstel.Size = New System.Drawing.Size(268, 235)
        Me.tcInstel.TabIndex = 0
        '
        'tpStd
        '
        Me.tpStd.Controls.Add(Me.grpBSysbalk)
        Me.tpStd.Controls.Add(Me.grpbServer)
        Me.tpStd.Controls.Add(Me.grpBTaal)
        Me.tpStd.Location = New System.Drawing.Point(4, 22)
        Me.tpStd.Name = "tpStd"
        Me.tpStd.Padding = New System.Windows.Forms.Padding(3)
        Me.tpStd.Size = New System.Drawing.Size(260, 209)
        Me.tpStd.TabIndex = 0
        Me.tpStd.Text = "%std"
        Me.tpStd.UseVisualStyleBackColor = True
        '
        'grpBSysbalk
        '
        Me.grpBSysbalk.Controls.Add(Me.chkMNSysb)
        Me.grpBSysbalk.Controls.Add(Me.chkSysBW)
        Me.grpBSysbalk.Controls.Add(Me.chkSysIW)
        Me.grpBSysbalk.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpBSysbalk.Location = New System.Drawing.Point(3, 49)
        Me.grpBSysbalk.Name = "grpBSysbalk"
        Me.grpBSysbalk.Size = New System.Drawing.Size(254, 87)
        Me.grpBSysbalk.TabIndex = 1
        Me.grpBSysbalk.TabStop = False
        Me.grpBSysbalk.Text = "%sysb"
        '
        'chkMNSysb
        '
        Me.chkMNSysb.AutoSize = True
        Me.chkMNSysb.Enabled = False
        Me.chkMNSysb.Location = New System.Drawing.Point(6, 41)
        Me.chkMNSysb.Name = "chkMNSysb"
        Me.chkMNSysb.Size = New System.Drawing.Size(69, 17)
        Me.chkMNSysb.TabIndex = 2
        Me.chkMNSysb.Text = "%mnsysb"
        Me.chkMNSysb.UseVisualStyleBackColor = True
        '
        'chkSysBW
        '
        Me.chkSysBW.AutoSize = True
        Me.chkSysBW.Location = New System.Drawing.Point(6, 64)
        Me.chkSysBW.Name = "chkSysBW"
        Me.chkSysBW.Size = New System.Drawing.Size(63, 17)
        Me.chkSysBW.TabIndex = 1
        Me.chkSysBW.Text = "%sysbw"
        Me.chkSysBW.UseVisualStyleBackColor = True
        '
        'chkSysIW
        '
        Me.chkSysIW.AutoSize = True
        Me.chkSysIW.Location = New System.Drawing.Point(6, 19)
        Me.chkSysIW.Name = "chkSysIW"
        Me.chkSysIW.Size = New System.Drawing.Size(59, 17)
        Me.chkSysIW.TabIndex = 0
        Me.chkSysIW.Text = "%sysiw"
        Me.chkSysIW.UseVisualStyleBackColor = True
        '
        'grpbServer
        '
        Me.grpbServer.Controls.Add(Me.FBSServer)
        Me.grpbServer.Controls.Add(Me.chkAuStart)
        Me.grpbServer.Controls.Add(Me.lblIP)
        Me.grpbServer.Controls.Add(Me.cmbServ)
        Me.grpbServer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grpbServer.Location = New System.Drawing.Point(3, 136)
        Me.grpbServer.Name = "grpbServer"
        Me.grpbServer.Size = New System.Drawing.Size(254, 70)
        Me.grpbServer.TabIndex = 2
        Me.grpbServer.TabStop = False
        Me.grpbServer.Text = "%serv"
        '
        'FBSServer
        '
        Me.FBSServer.Image = My.Resources.Afspelen
        Me.FBSServer.Language = Nothing
        Me.FBSServer.Location = New System.Drawing.Point(204, 22)
        Me.FBSServer.Name = "FBSServer"
        Me.FBSServer.Size = New System.Drawing.Size(38, 21)
        Me.FBSServer.TabIndex = 5
        '
        'chkAuStart
        '
        Me.chkAuStart.AutoSize = True
        Me.chkAuStart.Location = New System.Drawing.Point(32, 47)
        Me.chkAuStart.Name = "chkAuStart"
        Me.chkAuStart.Size = New System.Drawing.Size(66, 17)
        Me.chkAuStart.TabIndex = 3
        Me.chkAuStart.Text = "%austart"
        Me.chkAuStart.UseVisualStyleBackColor = True
        '
        'lblIP
        '
        Me.lblIP.AutoSize = True
        Me.lblIP.Location = New System.Drawing.Point(6, 25)
        Me.lblIP.Name = "lblIP"
        Me.lblIP.Size = New System.Drawing.Size(20, 13)
        Me.lblIP.TabIndex = 3
        Me.lblIP.Text = "IP:"
        '
        'cmbServ
        '
        Me.cmbServ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbServ.FormattingEnabled = True
        Me.cmbServ.Location = New System.Drawing.Point(32, 22)
        Me.cmbServ.Name = "cmbServ"
        Me.cmbServ.Size = New System.Drawing.Size(166, 21)
        Me.cmbServ.TabIndex = 0
        '
        'grpBTaal
        '
        Me.grpBTaal.Controls.Add(Me.PictureBox1)
        Me.grpBTaal.Controls.Add(Me.knpToep)
        Me.grpBTaal.Controls.Add(Me.cmbTaal)
        Me.grpBTaal.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpBTaal.Location = New System.Drawing.Point(3, 3)
        Me.grpBTaal.Name = "grpBTaal"
        Me.grpBTaal.Size = New System.Drawing.Size(254, 46)
        Me.grpBTaal.TabIndex = 0
        Me.grpBTaal.TabStop = False
        Me.grpBTaal.Text = "%tl"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.taalselect
        Me.PictureBox1.Location = New System.Drawing.Point(10, 19)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'knpToep
        '
        Me.knpToep.Location = New System.Drawing.Point(167, 17)
        Me.knpToep.Name = "knpToep"
        Me.knpToep.Size = New System.Drawing.Size(75, 23)
        Me.knpToep.TabIndex = 1
        Me.knpToep.Text = "%toep"
        Me.knpToep.UseVisualStyleBackColor = True
        '
        'cmbTaal
        '
        Me.cmbTaal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTaal.FormattingEnabled = True
        Me.cmbTaal.Location = New System.Drawing.Point(32, 19)
        Me.cmbTaal.Name = "cmbTaal"
        Me.cmbTaal.Size = New System.Drawing.Size(129, 21)
        Me.cmbTaal.TabIndex = 0
        '
        'tpBesturing
        '
        Me.tpBesturing.Controls.Add(Me.lblZichtbaar)
        Me.tpBesturing.Controls.Add(Me.lvStijl)
        Me.tpBesturing.Controls.Add(Me.chkVolgende)
        Me.tpBesturing.Controls.Add(Me.chkVorig)
        Me.tpBesturing.Controls.Add(Me.chkStop)
        Me.tpBesturing.Controls.Add(Me.chkPauz)
        Me.tpBesturing.Controls.Add(Me.chkAfsp)
        Me.tpBesturing.Location = New System.Drawing.Point(4, 22)
        Me.tpBesturing.Name = "tpBesturing"
        Me.tpBesturing.Padding = New System.Windows.Forms.Padding(3)
        Me.tpBesturing.Size = New System.Drawing.Size(260, 209)
        Me.tpBesturing.TabIndex = 1
        Me.tpBesturing.Text = "%bestu"
        Me.tpBesturing.UseVisualStyleBackColor = True
        '
        'lblZichtbaar
        '
        Me.lblZichtbaar.AutoSize = True
        Me.lblZichtbaar.Location = New System.Drawing.Point(6, 116)
        Me.lblZichtbaar.Name = "lblZichtbaar"
        Me.lblZichtbaar.Size = New System.Drawing.Size(34, 13)
        Me.lblZichtbaar.TabIndex = 6
        Me.lblZichtbaar.Text = "%zbic"
        '
        'lvStijl
        '
        Me.lvStijl.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHNaam, Me.CHDoor, Me.CHCop})
        Me.lvStijl.Dock = System.Windows.Forms.DockStyle.Top
        Me.lvStijl.FullRowSelect = True
        Me.lvStijl.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvStijl.HideSelection = False
        Me.lvStijl.Location = New System.Drawing.Point(3, 3)
        Me.lvStijl.MultiSelect = False
        Me.lvStijl.Name = "lvStijl"
        Me.lvStijl.ShowGroups = False
        Me.lvStijl.Size = New System.Drawing.Size(254, 110)
        Me.lvStijl.TabIndex = 5
        Me.lvStijl.UseCompatibleStateImageBehavior = False
        Me.lvStijl.View = System.Windows.Forms.View.Details
        '
        'CHNaam
        '
        Me.CHNaam.Text = "%stijl"
        Me.CHNaam.Width = 77
        '
        'CHDoor
        '
        Me.CHDoor.Text = "%door"
        Me.CHDoor.Width = 56
        '
        'CHCop
        '
        Me.CHCop.Text = "%cop"
        Me.CHCop.Width = 93
        '
        'chkVolgende
        '
        Me.chkVolgende.AutoSize = True
        Me.chkVolgende.Location = New System.Drawing.Point(130, 159)
        Me.chkVolgende.Name = "chkVolgende"
        Me.chkVolgende.Size = New System.Drawing.Size(48, 17)
        Me.chkVolgende.TabIndex = 4
        Me.chkVolgende.Text = "%vlg"
        Me.chkVolgende.UseVisualStyleBackColor = True
        '
        'chkVorig
        '
        Me.chkVorig.AutoSize = True
        Me.chkVorig.Location = New System.Drawing.Point(130, 136)
        Me.chkVorig.Name = "chkVorig"
        Me.chkVorig.Size = New System.Drawing.Size(49, 17)
        Me.chkVorig.TabIndex = 3
        Me.chkVorig.Text = "%vrg"
        Me.chkVorig.UseVisualStyleBackColor = True
        '
        'chkStop
        '
        Me.chkStop.AutoSize = True
        Me.chkStop.Location = New System.Drawing.Point(8, 182)
        Me.chkStop.Name = "chkStop"
        Me.chkStop.Size = New System.Drawing.Size(54, 17)
        Me.chkStop.TabIndex = 2
        Me.chkStop.Text = "%stop"
        Me.chkStop.UseVisualStyleBackColor = True
        '
        'chkPauz
        '
        Me.chkPauz.AutoSize = True
        Me.chkPauz.Location = New System.Drawing.Point(8, 159)
        Me.chkPauz.Name = "chkPauz"
        Me.chkPauz.Size = New System.Drawing.Size(51, 17)
        Me.chkPauz.TabIndex = 1
        Me.chkPauz.Text = "%pze"
        Me.chkPauz.UseVisualStyleBackColor = True
        '
        'chkAfsp
        '
        Me.chkAfsp.AutoSize = True
        Me.chkAfsp.Location = New System.Drawing.Point(8, 136)
        Me.chkAfsp.Name = "chkAfsp"
        Me.chkAfsp.Size = New System.Drawing.Size(54, 17)
        Me.chkAfsp.TabIndex = 0
        Me.chkAfsp.Text = "%afsp"
        Me.chkAfsp.UseVisualStyleBackColor = True
        '
        'tpSys
        '
        Me.tpSys.Controls.Add(Me.knpWUG)
        Me.tpSys.Controls.Add(Me.chkKAMSEPL)
        Me.tpSys.Controls.Add(Me.chkKoppelAanCD)
        Me.tpSys.Location = New System.Drawing.Point(4, 22)
        Me.tpSys.Name = "tpSys"
        Me.tpSys.Size = New System.Drawing.Size(260, 209)
        Me.tpSys.TabIndex = 2
        Me.tpSys.Text = "%sys"
        Me.tpSys.UseVisualStyleBackColor = True
        '
        'knpWUG
        '
        Me.knpWUG.Image = My.Resources.verwijder
        Me.knpWUG.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.knpWUG.Location = New System.Drawing.Point(12, 59)
        Me.knpWUG.Name = "knpWUG"
        Me.knpWUG.Size = New System.Drawing.Size(182, 23)
        Me.knpWUG.TabIndex = 2
        Me.knpWUG.Text = "%vuh"
        Me.knpWUG.UseVisualStyleBackColor = True
        '
        'chkKAMSEPL
        '
        Me.chkKAMSEPL.AutoSize = True
        Me.chkKAMSEPL.Location = New System.Drawing.Point(12, 36)
        Me.chkKAMSEPL.Name = "chkKAMSEPL"
        Me.chkKAMSEPL.Size = New System.Drawing.Size(73, 17)
        Me.chkKAMSEPL.TabIndex = 1
        Me.chkKAMSEPL.Text = "%kamsepl"
        Me.chkKAMSEPL.UseVisualStyleBackColor = True
        '
        'chkKoppelAanCD
        '
        Me.chkKoppelAanCD.AutoSize = True
        Me.chkKoppelAanCD.Location = New System.Drawing.Point(12, 13)
        Me.chkKoppelAanCD.Name = "chkKoppelAanCD"
        Me.chkKoppelAanCD.Size = New System.Drawing.Size(58, 17)
        Me.chkKoppelAanCD.TabIndex = 0
        Me.chkKoppelAanCD.Text = "%kacd"
        Me.chkKoppelAanCD.UseVisualStyleBackColor = True
        '
        'knpAnnuleren
        '
        Me.knpAnnuleren.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.knpAnnuleren.Location = New System.Drawing.Point(201, 253)
        Me.knpAnnuleren.Name = "knpAnnuleren"
        Me.knpAnnuleren.Size = New System.Drawing.Size(75, 23)
        Me.knpAnnuleren.TabIndex = 1
        Me.knpAnnuleren.Text = "%ann"
        Me.knpAnnuleren.UseVisualStyleBackColor = True
        '
        'knpOK
        '
        Me.knpOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.knpOK.Location = New System.Drawing.Point(120, 253)
        Me.knpOK.Name = "knpOK"
        Me.knpOK.Size = New System.Drawing.Size(75, 23)
        Me.knpOK.TabIndex = 2
        Me.knpOK.Text = "%ok"
        Me.knpOK.UseVisualStyleBackColor = True
        '
        'FrmInstel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 288)
        Me.Controls.Add(Me.knpOK)
        Me.Controls.Add(Me.knpAnnuleren)
        Me.Controls.Add(Me.tcInstel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmInstel"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "%instel"
        Me.tcInstel.ResumeLayout(False)
        Me.tpStd.ResumeLayout(False)
        Me.grpBSysbalk.ResumeLayout(False)
        Me.grpBSysbalk.PerformLayout()
        Me.grpbServer.ResumeLayout(False)
        Me.grpbServer.PerformLayout()
        Me.grpBTaal.ResumeLayout(False)
        Me.grpBTaal.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpBesturing.ResumeLayout(False)
        Me.tpBesturing.PerformLayout()
        Me.tpSys.ResumeLayout(False)
        Me.tpSys.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tcInstel As System.Windows.Forms.TabControl
    Friend WithEvents tpStd As System.Windows.Forms.TabPage
    Friend WithEvents tpBesturing As System.Windows.Forms.TabPage
    Friend WithEvents grpBSysbalk As System.Windows.Forms.GroupBox
    Friend WithEvents grpBTaal As System.Windows.Forms.GroupBox
    Friend WithEvents knpAnnuleren As System.Windows.Forms.Button
    Friend WithEvents knpOK As System.Windows.Forms.Button
    Friend WithEvents knpToep As System.Windows.Forms.Button
    Friend WithEvents cmbTaal As System.Windows.Forms.ComboBox
    Friend WithEvents chkSysBW As System.Windows.Forms.CheckBox
    Friend WithEvents chkSysIW As System.Windows.Forms.CheckBox
    Friend WithEvents chkMNSysb As System.Windows.Forms.CheckBox
    Friend WithEvents grpbServer As System.Windows.Forms.GroupBox
    Friend WithEvents lblIP As System.Windows.Forms.Label
    Friend WithEvents cmbServ As System.Windows.Forms.ComboBox
    Friend WithEvents chkStop As System.Windows.Forms.CheckBox
    Friend WithEvents chkPauz As System.Windows.Forms.CheckBox
    Friend WithEvents chkAfsp As System.Windows.Forms.CheckBox
    Friend WithEvents chkVorig As System.Windows.Forms.CheckBox
    Friend WithEvents lvStijl As System.Windows.Forms.ListView
    Friend WithEvents CHNaam As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHDoor As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHCop As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkVolgende As System.Windows.Forms.CheckBox
    Friend WithEvents chkAuStart As System.Windows.Forms.CheckBox
    Friend WithEvents lblZichtbaar As System.Windows.Forms.Label
    Friend WithEvents tpSys As System.Windows.Forms.TabPage
    Friend WithEvents chkKoppelAanCD As System.Windows.Forms.CheckBox
    Friend WithEvents chkKAMSEPL As System.Windows.Forms.CheckBox
    Friend WithEvents knpWUG As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents FBSServer As BeldeRex.Controls.FlatButton
End Class
