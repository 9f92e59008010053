' Shows a small window that mirrors and controls a clPlayer's volume, balance and playback
' position. Load reads both the language table and the player, so the constructor must supply them
' first. After that, a timer polls the player on each tick to refresh the info line, the balance
' bar and the seek bar. Scroll handlers write user changes back to the player. Event handlers
' react to changes in volume, in the topmost setting and in the language.
Imports BeldeRex.MLI
Imports BeldeRex.Player.Engine

Public Class FrmEQ
#Region "constructor"
    Public Sub New(ByVal tl As Languages, ByVal wmp As clPlayer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.tl = tl
        Me.wmp = wmp
    End Sub
#End Region

#Region "Variabelen"
    Private WithEvents tl As Languages
    Private WithEvents wmp As clPlayer
    Private WithEvents vba As BeldeRex.Settings.Setting = My.Application.instel("vba", False)
#End Region

#Region "Methodes"
    Private Sub ZetTaal()
        Dim dubbelepunt As String = ":"
        Me.lblZoeken.Text = Me.tl.Value("zkn") & dubbelepunt
        Me.lblVlu.Text = Me.tl.Value("vlme") & dubbelepunt
        Me.lblBlns.Text = Me.tl.Value("blns") & dubbelepunt

        Me.Text = My.Application.Info.Title & " - " & Me.tl.Value("vlmzb")
    End Sub
#End Region

#Region "Events"
    Private Sub FrmEQ_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ZetTaal()
        Me.tmEQ.Start()
        Me.HSVol.Value = Me.wmp.Volume

        Me.FBReset.Language = Me.tl
        ' Overrides the designer's TopMost = True. vba_SettingChanged keeps it in step afterwards.
        Me.TopMost = Me.vba.GetBoolean
    End Sub

    Private Sub UpdateInfoTekst()
        Me.lblInfo.Text = "(" & Me.wmp.HuidigePositieString & ") " & Me.tl.Value("vlme") & ": " & Me.wmp.Volume & " " & Me.tl.Value("blns") & ": " & Me.wmp.BalansString
    End Sub

    Private Sub tmEQ_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmEQ.Tick
        Me.UpdateInfoTekst()

        Me.TBBalans.Value = Me.wmp.Balans
        Try
            ' The seek maximum is the track length plus 8. If the length conversion or the
            ' position assignment throws, the catch empties the bar.
            Me.HSZoek.Maximum = CInt(Me.wmp.LengteNummer) + 8
            Me.HSZoek.Value = Me.wmp.HuidigePositie

        Catch ex As Exception
            ' Value is zeroed before Maximum, so it is never above the new maximum, which the
            ' scroll bar would reject.
            Me.HSZoek.Value = 0
            Me.HSZoek.Maximum = 0
        End Try

    End Sub

    Private Sub HSVol_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HSVol.Scroll
        Try
            ' Any exception from the player is swallowed, so scrolling raises no error.
            Me.wmp.Volume = e.NewValue
        Catch ex As Exception

        End Try

    End Sub

    Private Sub TBBalans_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBBalans.Scroll
        Me.wmp.Balans = Me.TBBalans.Value
    End Sub

    Private Sub wmp_AnderVolume(ByVal sender As Object, ByVal e As Player.Engine.Events.NieuwVolumeEventArgs) Handles wmp.AnderVolume
        ' The timer never refreshes HSVol, so this handler keeps it in step when the volume
        ' changes elsewhere.
        Me.HSVol.Value = Me.wmp.Volume
        Me.UpdateInfoTekst()
    End Sub

    Private Sub HSZoek_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HSZoek.Scroll
        Try
            Me.wmp.HuidigePositie = e.NewValue
        Catch ex As Exception

        End Try
    End Sub

    Private Sub FBReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FBReset.Click
        ' Only the player is updated here; TBBalans follows on the timer's next tick.
        Me.wmp.Balans = 0
    End Sub

    Private Sub vba_SettingChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles vba.SettingChanged
        Me.TopMost = Me.vba.GetBoolean
    End Sub

    Private Sub tl_NewFile(ByVal sender As Object, ByVal e As BeldeRex.Events.NewLanguageEventArgs) Handles tl.NewFile
        Me.ZetTaal()
    End Sub
#End Region

End Class
