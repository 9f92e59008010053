<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmUOpen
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
        Me.cmbBladeren = New BeldeRex.Controls.Combobox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.lblUInfo = New System.Windows.Forms.Label
        Me.lblOpen = New System.Windows.Forms.Label
        Me.knpBladeren = New System.Windows.Forms.Button
        Me.knpAnnuleren = New System.Windows.Forms.Button
        Me.knpOK = New System.Windows.Forms.Button
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmbBladeren
        '
        Me.cmbBladeren.FormattingEnabled = True
        Me.cmbBladeren.Location = New System.Drawing.Point(64, 67)
        Me.cmbBladeren.Name = "cmbBladeren"
        Me.cmbBladeren.Size = New System.Drawing.Size(253, 21)
        Me.cmbBladeren.TabIndex = 0
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.msepl
        Me.PictureBox1.Location = New System.Drawing.Point(13, 13)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'lblUInfo
        '
        Me.lblUInfo.Location = New System.Drawing.Point(68, 13)
        Me.lblUInfo.Name = "lblUInfo"
        Me.lblUInfo.Size = New System.Drawing.Size(249, 29)
        Me.lblUInfo.TabIndex = 2
        Me.lblUInfo.Text = "Typ de URL / pad van het bestand die je wilt afspelen."
        '
        'lblOpen
        '
        Me.lblOpen.AutoSize = True
        Me.lblOpen.Location = New System.Drawing.Point(10, 70)
        Me.lblOpen.Name = "lblOpen"
        Me.lblOpen.Size = New System.Drawing.Size(48, 13)
        Me.lblOpen.TabIndex = 3
        Me.lblOpen.Text = "Openen:"
        '
        'knpBladeren
        '
        Me.knpBladeren.Location = New System.Drawing.Point(242, 100)
        Me.knpBladeren.Name = "knpBladeren"
        Me.knpBladeren.Size = New System.Drawing.Size(75, 23)
        Me.knpBladeren.TabIndex = 4
        Me.knpBladeren.Text = "Bladeren..."
        Me.knpBladeren.UseVisualStyleBackColor = True
        '
        'knpAnnuleren
        '
        Me.knpAnnuleren.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.knpAnnuleren.Location = New System.Drawing.Point(161, 100)
        Me.knpAnnuleren.Name = "knpAnnuleren"
        Me.knpAnnuleren.Size = New System.Drawing.Size(75, 23)
        Me.knpAnnuleren.TabIndex = 5
        Me.knpAnnuleren.Text = "Annuleren"
        Me.knpAnnuleren.UseVisualStyleBackColor = True
        '
        'knpOK
        '
        Me.knpOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.knpOK.Enabled = False
        Me.knpOK.Location = New System.Drawing.Point(80, 100)
        Me.knpOK.Name = "knpOK"
        Me.knpOK.Size = New System.Drawing.Size(75, 23)
        Me.knpOK.TabIndex = 6
        Me.knpOK.Text = "OK"
        Me.knpOK.UseVisualStyleBackColor = True
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel1.LinkColor = System.Drawing.Color.Black
        Me.LinkLabel1.Location = New System.Drawing.Point(10, 113)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(64, 13)
        Me.LinkLabel1.TabIndex = 7
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "©BeldeRex®"
        '
        'FrmUOpen
        '
        Me.AcceptButton = Me.knpOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.knpAnnuleren
        Me.ClientSize = New System.Drawing.Size(329, 135)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.knpOK)
        Me.Controls.Add(Me.knpAnnuleren)
        Me.Controls.Add(Me.knpBladeren)
        Me.Controls.Add(Me.lblOpen)
        Me.Controls.Add(Me.lblUInfo)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.cmbBladeren)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmUOpen"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FrmUOpen"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbBladeren As BeldeRex.Controls.Combobox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblUInfo As System.Windows.Forms.Label
    Friend WithEvents lblOpen As System.Windows.Forms.Label
    Friend WithEvents knpBladeren As System.Windows.Forms.Button
    Friend WithEvents knpAnnuleren As System.Windows.Forms.Button
    Friend WithEvents knpOK As System.Windows.Forms.Button
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
End Class
