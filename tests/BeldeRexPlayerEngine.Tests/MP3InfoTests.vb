''' <summary>
''' Checks that MP3Info reads ID3v1 tags and the bitrate from files Hulp.Mp3 writes, including one
''' with an ID3v2 tag in front, and that it gives empty values for a file with neither. Each file
''' test sets Filename and then reads the parsed values. ID3v1TagLengthRules works on a lone
''' ID3v1Tag to check its field limits and genre names.
''' </summary>
Public Class MP3InfoTests

    <Fact>
    Public Sub ReadsID3v10AndMpeg1Bitrate()
        Using h As New Hulp
            Dim m As New MP3Info
            ' The comment is exactly 30 characters and fills its field with no zero byte before
            ' the last one, so the tag reads as version 1.0 rather than 1.1.
            m.Filename = h.Mp3("a.mp3", "Titel", "Artiest", "Album", commentaar:="Dertig tekens commentaar hier!")
            Assert.True(m.ID3v1Tag.TagAvailable)
            Assert.Equal(ID3v1TagVersionEnum.Version10, m.ID3v1Tag.TagVersion)
            Assert.Equal("Titel", m.ID3v1Tag.Title)
            Assert.Equal("Artiest", m.ID3v1Tag.Artist)
            Assert.Equal("Album", m.ID3v1Tag.Album)
            Assert.Equal("2001", m.ID3v1Tag.Year)
            Assert.Equal("Dertig tekens commentaar hier!", m.ID3v1Tag.Comment)
            Assert.Equal(17, m.ID3v1Tag.Genre)
            Assert.Equal(128000, m.Bitrate)
        End Using
    End Sub

    <Fact>
    Public Sub ReadsID3v11TrackAfterAnID3v2TagAndMpeg2Bitrate()
        Using h As New Hulp
            Dim m As New MP3Info
            ' The ID3v2 tag holds bytes that look like a 320 kbps MPEG1 frame: they are skipped.
            Dim pad = h.Mp3("b.mp3", "T", track:=7, commentaar:="kort", header:=Hulp.Mpeg2Frame, id3v2:=300)
            Dim bytes = File.ReadAllBytes(pad)
            ' Offsets 20 to 22 lie inside the 300-byte ID3v2 body, which runs from offset 10 to
            ' 309.
            bytes(20) = &HFF : bytes(21) = &HFB : bytes(22) = &HE0
            File.WriteAllBytes(pad, bytes)
            m.Filename = pad
            Assert.Equal(ID3v1TagVersionEnum.Version11, m.ID3v1Tag.TagVersion)
            Assert.Equal(7, m.ID3v1Tag.Track)
            Assert.Equal("kort", m.ID3v1Tag.Comment)
            ' The bitrate must come from the real 208-byte frames after the tag.
            Assert.Equal(64000, m.Bitrate)
        End Using
    End Sub

    <Fact>
    Public Sub NoTagAndNoFrameGiveEmptyValuesAndAMissingFileThrows()
        Using h As New Hulp
            Dim pad = Path.Combine(h.Map, "ruis.mp3")
            ' 1000 zero bytes hold neither "TAG" nor a frame header.
            File.WriteAllBytes(pad, New Byte(999) {})
            Dim m As New MP3Info
            m.Filename = pad
            Assert.False(m.ID3v1Tag.TagAvailable)
            Assert.Equal("", m.ID3v1Tag.Title)
            Assert.Equal(0, m.Bitrate)
            Assert.ThrowsAny(Of IOException)(Sub() m.Filename = Path.Combine(h.Map, "weg.mp3"))
        End Using
    End Sub

    <Fact>
    Public Sub ID3v1TagLengthRules()
        Dim t As New ID3v1Tag
        t.Title = New String("x"c, 30)
        Assert.Throws(Of Exception)(Sub() t.Title = New String("x"c, 31))
        Assert.Throws(Of Exception)(Sub() t.Year = "19999")
        t.Comment = New String("c"c, 30)
        ' Switching to version 1.1 cuts the stored 30-character comment to 28, and after that 29
        ' characters are refused.
        t.TagVersion = ID3v1TagVersionEnum.Version11
        Assert.Equal(28, t.Comment.Length)
        Assert.Throws(Of Exception)(Sub() t.Comment = New String("c"c, 29))
        Assert.Equal("Rock", t.GetGenreString(17))
        Assert.Equal("Fast Fusion", t.GetGenreString(84))
        ' A genre number with no name gives an empty string.
        Assert.Equal("", t.GetGenreString(255))
    End Sub
End Class
