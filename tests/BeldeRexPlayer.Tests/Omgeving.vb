Imports System.Runtime.InteropServices
Imports BeldeRex.Settings

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A test's own settings folder (XDG_CONFIG_HOME, where ApplicationData points under Mono) and
''' settings, a language file beside the program, small media files, and the player's main window.
''' </summary>
Public NotInheritable Class Omgeving
    Implements IDisposable

    Public ReadOnly Map As String = Path.Combine(Path.GetTempPath(), "player-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Shared AppMap As String = AppDomain.CurrentDomain.BaseDirectory
    Public ReadOnly Instellingen As String
    Public ReadOnly Processen As New List(Of Process)
    Private _speler As FRMPlayer

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Map, "BeldeRex", "Player"))
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Map)
        Instellingen = Path.Combine(Map, "BeldeRex", "Player", "instel.renvobex")
        File.WriteAllText(Path.Combine(AppMap, "Languages", "Test.msel"),
            "lanc;en" & vbLf & "afsp;Play" & vbLf & "pze;Pause" & vbLf & "tl;Language" & vbLf & "vid;Film" & vbLf & "bstnd;File" & vbLf)
        App.instel = New SettingTools(Instellingen)
        ' Windows of earlier tests keep listening to the old LAN link.
        App.lan = New BeldeRex.Player.clsLan
    End Sub

    Friend Shared Function App() As BeldeRex.Player.My.MyApplication
        Return BeldeRex.Player.My.MyProject.Application
    End Function

    ''' <summary>The player inside the main window.</summary>
    Public Shared Function Player(venster As FRMPlayer) As clPlayer
        Return DirectCast(venster.pnlSpeler.Controls(0), clPlayer)
    End Function


    ''' <summary>The main window, made as the program makes it and shown.</summary>
    Public Function Speler() As FRMPlayer
        If _speler Is Nothing Then
            _speler = New FRMPlayer
            _speler.Show()
            Application.DoEvents()
        End If
        Return _speler
    End Function

    ''' <summary>An MP3 file of about the given length (MPEG1 layer III, 128 kbps) with an ID3v1 title.</summary>
    Public Function Mp3(naam As String, titel As String, Optional seconden As Integer = 30) As String
        Dim b As New List(Of Byte)
        Dim frame(416) As Byte
        frame(0) = &HFF : frame(1) = &HFB : frame(2) = &H90
        For i As Integer = 1 To seconden * 44100 \ 1152
            b.AddRange(frame)
        Next
        Dim tag(127) As Byte
        Text.Encoding.ASCII.GetBytes("TAG" & titel).CopyTo(tag, 0)
        b.AddRange(tag)
        Dim pad As String = Path.Combine(Map, naam)
        File.WriteAllBytes(pad, b.ToArray())
        Return pad
    End Function

    Public Function Lijst(naam As String, ParamArray bestanden As String()) As String
        Dim pad As String = Path.Combine(Map, naam)
        File.WriteAllLines(pad, bestanden)
        Return pad
    End Function

    ''' <summary>Lets the message loop run until the condition holds.</summary>
    Public Shared Function WachtTot(voorwaarde As Func(Of Boolean), Optional ms As Integer = 10000) As Boolean
        Dim klok = Diagnostics.Stopwatch.StartNew()
        While Not voorwaarde()
            If klok.ElapsedMilliseconds > ms Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Return True
    End Function

    ''' <summary>Runs actie on the first open window of type T once it appears, from the message loop, as a user would.</summary>
    Public Shared Sub BijVenster(Of T As Form)(actie As Action(Of T))
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms
                                    If TypeOf f Is T AndAlso f.Visible Then
                                        tm.Stop()
                                        actie(DirectCast(f, T))
                                        Exit Sub
                                    End If
                                Next
                            End Sub
        tm.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If _speler IsNot Nothing Then _speler.Dispose()
        For Each p In Processen
            If Not p.HasExited Then p.Kill()
        Next
        File.Delete(Path.Combine(AppMap, "Languages", "Test.msel"))
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Nothing)
        Try
            Directory.Delete(Map, True)
        Catch
        End Try
    End Sub
End Class

''' <summary>
''' Starts the program as a user does, in its own process, and finds and closes its windows through
''' the X server by their titles.
''' </summary>
Public NotInheritable Class Programma
    Public Shared Function Start(omgeving As Omgeving, ParamArray args As String()) As Process
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(Omgeving.AppMap, "BeldeRexPlayer.exe") & """ " & String.Join(" ", args)) With {.UseShellExecute = False}
        psi.EnvironmentVariables("XDG_CONFIG_HOME") = omgeving.Map
        psi.EnvironmentVariables("HOME") = omgeving.Map
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Dim p As Process = Process.Start(psi)
        omgeving.Processen.Add(p)
        Return p
    End Function

    Private Declare Function XOpenDisplay Lib "libX11.so.6" (ByVal naam As IntPtr) As IntPtr
    Private Declare Function XDefaultRootWindow Lib "libX11.so.6" (ByVal d As IntPtr) As IntPtr
    Private Declare Function XQueryTree Lib "libX11.so.6" (ByVal d As IntPtr, ByVal w As IntPtr, ByRef root As IntPtr, ByRef parent As IntPtr, ByRef kinderen As IntPtr, ByRef aantal As Integer) As Integer
    Private Declare Function XFetchName Lib "libX11.so.6" (ByVal d As IntPtr, ByVal w As IntPtr, ByRef naam As IntPtr) As Integer
    Private Declare Function XInternAtom Lib "libX11.so.6" (ByVal d As IntPtr, <MarshalAs(UnmanagedType.LPStr)> ByVal naam As String, ByVal bestaand As Boolean) As IntPtr
    Private Declare Function XSendEvent Lib "libX11.so.6" (ByVal d As IntPtr, ByVal w As IntPtr, ByVal doorgeven As Boolean, ByVal masker As IntPtr, ByVal gebeurtenis As Long()) As Integer
    Private Declare Function XFlush Lib "libX11.so.6" (ByVal d As IntPtr) As Integer
    Private Declare Function XCloseDisplay Lib "libX11.so.6" (ByVal d As IntPtr) As Integer

    ''' <summary>The top-level window with exactly this title, or zero.</summary>
    Public Shared Function Venster(titel As String) As IntPtr
        Dim d As IntPtr = XOpenDisplay(IntPtr.Zero)
        Try
            Dim root, parent, kinderen As IntPtr, aantal As Integer
            XQueryTree(d, XDefaultRootWindow(d), root, parent, kinderen, aantal)
            For i As Integer = 0 To aantal - 1
                Dim w As IntPtr = Marshal.ReadIntPtr(kinderen, i * IntPtr.Size)
                Dim naam As IntPtr
                If XFetchName(d, w, naam) <> 0 AndAlso Marshal.PtrToStringAnsi(naam) = titel Then Return w
            Next
            Return IntPtr.Zero
        Finally
            XCloseDisplay(d)
        End Try
    End Function

    Public Shared Function WachtOpVenster(titel As String) As IntPtr
        Dim w As IntPtr
        Omgeving.WachtTot(Function()
                              w = Venster(titel)
                              Return w <> IntPtr.Zero
                          End Function, 30000)
        Return w
    End Function

    ''' <summary>Asks the window to close, as a window manager's close button does (WM_DELETE_WINDOW).</summary>
    Public Shared Sub Sluit(w As IntPtr)
        Dim d As IntPtr = XOpenDisplay(IntPtr.Zero)
        Dim e(23) As Long
        e(0) = 33 ' ClientMessage
        e(2) = 1
        e(3) = d.ToInt64()
        e(4) = w.ToInt64()
        e(5) = XInternAtom(d, "WM_PROTOCOLS", False).ToInt64()
        e(6) = 32
        e(7) = XInternAtom(d, "WM_DELETE_WINDOW", False).ToInt64()
        XSendEvent(d, w, False, IntPtr.Zero, e)
        XFlush(d)
        XCloseDisplay(d)
    End Sub
End Class
