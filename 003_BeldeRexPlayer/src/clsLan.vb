Imports System.Net
''' <summary>
''' Bridges the LAN server to the player. Text received as "/msepl:&lt;name&gt;" is raised as a
''' Commando event.
''' </summary>
Public Class clsLan
    Public Event Commando(ByVal cmd As functies)
    Private WithEvents _server As Lan.TCPServer
    Dim _iport As Integer = 8974
    Dim _eip As IPAddress
    ''' <summary>
    ''' Values start at 1.
    ''' </summary>
    Enum functies
        afspelen = 1
        pauze
        [stop]
        vorige
        volgende
    End Enum
    Public ReadOnly Property IsActief() As Boolean
        Get
            ' _server is Nothing until StartServer has created it, and the Catch turns that case
            ' into False.
            Try
                Return _server.IsActief
            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property
    Public ReadOnly Property ServerIP() As String
        Get
            Return _eip.ToString
        End Get
    End Property
    ''' <summary>
    ''' Only stores the address, which the next StartServer reads back. A server that is already
    ''' running keeps its old address.
    ''' </summary>
    Public Sub SetIp(ByVal eigenIP As IPAddress)
        My.Application.instel.PutItem("sHost", eigenIP.ToString)
        _eip = eigenIP
    End Sub
    Public Sub StartServer()

        Try
            ' A missing or unparsable "sHost" throws here, so the server never starts and IsActief
            ' stays False.
            _eip = IPAddress.Parse(My.Application.instel("sHost", "").GetString)
            _server = New Lan.TCPServer(_eip, _iport)
            _server.Start()
            My.Application.instel.PutItem("sHost", _eip.ToString)
        Catch ex As Exception
        End Try
    End Sub
    Public Sub StopServer()
        Try
            _server.Stop()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub KrijgCommando(ByVal _ot As String)
        Dim _cmd As functies
        If _ot.StartsWith("/msepl:") Then
            ' The seven characters removed are the "/msepl:" prefix. Matching uses StartsWith, so
            ' trailing text after a command name is ignored.
            Dim _s As String = _ot.Remove(0, 7)
            If _s.StartsWith("afspelen") Then
                _cmd = functies.afspelen
            ElseIf _s.StartsWith("pauze") Then
                _cmd = functies.pauze
            ElseIf _s.StartsWith("stop") Then
                _cmd = functies.[stop]
            ElseIf _s.StartsWith("vorige") Then
                _cmd = functies.vorige
            ElseIf _s.StartsWith("volgende") Then
                _cmd = functies.volgende
            Else
                'do nothing
                Exit Sub
            End If
            RaiseEvent Commando(_cmd)
        End If
    End Sub
    Private Sub _server_DataOntvangen(ByVal sender As Object, ByVal e As BeldeRex.Lan.Events.InformatieOntvangenEventArgs) Handles _server.DataOntvangen
        KrijgCommando(e.Tekst)
    End Sub
    Public Event ServerGestopt()

    Private Sub _server_ServerGestopt(ByVal sender As Object, ByVal e As System.EventArgs) Handles _server.ServerGestopt
        RaiseEvent ServerGestopt()
    End Sub
End Class
