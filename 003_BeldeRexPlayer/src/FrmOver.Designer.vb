<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOver
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOver))
        Me.lblRENVOBEXPl = New System.Windows.Forms.Label
        Me.lblTVD = New System.Windows.Forms.Label
        Me.LCOver = New BeldeRex.Controls.LineControl
        Me.knpSluit = New System.Windows.Forms.Button
        Me.LnlRENVOBEX = New System.Windows.Forms.LinkLabel
        Me.pcbRENVOBEX = New System.Windows.Forms.PictureBox
        Me.pcbBeldeRex = New System.Windows.Forms.PictureBox
        Me.pcbApp = New System.Windows.Forms.PictureBox
        Me.pcbAppLogo = New System.Windows.Forms.PictureBox
        CType(Me.pcbRENVOBEX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pcbBeldeRex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pcbApp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pcbAppLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblRENVOBEXPl
        '
        Me.lblRENVOBEXPl.AutoSize = True
        Me.lblRENVOBEXPl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRENVOBEXPl.Location = New System.Drawing.Point(66, 84)
        Me.lblRENVOBEXPl.Name = "lblRENVOBEXPl"
        Me.lblRENVOBEXPl.Size = New System.Drawing.Size(106, 13)
        Me.lblRENVOBEXPl.TabIndex = 2
        Me.lblRENVOBEXPl.Text = "%prog% %versie%"
        '
        'lblTVD
        '
        Me.lblTVD.AutoSize = True
        Me.lblTVD.Location = New System.Drawing.Point(66, 97)
        Me.lblTVD.Name = "lblTVD"
        Me.lblTVD.Size = New System.Drawing.Size(38, 13)
        Me.lblTVD.TabIndex = 3
        Me.lblTVD.Text = "%tvd%"
        '
        'LCOver
        '
        Me.LCOver.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.LCOver.Location = New System.Drawing.Point(0, 226)
        Me.LCOver.Name = "LCOver"
        Me.LCOver.Size = New System.Drawing.Size(413, 11)
        Me.LCOver.TabIndex = 6
        Me.LCOver.Text = "BeldeRex Player.RENVOBEX"
        '
        'knpSluit
        '
        Me.knpSluit.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.knpSluit.Location = New System.Drawing.Point(326, 243)
        Me.knpSluit.Name = "knpSluit"
        Me.knpSluit.Size = New System.Drawing.Size(75, 23)
        Me.knpSluit.TabIndex = 7
        Me.knpSluit.Text = "%slt"
        Me.knpSluit.UseVisualStyleBackColor = True
        '
        'LnlRENVOBEX
        '
        Me.LnlRENVOBEX.AutoSize = True
        Me.LnlRENVOBEX.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LnlRENVOBEX.LinkColor = System.Drawing.Color.Black
        Me.LnlRENVOBEX.Location = New System.Drawing.Point(12, 253)
        Me.LnlRENVOBEX.Name = "LnlRENVOBEX"
        Me.LnlRENVOBEX.Size = New System.Drawing.Size(64, 13)
        Me.LnlRENVOBEX.TabIndex = 9
        Me.LnlRENVOBEX.TabStop = True
        Me.LnlRENVOBEX.Text = "©BeldeRex®"
        '
        'pcbRENVOBEX
        '
        Me.pcbRENVOBEX.Image = My.Resources.Resources.playersuitemse
        Me.pcbRENVOBEX.Location = New System.Drawing.Point(12, 169)
        Me.pcbRENVOBEX.Name = "pcbRENVOBEX"
        Me.pcbRENVOBEX.Size = New System.Drawing.Size(134, 51)
        Me.pcbRENVOBEX.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pcbRENVOBEX.TabIndex = 8
        Me.pcbRENVOBEX.TabStop = False
        '
        'pcbBeldeRex
        '
        Me.pcbBeldeRex.Image = CType(resources.GetObject("pcbBeldeRex.Image"), System.Drawing.Image)
        Me.pcbBeldeRex.Location = New System.Drawing.Point(251, 98)
        Me.pcbBeldeRex.Name = "pcbBeldeRex"
        Me.pcbBeldeRex.Size = New System.Drawing.Size(161, 125)
        Me.pcbBeldeRex.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pcbBeldeRex.TabIndex = 4
        Me.pcbBeldeRex.TabStop = False
        '
        'pcbApp
        '
        Me.pcbApp.Image = My.Resources.Images.mseplgroot
        Me.pcbApp.Location = New System.Drawing.Point(12, 84)
        Me.pcbApp.Name = "pcbApp"
        Me.pcbApp.Size = New System.Drawing.Size(48, 48)
        Me.pcbApp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pcbApp.TabIndex = 1
        Me.pcbApp.TabStop = False
        '
        'pcbAppLogo
        '
        Me.pcbAppLogo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pcbAppLogo.Image = My.Resources.Images.Player
        Me.pcbAppLogo.Location = New System.Drawing.Point(0, 0)
        Me.pcbAppLogo.Name = "pcbAppLogo"
        Me.pcbAppLogo.Size = New System.Drawing.Size(413, 78)
        Me.pcbAppLogo.TabIndex = 0
        Me.pcbAppLogo.TabStop = False
        '
        'FrmOver
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(413, 272)
        Me.Controls.Add(Me.LnlRENVOBEX)
        Me.Controls.Add(Me.pcbRENVOBEX)
        Me.Controls.Add(Me.knpSluit)
        Me.Controls.Add(Me.pcbBeldeRex)
        Me.Controls.Add(Me.lblTVD)
        Me.Controls.Add(Me.lblRENVOBEXPl)
        Me.Controls.Add(Me.pcbApp)
        Me.Controls.Add(Me.pcbAppLogo)
        Me.Controls.Add(Me.LCOver)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmOver"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "%over %prog"
        CType(Me.pcbRENVOBEX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pcbBeldeRex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pcbApp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pcbAppLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pcbAppLogo As System.Windows.Forms.PictureBox
    Friend WithEvents pcbApp As System.Windows.Forms.PictureBox
    Friend WithEvents lblRENVOBEXPl As System.Windows.Forms.Label
    Friend WithEvents lblTVD As System.Windows.Forms.Label
    Friend WithEvents pcbBeldeRex As System.Windows.Forms.PictureBox
    Friend WithEvents LCOver As BeldeRex.Controls.LineControl
    Friend WithEvents knpSluit As System.Windows.Forms.Button
    Friend WithEvents pcbRENVOBEX As System.Windows.Forms.PictureBox
    Friend WithEvents LnlRENVOBEX As System.Windows.Forms.LinkLabel
End Class
