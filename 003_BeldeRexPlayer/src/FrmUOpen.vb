Imports System.IO
Public Class FrmUOpen
    Friend OFD As New OpenFileDialog
    ''' <summary>
    ''' Returns the path or address typed or picked in the form after OK, or an empty string on
    ''' cancel. Before showing the form it fills the combo box with the history file's lines, and on
    ''' OK it writes every combo item back to that file.
    ''' </summary>
    Public Shared Function OpenURL(ByVal hoofdform As IWin32Window, ByVal tl As MLI.Languages) As String
        Try
            ' OFD is the form's own dialog, so both are disposed when the block ends.
            Using venster As New FrmUOpen, bladerDialoog As OpenFileDialog = venster.OFD
                Dim mPFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\BeldeRex\Player"
                Dim geschiedenisBestand As String = mPFolder & "\ges.renvobex"
                If File.Exists(geschiedenisBestand) Then
                    Dim r As New StreamReader(geschiedenisBestand)
                    ' Each line of the history file becomes one combo item, in file order.
                    While Not r.EndOfStream()
                        venster.cmbBladeren.Items.Add(r.ReadLine)
                    End While
                    r.Close()
                End If

                venster.ZetTaal(tl)

                Dim dr As DialogResult = venster.ShowDialog(hoofdform)

                If dr = DialogResult.OK Then
                    'Bestand opslaan!
                    ' A history that cannot be written does not undo the confirmed choice.
                    Try
                        ' Overwrites the whole file with the items as they stand when the form
                        ' closes, so an entry added by the OK button's handler is kept. A missing
                        ' folder throws here and is swallowed.
                        Dim w As New StreamWriter(geschiedenisBestand)
                        For Each str As Object In venster.cmbBladeren.Items
                            w.WriteLine(str)
                        Next
                        w.Close()
                    Catch
                    End Try
                    ' Returns the combo text, not the selected item, so typed text that is not in
                    ' the list also counts.
                    Return venster.cmbBladeren.Text
                Else
                    Return ""
                End If
            End Using
        Catch ex As Exception
            ' Any other failure returns an empty string, the same value as a cancel.
            Return ""
        End Try
    End Function
    Public Sub ZetTaal(ByVal tl As MLI.Languages)
        With tl
            Me.Text = .Value("uopen", "%e", "")
            lblUInfo.Text = .Value("uoinf", "%p", My.Application.Info.Title)
            lblOpen.Text = .Value("opn") & ":"
            knpOK.Text = .Value("ok")
            knpAnnuleren.Text = .Value("ann")
            knpBladeren.Text = .Value("bldn", "%e", "")
            ' The filter alternates description and pattern, giving three choices: MP3, general
            ' audio and video.
            OFD.Filter = .Value("mp3b") & "|*.mp3|" & .Value("aaud", "%pk", ";") & "|*.mp3;*.wma;*.mid;*.wav|" & .Value("avib", "%pk", ";") & "|*.avi;*.mpg;*.wmv"
        End With
    End Sub
    Private Sub cmbBladeren_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBladeren.TextChanged
        Dim path As String = cmbBladeren.Text
        ' A second character of ":" marks a drive path. "C:\a\song.MP3" ends in "mp3", so OK is
        ' enabled, while "C:\a.flac" gives "lac" and stays disabled. Other non-empty text, such as
        ' an address, always enables OK.
        If Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(path, 2), 1) = ":" Then
            Select Case LCase(Microsoft.VisualBasic.Right(path, 3))
                Case "mp3", "wma", "wav", "mid", "avi", "mpg", "wmv"
                    knpOK.Enabled = True
                Case Else
                    knpOK.Enabled = False
            End Select
        Else
            If path = "" Then
                knpOK.Enabled = False
            Else
                knpOK.Enabled = True
            End If
        End If
    End Sub

    Private Sub knpBladeren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles knpBladeren.Click
        ' Reset on every click, so the browse dialog always starts in the Music folder.
        OFD.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyMusic)
        If OFD.ShowDialog() = DialogResult.OK Then
            cmbBladeren.Text = OFD.FileName
        End If
    End Sub

    Private Sub knpOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles knpOK.Click
        ' FindStringExact ignores case, so the history never holds two entries that differ only in
        ' case.
        If cmbBladeren.FindStringExact(cmbBladeren.Text) = -1 Then
            cmbBladeren.Items.Add(cmbBladeren.Text)
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start(My.Application.mseweb)
    End Sub
End Class
