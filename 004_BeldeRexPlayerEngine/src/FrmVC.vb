''' <summary>
''' A small volume popup that reports a trackbar value and a mute toggle to its owner through
''' events, and closes itself as soon as it loses focus. Scrolling clears mute and raises
''' StilAanUit, but raises NieuweWaarde only when doeniets is False. Clicking the picture toggles
''' mute. Closing raises both the volume and the mute state once more, so listeners always get the
''' final values. waardes rebuilds the caption after each change and on activation.
''' </summary>
Public Class FrmVC
#Region "Ruimte voor declaraties"
    ''' <summary>
    ''' Starts True, so scrolling raises no NieuweWaarde until a caller sets doeniets to False.
    ''' </summary>
    Private _doeniets As Boolean = True
#End Region
#Region "Ruimte voor Events"
    Delegate Sub NieuweWaardeEventHandler(ByVal waarde As Integer)
    Event NieuweWaarde As NieuweWaardeEventHandler
    Delegate Sub StilAanUitEventHandler(ByVal waarde As Boolean)
    Event StilAanUit As StilAanUitEventHandler
    Delegate Sub VergrootbaarVeranderdEventHandler(ByVal waarde As Boolean)
    Event VergrootbaarVeranderd As VergrootbaarVeranderdEventHandler
#End Region

    ''' <summary>
    ''' tl may be Nothing; waardes then shows only the bare number as the caption.
    ''' </summary>
    Public Sub New(ByRef tl As BeldeRex.MLI.Languages)

        MyBase.New()
        '       Deze aanroep is vereist door de Windows Form-ontwerper.
        InitializeComponent()

        '       Voeg iedere initialisatie toe na de aanroep van InitializeComponent().
        '   Tijdelijke talen
        Me.tl = tl

    End Sub

    Private _stil As Boolean

#Region "Properties"

    Public Property waarde() As Integer
        Get
            Return TcBVolume.Value
        End Get
        Set(ByVal Value As Integer)
            TcBVolume.Value = Value
        End Set
    End Property

    Public Property stil() As Boolean
        Get
            Return _stil
        End Get
        Set(ByVal Value As Boolean)
            ' Only swaps the picture and stores the flag; raising StilAanUit is left to the
            ' handlers in this form.
            If Value = True Then
                PcBMute.Image = My.Resources.Mute
            Else
                PcBMute.Image = My.Resources.MuteUit
            End If
            _stil = Value
        End Set
    End Property

    Public Property Vergrootbaar() As Boolean
        Get
            Return _vergrootbaar
        End Get
        Set(ByVal Value As Boolean)
            _vergrootbaar = Value
            If Value = False Then
                Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
            Else
                Me.FormBorderStyle = FormBorderStyle.SizableToolWindow
            End If
            ' Raised on every set, even when the value is unchanged.
            RaiseEvent VergrootbaarVeranderd(Value)
        End Set
    End Property

    Public Property doeniets() As Boolean
        Get
            Return _doeniets
        End Get
        Set(ByVal Value As Boolean)
            _doeniets = Value
        End Set
    End Property
#End Region

#Region "Variabelen"
    Private _vergrootbaar As Boolean
#End Region

#Region "Eigen ruimte"
    Dim tl As BeldeRex.MLI.Languages
#End Region

    ''' <summary>
    ''' Closing here also fires FrmVC_Closing, which pushes the final volume and mute state to
    ''' listeners.
    ''' </summary>
    Private Sub FrmVC_Deactivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        Me.Close()
    End Sub

    Private Sub TcBVolume_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TcBVolume.Scroll
        ' Moving the slider always unmutes, so the picture and listeners are reset before any new
        ' value is reported.
        Me.stil = False
        RaiseEvent StilAanUit(False)
        If Not doeniets Then
            RaiseEvent NieuweWaarde(TcBVolume.Value)
        End If
        waardes()
    End Sub

    Private Sub PcBMute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PcBMute.Click
        If stil = True Then
            Me.stil = False
        Else
            Me.stil = True
        End If
        RaiseEvent StilAanUit(stil)
        waardes()
    End Sub

    Private Sub FrmVC_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        RaiseEvent NieuweWaarde(TcBVolume.Value)

        RaiseEvent StilAanUit(stil)
    End Sub
    Private Sub FrmVC_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        waardes()
    End Sub
    ''' <summary>
    ''' Example: when muted and tl is present, the caption is the "vlme" text plus " (0)". When
    ''' unmuted at volume 40 with no tl, the caption is just "40".
    ''' </summary>
    Private Sub waardes()
        If stil Then
            If Not (tl Is Nothing) Then
                Me.Text = tl.Value("vlme") & " (0)"
            Else
                Me.Text = 0
            End If
        Else
            If Not (tl Is Nothing) Then
                Me.Text = tl.Value("vlme") & " (" & waarde & ")"
            Else
                Me.Text = waarde
            End If
        End If
    End Sub

    Private Sub FrmVC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Keeps the height fixed at the designer size, while the width can grow up to the primary
        ' screen width.
        Me.MinimumSize = Me.Size
        Me.MaximumSize = New Size(Screen.PrimaryScreen.Bounds.Width, Me.Size.Height)
    End Sub

    Private Sub FrmVC_Move(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Move
        ' After each move, the right and bottom checks compare against the working area's width
        ' and height only, ignoring its offset.
        Dim area As Rectangle = My.Computer.Screen.WorkingArea

        If Me.Left + Me.Width > area.Width Then
            Me.Left = area.Width - Me.Width
        End If

        If Me.Top + Me.Height > area.Height Then
            Me.Top = area.Height - Me.Height
        End If

        ' Runs after the right and bottom clamps, so a form larger than the area ends up pinned at
        ' the top-left.
        If Me.Top < 0 Then
            Me.Top = 0
        End If

        If Me.Left < 0 Then
            Me.Left = 0
        End If
    End Sub

End Class
