Imports BeldeRex.MLI

''' <summary>Een klasse om een venster met een videoweergave van MSEPlayer te tonen als native window</summary>
Public Class VideoViewer
    ''' <summary>Het venster voor de video voor MSEPlayer</summary>
    Private WithEvents _frm_video As Form
    Private WithEvents _tl As Languages
    Private _pl As clPlayer
    Private _icon As Icon
    Private WithEvents wmp As AxWMPLib.AxWindowsMediaPlayer
    Private WithEvents topMostSetting As Settings.Setting

    ''' <summary>Geeft weer als het videovenster zichtbaar is voor MSEPlayer</summary>
    Public ReadOnly Property isWeergegeven() As Boolean
        Get
            ' Before the first window exists the field is Nothing; the resulting exception is
            ' reported as not visible.
            Try
                Return _frm_video.Visible
            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property

    ''' <summary>Geeft een nieuwe instantie van de Videoviewer klasse terug</summary>
    ''' <param name="pl">De mediaplayer waaraan de videoviewer wordt gekoppeld</param>
    ''' <param name="tl">Stelt taalbestanden ter beschikking via de VideoViewer klasse</param>
    ''' <param name="icon">Het icoon dat aan het venster gegeven wordt</param>
    Public Sub New(ByVal pl As clPlayer, ByVal tl As Languages, ByVal icon As Icon, ByVal topMostSetting As Settings.Setting)
        _pl = pl
        _tl = tl
        _icon = icon
        wmp = pl.MediaPlayer
        Me.topMostSetting = topMostSetting
    End Sub

    '''<summary>Start een venster voor de videoweergave van MSEPlayer</summary>
    Public Sub VideoWeergeven()
        ' A visible window is kept as is; otherwise a new Form is built, because a closed Form
        ' cannot be shown again.
        If _frm_video IsNot Nothing AndAlso _frm_video.Visible Then
            Exit Sub
        Else
            _frm_video = New Form
            _frm_video.Icon = _icon
            _frm_video.Text = My.Application.Info.Title & " - " & _tl.Value("vid")
            ' The same player control moves into each new window, since a control has only one
            ' parent at a time.
            _frm_video.Controls.Add(_pl.MediaPlayer)
            _frm_video.TopMost = topMostSetting.GetBoolean
            _frm_video.Show()
            _pl.MediaPlayer.uiMode = "none"
            _pl.MediaPlayer.enableContextMenu = False
            _pl.MediaPlayer.stretchToFit = True
            ' The new Form is passed as sender so handlers can reach the window itself.
            RaiseEvent VensterGeopend(_frm_video, New EventArgs)
        End If
    End Sub

    ''' <summary>Sluit het videovenster</summary>
    Public Sub VideoVerbergen()
        _frm_video.Close()
    End Sub

    ''' <summary>Vindt plaats wanneer het videovenster wordt gesloten</summary>
    Private Sub _frm_video_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles _frm_video.FormClosing
        ' The player is removed first so it is not disposed together with the closing Form and
        ' can be placed in the next window.
        _frm_video.Controls.Remove(_pl.MediaPlayer)
        RaiseEvent VensterGesloten(sender, New EventArgs)
    End Sub

    ''' <summary>Wordt geklikt op het mediaplayer-videovenster, maar enkel als dit gebeurt als het in fullscreen-modus is</summary>
    Private Sub wmp_ClickEvent(ByVal sender As Object, ByVal e As AxWMPLib._WMPOCXEvents_ClickEvent) Handles wmp.ClickEvent
        If wmp.fullScreen Then
        End If
    End Sub

    Private Sub topMostSetting_SettingChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles topMostSetting.SettingChanged
        ' The setting can change before a window exists; an open window takes the new value at
        ' once.
        If _frm_video IsNot Nothing Then
            _frm_video.TopMost = topMostSetting.GetBoolean
        End If
    End Sub

    Private Sub _tl_NewFile(ByVal sender As Object, ByVal e As BeldeRex.Events.NewLanguageEventArgs) Handles _tl.NewFile
        ' A language change before any window has been opened fails on the Nothing field and
        ' is ignored; the next window reads the title anyway.
        Try
            _frm_video.Text = My.Application.Info.Title & " - " & _tl.Value("vid")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Treedt op als het venster voor de videoweergave wordt geopend
    ''' </summary>
    ''' <param name="sender">De instantie van de Form klasse die het videovenster voorstelt</param>
    ''' <param name="e">EventArgs</param>
    Public Event VensterGeopend(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Treedt op als het venster voor de videoweergave wordt afgesloten
    ''' </summary>
    ''' <param name="sender">De instantie van de Form klasse die het videovenster voorstelt</param>
    ''' <param name="e">EventArgs</param>
    Public Event VensterGesloten(ByVal sender As Object, ByVal e As EventArgs)
End Class
