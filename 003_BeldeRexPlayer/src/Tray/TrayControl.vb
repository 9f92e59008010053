' Shows the player controls as five separate notification-area icons, one per button; a left click
' on any of them raises CommandoUitvoeren with the matching player command. Whether each icon
' shows is stored per button in application settings, and Knoppen combines that with an overall
' on/off state kept in nuAan. Icon images come from a style object that fills imlPlayer. The
' constructor sets them directly, while later style loads arrive through NieuweStijl, which also
' saves the chosen style. Tooltip texts come from the language object and are rebuilt when it
' raises NewFile.
Imports BeldeRex.MLI
Namespace Tray
Public Class TrayControl
    Private WithEvents niAfspelen As New NotifyIcon
    Private WithEvents niPauze As New NotifyIcon
    Private WithEvents niStop As New NotifyIcon
    Private WithEvents niVorig As New NotifyIcon
    Private WithEvents niVolgend As New NotifyIcon
    Private WithEvents _style As style
    Private WithEvents _tl As Languages
    ''' <summary>
    ''' Filled and cleared by the style object; positions 0 to 4 are play, pause, stop, next, prev.
    ''' </summary>
    Private imlPlayer As New ImageList
    Private ctm As ContextMenuStrip

    ''' <summary>
    ''' Holds the last value passed to Knoppen, which Herstel and IsActief read.
    ''' </summary>
    Private nuAan As Boolean = False
    Enum SpelerKnoppen
        afspelen = 0
        pauze = 1
        [stop] = 2
        vorige = 3
        volgende = 4
    End Enum
    ''' <summary>
    ''' The icons are hidden, the five settings are written, and the icons are then shown per the
    ''' new settings; this ends in the on state even if the icons were off before.
    ''' </summary>
    Public Sub ZetWeergegevenKnoppen(ByVal afspelen As Boolean, ByVal pauze As Boolean, ByVal [stop] As Boolean, ByVal vorige As Boolean, ByVal volgende As Boolean)
        Knoppen(False)
        With My.Application.instel
            .PutItem("afspw", afspelen) : .PutItem("pauzw", pauze) : .PutItem("stopw", [stop]) : .PutItem("vorgw", vorige) : .PutItem("volgw", volgende)
        End With
        Knoppen(True)
    End Sub
    ''' <summary>
    ''' A button with no stored setting counts as shown, because the default is True; a value
    ''' outside the enum gives False.
    ''' </summary>
    Public Function KrijgWeergegeven(ByVal knop As SpelerKnoppen) As Boolean
        With My.Application.instel
            Select Case knop
                Case SpelerKnoppen.afspelen : Return .Item("afspw", True).GetBoolean()
                Case SpelerKnoppen.pauze : Return .Item("pauzw", True).GetBoolean()
                Case SpelerKnoppen.stop : Return .Item("stopw", True).GetBoolean()
                Case SpelerKnoppen.vorige : Return .Item("vorgw", True).GetBoolean()
                Case SpelerKnoppen.volgende : Return .Item("volgw", True).GetBoolean()
                Case Else : Return False
            End Select
        End With
    End Function
    Public Sub Herstel()
        ' Does nothing while the icons are off, so it never brings hidden icons back.
        If nuAan Then Knoppen(False) : Knoppen(True)
    End Sub
    Public Sub Knoppen(ByVal aan As Boolean)
        ' Each icon is visible only when aan and that button's own setting are both True; And
        ' evaluates both sides, so the setting is read even when aan is False.
        niVolgend.Visible = aan And KrijgWeergegeven(SpelerKnoppen.volgende)
        niVorig.Visible = aan And KrijgWeergegeven(SpelerKnoppen.vorige)
        niStop.Visible = aan And KrijgWeergegeven(SpelerKnoppen.stop)
        niPauze.Visible = aan And KrijgWeergegeven(SpelerKnoppen.pauze)
        niAfspelen.Visible = aan And KrijgWeergegeven(SpelerKnoppen.afspelen)
        nuAan = aan
    End Sub
    Private Sub ZetTaal()
        ' Each tooltip is the language text plus this suffix: "Play" with title "Player" becomes
        ' "Play - Player".
        Dim ap As String = " - " & My.Application.Info.Title
        niAfspelen.Text = _tl.Value("afsp") & ap : niPauze.Text = _tl.Value("pze") & ap : niStop.Text = _tl.Value("stp") & ap : niVorig.Text = _tl.Value("vrg") & ap : niVolgend.Text = _tl.Value("vlg") & ap
    End Sub

    Public Sub New(ByVal tl As Languages, ByVal ContextMenu As ContextMenuStrip)
        _tl = tl
        ZetTaal()

        ctm = ContextMenu
        ' All five icons share one context menu.
        niAfspelen.ContextMenuStrip = ctm : niPauze.ContextMenuStrip = ctm : niStop.ContextMenuStrip = ctm : niVolgend.ContextMenuStrip = ctm : niVorig.ContextMenuStrip = ctm

        Try
            ' An empty stored style is replaced by zwart before it is read back and passed to
            ' style.
            If My.Application.instel.Item("stijl", "zwart").GetString = "" Then My.Application.instel.PutItem("stijl", "zwart")
            ' The language code is lowercased because style compares it with lowercased key
            ' endings.
            _style = New style(imlPlayer, LCase(tl.Value("lanc")), My.Application.instel.Item("stijl", "zwart").GetString)
        Finally
            ' The NieuweStijl event from the style constructor fires before _style is assigned, so
            ' the handler does not run and icons are set here. This also runs when loading throws.
            ' Indexes follow OpenAfbeeldingen: 3 next, 4 prev. Without the five images loading
            ' failed, and that failure is passed on.
            If imlPlayer.Images.Count = 5 Then
                niVolgend.Icon = BeldeRex.Imager.IconTools.ImageToIcon(imlPlayer.Images(3)) : niVorig.Icon = BeldeRex.Imager.IconTools.ImageToIcon(imlPlayer.Images(4))
                niStop.Icon = BeldeRex.Imager.IconTools.ImageToIcon(imlPlayer.Images(2)) : niPauze.Icon = BeldeRex.Imager.IconTools.ImageToIcon(imlPlayer.Images(1))
                niAfspelen.Icon = BeldeRex.Imager.IconTools.ImageToIcon(imlPlayer.Images(0))
            End If
        End Try
    End Sub

    Private Sub niAfspelen_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles niAfspelen.MouseClick
        ' Only the left button raises a command; other buttons leave the icon to its shared
        ' context menu.
        If e.Button = Windows.Forms.MouseButtons.Left Then RaiseEvent CommandoUitvoeren(Me, New CommandoEventArgs(Player.Engine.clPlayer.Commandos.afspelen))
    End Sub
    Private Sub niPauze_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles niPauze.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then RaiseEvent CommandoUitvoeren(Me, New CommandoEventArgs(Player.Engine.clPlayer.Commandos.pauze))
    End Sub
    Private Sub niStop_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles niStop.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then RaiseEvent CommandoUitvoeren(Me, New CommandoEventArgs(Player.Engine.clPlayer.Commandos.Stoppen))
    End Sub
    Private Sub niVorig_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles niVorig.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then RaiseEvent CommandoUitvoeren(Me, New CommandoEventArgs(Player.Engine.clPlayer.Commandos.vorige))
    End Sub
    Private Sub niVolgend_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles niVolgend.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then RaiseEvent CommandoUitvoeren(Me, New CommandoEventArgs(Player.Engine.clPlayer.Commandos.volgende))
    End Sub

    ''' <summary>
    ''' Callers can list or load styles through this object; a load through it raises NieuweStijl
    ''' and updates the icons here.
    ''' </summary>
    Public Function KrijgStijl() As style
        Return _style
    End Function
    Private Sub _style_NieuweStijl(ByVal sender As Object, ByVal e As NieuweStijlEventArgs) Handles _style.NieuweStijl
        niVolgend.Icon = BeldeRex.Imager.IconTools.ImageToIcon(imlPlayer.Images(3)) : niVorig.Icon = BeldeRex.Imager.IconTools.ImageToIcon(imlPlayer.Images(4))
        niStop.Icon = BeldeRex.Imager.IconTools.ImageToIcon(imlPlayer.Images(2)) : niPauze.Icon = BeldeRex.Imager.IconTools.ImageToIcon(imlPlayer.Images(1))
        ' The style is saved to the settings only for loads after construction; the first style
        ' was read from that setting.
        niAfspelen.Icon = BeldeRex.Imager.IconTools.ImageToIcon(imlPlayer.Images(0)) : My.Application.instel.PutItem("stijl", e.Stijl.ToString())
    End Sub

    Private Sub _tl_NewFile(ByVal sender As Object, ByVal e As BeldeRex.Events.NewLanguageEventArgs) Handles _tl.NewFile
        ' The tooltips are rebuilt when the language object reports a new file.
        ZetTaal()
    End Sub

    Public ReadOnly Property IsActief() As Boolean
        Get
            Return nuAan
        End Get
    End Property
    Public Event CommandoUitvoeren(ByVal sender As Object, ByVal commando As CommandoEventArgs)
End Class
''' <summary>
''' Carries the player command chosen by the clicked icon.
''' </summary>
Public Class CommandoEventArgs : Inherits EventArgs
    Private _cmd As Engine.clPlayer.Commandos
    Public Sub New(ByVal cmd As Engine.clPlayer.Commandos)
        _cmd = cmd
    End Sub
    Public ReadOnly Property Commando() As Engine.clPlayer.Commandos
        Get
            Return _cmd
        End Get
    End Property
End Class
End Namespace
