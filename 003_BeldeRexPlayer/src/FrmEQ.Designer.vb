<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEQ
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
        Me.components = New System.ComponentModel.Container()
        Me.lblZoeken = New System.Windows.Forms.Label()
        Me.HSZoek = New System.Windows.Forms.HScrollBar()
        Me.lblVlu = New System.Windows.Forms.Label()
        Me.HSVol = New System.Windows.Forms.HScrollBar()
        Me.TBBalans = New System.Windows.Forms.TrackBar()
        Me.lblBlns = New System.Windows.Forms.Label()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.tmEQ = New System.Windows.Forms.Timer(Me.components)
        Me.FBReset = New BeldeRex.Controls.FlatButton()
        CType(Me.TBBalans, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblZoeken
        '
        Me.lblZoeken.AutoSize = True
        Me.lblZoeken.Location = New System.Drawing.Point(12, 9)
        Me.lblZoeken.Name = "lblZoeken"
        Me.lblZoeken.Size = New System.Drawing.Size(32, 13)
        Me.lblZoeken.TabIndex = 0
        Me.lblZoeken.Text = "%zkn"
        '
        'HSZoek
        '
        Me.HSZoek.LargeChange = 1
        Me.HSZoek.Location = New System.Drawing.Point(9, 22)
        Me.HSZoek.Maximum = 0
        Me.HSZoek.Name = "HSZoek"
        Me.HSZoek.Size = New System.Drawing.Size(274, 17)
        Me.HSZoek.TabIndex = 1
        '
        'lblVlu
        '
        Me.lblVlu.AutoSize = True
        Me.lblVlu.Location = New System.Drawing.Point(12, 50)
        Me.lblVlu.Name = "lblVlu"
        Me.lblVlu.Size = New System.Drawing.Size(37, 13)
        Me.lblVlu.TabIndex = 2
        Me.lblVlu.Text = "%vlme"
        '
        'HSVol
        '
        Me.HSVol.Location = New System.Drawing.Point(9, 63)
        Me.HSVol.Maximum = 109
        Me.HSVol.Name = "HSVol"
        Me.HSVol.Size = New System.Drawing.Size(274, 17)
        Me.HSVol.TabIndex = 3
        '
        'TBBalans
        '
        Me.TBBalans.AutoSize = False
        Me.TBBalans.Location = New System.Drawing.Point(9, 105)
        Me.TBBalans.Maximum = 100
        Me.TBBalans.Minimum = -100
        Me.TBBalans.Name = "TBBalans"
        Me.TBBalans.Size = New System.Drawing.Size(163, 38)
        Me.TBBalans.TabIndex = 4
        Me.TBBalans.TickFrequency = 10
        '
        'lblBlns
        '
        Me.lblBlns.AutoSize = True
        Me.lblBlns.Location = New System.Drawing.Point(12, 89)
        Me.lblBlns.Name = "lblBlns"
        Me.lblBlns.Size = New System.Drawing.Size(34, 13)
        Me.lblBlns.TabIndex = 5
        Me.lblBlns.Text = "%blns"
        '
        'lblInfo
        '
        Me.lblInfo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblInfo.Location = New System.Drawing.Point(0, 139)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(292, 13)
        Me.lblInfo.TabIndex = 7
        Me.lblInfo.Text = "%info"
        '
        'tmEQ
        '
        '
        'FBReset
        '
        Me.FBReset.Image = My.Resources.Resources.herladen
        Me.FBReset.Language = Nothing
        Me.FBReset.LanguageValue = "herst"
        Me.FBReset.Location = New System.Drawing.Point(205, 105)
        Me.FBReset.Name = "FBReset"
        Me.FBReset.OtherMouseButton = False
        Me.FBReset.Size = New System.Drawing.Size(75, 23)
        Me.FBReset.TabIndex = 8
        Me.FBReset.Text = "%herst"
        '
        'FrmEQ
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 152)
        Me.Controls.Add(Me.FBReset)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.lblBlns)
        Me.Controls.Add(Me.TBBalans)
        Me.Controls.Add(Me.HSVol)
        Me.Controls.Add(Me.lblVlu)
        Me.Controls.Add(Me.HSZoek)
        Me.Controls.Add(Me.lblZoeken)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmEQ"
        Me.ShowInTaskbar = False
        Me.Text = "FrmEQ"
        Me.TopMost = True
        CType(Me.TBBalans, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblZoeken As System.Windows.Forms.Label
    Friend WithEvents HSZoek As System.Windows.Forms.HScrollBar
    Friend WithEvents lblVlu As System.Windows.Forms.Label
    Friend WithEvents HSVol As System.Windows.Forms.HScrollBar
    Friend WithEvents TBBalans As System.Windows.Forms.TrackBar
    Friend WithEvents lblBlns As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents tmEQ As System.Windows.Forms.Timer
    Friend WithEvents FBReset As BeldeRex.Controls.FlatButton
End Class
