Imports System.Runtime.InteropServices

''' <summary>
''' Sends the current song to every running Messenger window as "now playing" text, or clears it.
''' </summary>
Public Class MSNMuziekInfo
    ' Windows API declarations
    Private Declare Function SendMessage Lib "user32" Alias _
            "SendMessageA" (ByVal Hwnd As Int32, ByVal wMsg As Int32, _
            ByVal wParam As Int32, ByVal lParam As Int32) As Int32
    Private Declare Function FindWindow Lib "user32" Alias _
        "FindWindowA" (ByVal lpClassName As String, _
        ByVal lpWindowName As String) As Int32

    ' The class and window names go in only, as plain ANSI strings; a null window name matches any.
    Private Declare Function FindWindowEx Lib "user32" Alias _
        "FindWindowExA" (ByVal hWnd1 As Int32, _
            ByVal hWnd2 As Int32, <MarshalAs(UnmanagedType.LPStr)> ByVal lpsz1 As String, _
            <MarshalAs(UnmanagedType.LPStr)> ByVal lpsz2 As String) As Int32

    Private Structure COPYDATASTRUCT
        Public dwData As Int32
        Public cbData As Int32
        Public lpData As Int32
    End Structure
    Private Const WM_COPYDATA As Int16 = &H4A

    ' Copy variables into copydata structures
    Public Function VarPtr(ByVal o As Object) As Int32
        Dim gch As GCHandle = _
            GCHandle.Alloc(o, GCHandleType.Pinned)
        VarPtr = gch.AddrOfPinnedObject.ToInt32
        gch.Free()
    End Function

    ' stopt muziekinfo in Messenger
    Public Sub wisMuziekInfo()
        ' The show flag goes in as 0 here, which tells Messenger to hide the music info.
        StuurInfo("", "", "", Nothing, "{0} - {1}", False)
    End Sub
    ' zet muziekinfo in Messenger
    Public Sub ZetMuziekInfo(ByRef artiest As String, ByRef titel As String)
        StuurInfo(artiest, titel, "")
    End Sub
    ' stuur informatie naar Messenger
    Private Sub StuurInfo(ByRef r_sArtiest As String, ByRef r_sTitel As String, ByRef r_sAlbum As String, Optional ByRef r_sWMContentID As String = Nothing, Optional ByRef r_sFormat As String = "{0} - {1}", Optional ByRef r_bShow As Boolean = True)
        Dim myWindow As Int32
        Dim sMsg As String
        Dim cds As COPYDATASTRUCT

        ' In VB "\0" is a literal backslash followed by zero, not an escape; only the final Chr(0)
        ' is a real null character. Abs(CInt(True)) turns VB's -1 into 1, and False gives 0.
        sMsg = "\0Music\0" & _
        System.Math.Abs(CInt(r_bShow)) & "\0" & _
            r_sFormat & "\0" & r_sArtiest & "\0" & _
            r_sTitel & "\0\0" & r_sWMContentID & _
            "\0" & Chr(0)

        cds.dwData = &H547
        ' The text and the structure stay pinned, at the address passed on, until every window
        ' has had the message.
        Dim pinMsg As GCHandle = GCHandle.Alloc(sMsg, GCHandleType.Pinned)
        cds.lpData = pinMsg.AddrOfPinnedObject.ToInt32
        ' .NET strings are UTF-16, so the byte count is two per character.
        cds.cbData = (Len(sMsg) * 2)
        Dim pinCds As GCHandle = GCHandle.Alloc(cds, GCHandleType.Pinned)

        ' Check number of instances
        Do
            ' Any more client windows?
            myWindow = FindWindowEx(0&, myWindow, "MsnMsgrUIManager", Nothing)

            ' Yes - send it the titleinfo
            If myWindow > 0 Then _
                SendMessage(myWindow, WM_COPYDATA, _
                0&, pinCds.AddrOfPinnedObject.ToInt32)

        Loop Until myWindow = 0
        pinCds.Free()
        pinMsg.Free()
    End Sub
End Class
