' Wraps a TCP server that receives remote-control text and turns it into player commands.
' StartServer reads the host address from the shared settings, listens on the fixed port 8974 and
' stores the parsed address back. SetIp changes the stored host for the next start. Received text
' goes from the server's DataOntvangen event through KrijgCommando, which raises Commando for
' recognised messages. The server's stop event is passed on as ServerGestopt.
Imports System.Net
Public Class clsLan
    Public Event Commando(ByVal cmd As functies)
    Private WithEvents _server As Lan.TCPServer
    Dim _poort As Integer = 8974
    Dim _eigenIP As IPAddress
    ''' <summary>
    ''' Numbering starts at 1, so pauze is 2 and volgende is 5.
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
            ' Before StartServer, _server is Nothing; the resulting exception is caught and
            ' reported as not active.
            Try
                Return _server.IsActief
            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property
    Public ReadOnly Property ServerIP() As String
        Get
            Return _eigenIP.ToString
        End Get
    End Property
    Public Sub SetIp(ByVal eigenIP As IPAddress)
        My.Application.instel.PutItem("sHost", eigenIP.ToString)
        _eigenIP = eigenIP
    End Sub
    Public Sub StartServer()

        Try
            ' A missing or unparsable host makes Parse throw. The exception is swallowed and no
            ' server is started.
            _eigenIP = IPAddress.Parse(My.Application.instel("sHost", "").GetString)
            _server = New Lan.TCPServer(_eigenIP, _poort)
            _server.Start()
            My.Application.instel.PutItem("sHost", _eigenIP.ToString)
        Catch ex As Exception
        End Try
    End Sub
    Public Sub StopServer()
        Try
            _server.Stop()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub KrijgCommando(ByVal tekst As String)
        Dim cmd As functies
        If tekst.StartsWith("/msepl:") Then
            ' Removes the 7-character prefix; for example "/msepl:volgende" leaves "volgende".
            ' Matching is by prefix, so "stopnu" also maps to stop. Unknown text, or text without
            ' the prefix, raises nothing.
            Dim opdracht As String = tekst.Remove(0, 7)
            If opdracht.StartsWith("afspelen") Then
                cmd = functies.afspelen
            ElseIf opdracht.StartsWith("pauze") Then
                cmd = functies.pauze
            ElseIf opdracht.StartsWith("stop") Then
                cmd = functies.[stop]
            ElseIf opdracht.StartsWith("vorige") Then
                cmd = functies.vorige
            ElseIf opdracht.StartsWith("volgende") Then
                cmd = functies.volgende
            Else
                'do nothing
                Exit Sub
            End If
            RaiseEvent Commando(cmd)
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
