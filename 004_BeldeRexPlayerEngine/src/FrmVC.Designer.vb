Partial Class FrmVC
    Inherits System.Windows.Forms.Form

    'Vormoverschrijvingen verwijderen schoner gemaakt.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Vereist door de Windows Form-ontwerper
    Private components As System.ComponentModel.IContainer

    'Tagopmerking: uw Windows Form-ontwerper gebruikt de volgende procedure.
    'U kunt deze wijzigen met behulp van de Windows Form-ontwerper.  
    'Gebruik de code-editor niet als u deze wilt wijzigen.
    Friend WithEvents TcBVolume As System.Windows.Forms.TrackBar
    Friend WithEvents PcBMute As System.Windows.Forms.PictureBox
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.TcBVolume = New TrackBar
        Me.PcBMute = New PictureBox
        CType(Me.TcBVolume, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PcBMute, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TcBVolume
        '
        Me.TcBVolume.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TcBVolume.AutoSize = False
        Me.TcBVolume.Location = New Point(24, 0)
        Me.TcBVolume.Maximum = 100
        Me.TcBVolume.Name = "TcBVolume"
        Me.TcBVolume.Size = New Size(107, 36)
        Me.TcBVolume.TabIndex = 0
        Me.TcBVolume.TabStop = False
        Me.TcBVolume.TickFrequency = 10
        '
        'PcBMute
        '
        Me.PcBMute.Image = My.Resources.Resources.MuteUit
        Me.PcBMute.Location = New Point(8, 8)
        Me.PcBMute.Name = "PcBMute"
        Me.PcBMute.Size = New Size(16, 16)
        Me.PcBMute.SizeMode = PictureBoxSizeMode.AutoSize
        Me.PcBMute.TabIndex = 1
        Me.PcBMute.TabStop = False
        '
        'FrmVC
        '
        Me.AutoScaleBaseSize = New Size(5, 13)
        Me.ClientSize = New Size(129, 31)
        Me.Controls.Add(Me.PcBMute)
        Me.Controls.Add(Me.TcBVolume)
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmVC"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = SizeGripStyle.Hide
        Me.StartPosition = FormStartPosition.Manual
        Me.Text = "Volume"
        CType(Me.TcBVolume, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PcBMute, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
