''' <summary>
''' Reads what the playlist shows of an MP3 file: its ID3v1 tag and the bitrate of its first MPEG
''' audio frame. Setting Filename reads the file; a file that can't be read throws.
''' </summary>
Public Class MP3Info
    Private _filename As String = ""
    Private _tag As New ID3v1Tag
    Private _bitrate As Integer

    ' Kilobits per second by bitrate index (1 to 14) for MPEG1 layers I, II, III and for MPEG2 and
    ' 2.5 layer I, then layers II and III.
    Private Shared ReadOnly _bitrates As Integer()() = {
        New Integer() {0, 32, 64, 96, 128, 160, 192, 224, 256, 288, 320, 352, 384, 416, 448},
        New Integer() {0, 32, 48, 56, 64, 80, 96, 112, 128, 160, 192, 224, 256, 320, 384},
        New Integer() {0, 32, 40, 48, 56, 64, 80, 96, 112, 128, 160, 192, 224, 256, 320},
        New Integer() {0, 32, 48, 56, 64, 80, 96, 112, 128, 144, 160, 176, 192, 224, 256},
        New Integer() {0, 8, 16, 24, 32, 40, 48, 56, 64, 80, 96, 112, 128, 144, 160}}

    ' How far past the start (and any ID3v2 tag) the first frame is looked for.
    Private Const ZoekLengte As Integer = 65536

    Public Property Filename() As String
        Get
            Return _filename
        End Get
        Set(ByVal value As String)
            Using fs As New IO.FileStream(value, IO.FileMode.Open, IO.FileAccess.Read)
                _tag = LeesID3v1(fs)
                _bitrate = LeesBitrate(fs)
            End Using
            _filename = value
        End Set
    End Property

    Public ReadOnly Property ID3v1Tag() As ID3v1Tag
        Get
            Return _tag
        End Get
    End Property

    ''' <summary>Bits per second of the first MPEG audio frame, 0 when none is found.</summary>
    Public ReadOnly Property Bitrate() As Integer
        Get
            Return _bitrate
        End Get
    End Property

    Private Shared Function LeesID3v1(ByVal fs As IO.FileStream) As ID3v1Tag
        Dim tag As New ID3v1Tag
        If fs.Length < 128 Then Return tag
        Dim b(127) As Byte
        fs.Seek(-128, IO.SeekOrigin.End)
        fs.Read(b, 0, 128)
        If Text(b, 0, 3) <> "TAG" Then Return tag

        tag.m_blnTagAvailable = True
        tag.m_strTitle = Text(b, 3, 30)
        tag.m_strArtist = Text(b, 33, 30)
        tag.m_strAlbum = Text(b, 63, 30)
        tag.m_strYear = Text(b, 93, 4)
        ' Version 1.1 keeps a zero byte and the track number in the last two comment bytes.
        If b(125) = 0 AndAlso b(126) <> 0 Then
            tag.m_bytTagVersion = ID3v1TagVersionEnum.Version11
            tag.m_strComment = Text(b, 97, 28)
            tag.m_bytTrack = b(126)
        Else
            tag.m_bytTagVersion = ID3v1TagVersionEnum.Version10
            tag.m_strComment = Text(b, 97, 30)
        End If
        tag.m_bytGenre = b(127)
        Return tag
    End Function

    Private Shared Function Text(ByVal b As Byte(), ByVal start As Integer, ByVal length As Integer) As String
        Return Latin1.GetString(b, start, length).TrimEnd(ChrW(0), " "c)
    End Function

    Private Shared ReadOnly Latin1 As Global.System.Text.Encoding = Global.System.Text.Encoding.GetEncoding(28591)

    Private Shared Function LeesBitrate(ByVal fs As IO.FileStream) As Integer
        Dim b(9) As Byte
        Dim start As Long = 0
        fs.Seek(0, IO.SeekOrigin.Begin)
        ' An ID3v2 tag: "ID3", version, flags, then its size in four 7-bit bytes; a footer adds 10.
        If fs.Read(b, 0, 10) = 10 AndAlso Text(b, 0, 3) = "ID3" Then
            start = 10 + ((CLng(b(6)) << 21) Or (CLng(b(7)) << 14) Or (CLng(b(8)) << 7) Or b(9))
            If (b(5) And &H10) <> 0 Then start += 10
        End If

        Dim data(ZoekLengte + 3) As Byte
        fs.Seek(start, IO.SeekOrigin.Begin)
        Dim n As Integer = fs.Read(data, 0, data.Length)
        For i As Integer = 0 To n - 4
            If data(i) = &HFF AndAlso (data(i + 1) And &HE0) = &HE0 Then
                Dim versie As MPEGVersionEnum = CType((data(i + 1) >> 3) And 3, MPEGVersionEnum)
                Dim laag As LayerEnum = CType((data(i + 1) >> 1) And 3, LayerEnum)
                Dim index As Integer = data(i + 2) >> 4
                If versie <> MPEGVersionEnum.Reserved AndAlso laag <> LayerEnum.Reserved AndAlso
                   index > 0 AndAlso index < 15 AndAlso ((data(i + 2) >> 2) And 3) <> 3 Then
                    Dim tabel As Integer
                    If versie = MPEGVersionEnum.MPEG1 Then
                        tabel = LayerEnum.LayerI - laag
                    ElseIf laag = LayerEnum.LayerI Then
                        tabel = 3
                    Else
                        tabel = 4
                    End If
                    Return _bitrates(tabel)(index) * 1000
                End If
            End If
        Next
        Return 0
    End Function
End Class
