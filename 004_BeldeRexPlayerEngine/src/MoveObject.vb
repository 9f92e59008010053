''' <summary>
''' Lets a form be dragged from any control: MoveForm releases the mouse capture, then sends the
''' form a non-client left-button-down on its caption, so Windows starts its own move loop.
''' </summary>
Public Class MoveObject
    Public Const WM_NCLBUTTONDOWN As Short = &HA1
    Public Const HTCAPTION As Short = 2


    Private Declare Function ReleaseCapture Lib "user32" () As Integer

    Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As Integer) As Integer

    Public Shared Sub MoveForm(ByRef Frm As Form)
        Call ReleaseCapture()
        Call SendMessage(Frm.Handle.ToInt32, WM_NCLBUTTONDOWN, HTCAPTION, 0)
    End Sub

End Class
