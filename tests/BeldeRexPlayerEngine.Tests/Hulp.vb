Imports System.Text

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Test files: small MP3 files written here, a language file, and waiting on the player's clock.</summary>
Public NotInheritable Class Hulp
    Implements IDisposable

    ''' <summary>
    ''' A new folder under the temp path for each instance; the GUID in "N" format keeps parallel
    ''' instances apart.
    ''' </summary>
    Public ReadOnly Map As String = Path.Combine(Path.GetTempPath(), "engine-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Map, "Languages"))
        ' Each line of the language file is a key and a text, separated by a semicolon.
        File.WriteAllText(Path.Combine(Map, "Languages", "Test.msel"),
            "gecent;Centered" & vbLf & "blinks;left" & vbLf & "brechts;right" & vbLf & "obkd;unknown" & vbLf &
            "ophbds;loading" & vbLf & "trck;Track" & vbLf & "vid;Video" & vbLf & "vlme;Volume" & vbLf)
    End Sub

    Public Function Taal() As BeldeRex.MLI.Languages
        Dim tl As New BeldeRex.MLI.Languages(Map)
        tl.FromLanguageName("Test")
        Return tl
    End Function

    ''' <summary>MPEG1 layer III 128 kbps 44.1 kHz frame header; a frame is 417 bytes.</summary>
    Public Shared ReadOnly Mpeg1Frame As Byte() = {&HFF, &HFB, &H90, 0}
    ''' <summary>MPEG2 layer III 64 kbps 22.05 kHz frame header; a frame is 208 bytes.</summary>
    Public Shared ReadOnly Mpeg2Frame As Byte() = {&HFF, &HF3, &H80, 0}

    ''' <summary>Writes an MP3 file: an optional ID3v2 tag, frames, and an optional ID3v1 tag.</summary>
    Public Function Mp3(naam As String, Optional titel As String = Nothing, Optional artiest As String = "",
                        Optional album As String = "", Optional frames As Integer = 10,
                        Optional header As Byte() = Nothing, Optional id3v2 As Integer = 0,
                        Optional track As Byte = 0, Optional commentaar As String = "") As String
        If header Is Nothing Then header = Mpeg1Frame
        ' The check is by reference, so only the shared Mpeg2Frame array gives 208-byte frames;
        ' any other header, including an equal copy, gives 417.
        Dim lengte As Integer = If(header Is Mpeg2Frame, 208, 417)
        Dim b As New List(Of Byte)
        If id3v2 > 0 Then
            b.AddRange(Encoding.ASCII.GetBytes("ID3"))
            ' Version 3, no flags, then the tag size as four 7-bit bytes, highest first; for 300
            ' these are 0, 0, 2, 44, because 2 * 128 + 44 = 300.
            b.AddRange(New Byte() {3, 0, 0, CByte((id3v2 >> 21) And 127), CByte((id3v2 >> 14) And 127), CByte((id3v2 >> 7) And 127), CByte(id3v2 And 127)})
            ' The tag body is id3v2 zero bytes, so the first frame starts at offset 10 + id3v2.
            b.AddRange(New Byte(id3v2 - 1) {})
        End If
        For i As Integer = 1 To frames
            b.AddRange(header)
            ' New Byte(lengte - 5) holds lengte - 4 zeros, so with the 4 header bytes each frame
            ' is exactly lengte bytes: 4 + 413 = 417.
            b.AddRange(New Byte(lengte - 5) {})
        Next
        ' The ID3v1 tag is added only when a title is given: "TAG", 30-byte title, artist and
        ' album, 4-byte year, 30 bytes of comment, then the genre byte, 128 bytes in all.
        If titel IsNot Nothing Then
            b.AddRange(Encoding.ASCII.GetBytes("TAG"))
            For Each tekst In {titel, artiest, album}
                b.AddRange(Veld(tekst, 30))
            Next
            b.AddRange(Veld("2001", 4))
            If track > 0 Then
                b.AddRange(Veld(commentaar, 28))
                ' With a track, the comment shrinks to 28 bytes and is followed by a zero byte and
                ' the track number, the ID3v1.1 layout.
                b.Add(0)
                b.Add(track)
            Else
                b.AddRange(Veld(commentaar, 30))
            End If
            ' Genre 17, which ID3v1Tag names Rock.
            b.Add(17)
        End If
        Dim pad As String = Path.Combine(Map, naam)
        ' Creates subfolders in the name, such as disc/ for the CD test.
        Directory.CreateDirectory(Path.GetDirectoryName(pad))
        File.WriteAllBytes(pad, b.ToArray())
        Return pad
    End Function

    Private Shared Function Veld(tekst As String, lengte As Integer) As Byte()
        Dim b(lengte - 1) As Byte
        ' The field is zero-filled, so shorter text ends in zeros; text longer than lengte makes
        ' GetBytes throw, and so does a Nothing text.
        Encoding.ASCII.GetBytes(tekst, 0, tekst.Length, b, 0)
        Return b
    End Function

    ''' <summary>Lets the message loop run (the player's timers) until the condition holds.</summary>
    Public Shared Function WachtTot(voorwaarde As Func(Of Boolean), Optional ms As Integer = 5000) As Boolean
        Dim klok = Diagnostics.Stopwatch.StartNew()
        ' The condition is checked before any waiting, so one that already holds returns True
        ' without pumping messages; otherwise it returns False once more than ms milliseconds have
        ' passed.
        While Not voorwaarde()
            If klok.ElapsedMilliseconds > ms Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Return True
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            ' A failed delete, for example of a file the player still holds open, is ignored so
            ' that Dispose never throws.
            Directory.Delete(Map, True)
        Catch
        End Try
    End Sub
End Class
