' Holds the fields of an ID3v1 tag in memory and applies the format's fixed field sizes when
' values are set through the public properties. Title, Artist and Album take at most 30
' characters, Year at most 4, and Comment 30 or 28 depending on the tag version; anything longer
' raises an Exception. Changing TagVersion to 1.1 shortens an existing comment to fit the smaller
' limit. The Friend fields let code in the same assembly read or write the values directly,
' without these checks, and GetGenreString turns a genre code into its name.
Option Strict On
Option Explicit On 
Imports System.Array

Public Class ID3v1Tag

    ''' <summary>
    ''' Exposed only through the read-only TagAvailable, so only assembly code writing this Friend
    ''' field can change it from False.
    ''' </summary>
    Friend m_blnTagAvailable As Boolean = False
    ''' <summary>
    ''' Defaults to 1.0, so a new instance starts with the 30-character comment limit.
    ''' </summary>
    Friend m_bytTagVersion As ID3v1TagVersionEnum = ID3v1TagVersionEnum.Version10
    Friend m_strArtist As String = ""
    Friend m_strTitle As String = ""
    Friend m_strAlbum As String = ""
    Friend m_strYear As String = ""
    Friend m_strComment As String = ""
    Friend m_bytGenre As Byte = 0
    ''' <summary>
    ''' No property shown reads or writes this field, and GetGenreString does not fill it.
    ''' </summary>
    Friend m_strGenreString As String = ""
    ''' <summary>
    ''' Zero by default; as a Byte it always stays within 0 to 255.
    ''' </summary>
    Friend m_bytTrack As Byte = 0

    Public ReadOnly Property TagAvailable() As Boolean
        Get
            Return m_blnTagAvailable
        End Get
    End Property
    Public Property TagVersion() As ID3v1TagVersionEnum
        Get
            Return m_bytTagVersion
        End Get
        Set(ByVal Value As ID3v1TagVersionEnum)
            ' The field is set before the length check so that the Comment setter already applies
            ' the 1.1 limit, and assigning the 28-character substring then passes. For example, a
            ' 30-character comment keeps its first 28 characters, and switching back to 1.0 does
            ' not restore the two that were removed.
            m_bytTagVersion = Value
            If m_bytTagVersion = ID3v1TagVersionEnum.Version11 And Me.Comment.Length > 28 Then
                Me.Comment = Me.Comment.Substring(0, 28)
            End If
        End Set
    End Property
    Public Property Title() As String
        Get
            Return m_strTitle
        End Get
        Set(ByVal Value As String)
            ' Length counts the characters of the String; when the exception is thrown, the field
            ' keeps its previous value.
            If Value.Length > 30 Then
                Throw New Exception("The length of the property 'Title' must be equal or less than 30 bytes.")
            End If
            m_strTitle = Value
        End Set
    End Property
    Public Property Artist() As String
        Get
            Return m_strArtist
        End Get
        Set(ByVal Value As String)
            If Value.Length > 30 Then
                Throw New Exception("The length of the property 'Artist' must be equal or less than 30 bytes.")
            End If
            m_strArtist = Value
        End Set
    End Property
    Public Property Album() As String
        Get
            Return m_strAlbum
        End Get
        Set(ByVal Value As String)
            If Value.Length > 30 Then
                Throw New Exception("The length of the property 'Album' must be equal or less than 30 bytes.")
            End If
            m_strAlbum = Value
        End Set
    End Property
    Public Property Year() As String
        Get
            Return m_strYear
        End Get
        Set(ByVal Value As String)
            ' Allows up to four characters, such as "1999"; the text is not checked to be numeric.
            If Value.Length > 4 Then
                Throw New Exception("The length of the property 'Year' must be equal or less than 4 bytes.")
            End If
            m_strYear = Value
        End Set
    End Property
    Public Property Track() As Byte
        Get
            Return m_bytTrack
        End Get
        Set(ByVal Value As Byte)
            ' Any byte is stored as given; 0 is the default.
            m_bytTrack = Value
        End Set
    End Property
    Public Property Comment() As String
        Get
            Return m_strComment
        End Get
        Set(ByVal Value As String)
            ' The limit follows the current version, so set TagVersion before Comment: a 29- or
            ' 30-character comment is rejected under 1.1 but accepted under 1.0.
            Select Case m_bytTagVersion
                Case ID3v1TagVersionEnum.Version10
                    If Value.Length > 30 Then
                        Throw New Exception("The length of the property 'Comment' must be equal or less than 30 bytes for tag version 1.0.")
                    End If
                    m_strComment = Value
                Case ID3v1TagVersionEnum.Version11
                    If Value.Length > 28 Then
                        Throw New Exception("The length of the property 'Comment' must be equal or less than 28 bytes for tag version 1.1.")
                    End If
                    m_strComment = Value
            End Select
        End Set
    End Property
    Public Property Genre() As Byte
        Get
            Return Me.m_bytGenre
        End Get
        Set(ByVal Value As Byte)
            ' Any byte is accepted; codes past the genre list are handled only when the name is
            ' looked up in GetGenreString.
            Me.m_bytGenre = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the name stored at position bytGenre in the standard genre list, for example 0 gives
    ''' "Blues" and 17 gives "Rock". A code past the list, such as 255 for no genre, gives "". It
    ''' reads only the argument, not m_bytGenre, and does not set m_strGenreString.
    ''' </summary>
    Public Function GetGenreString(ByVal bytGenre As Byte) As String
        ' The array is rebuilt on every call, and each name's position in it is its genre code.
        Dim strGenres() As String = New String() {"Blues", "Classic Rock", "Country", "Dance", "Disco", "Funk", "Grunge", "Hip - Hop", "Jazz", _
            "Metal", "New Age", "Oldies", "Other", "Pop", "R&B", "Rap", "Reggae", "Rock", "Techno", "Industrial", "Alternative", "Ska", "Death Metal", _
            "Pranks", "Soundtrack", "Euro -Techno", "Ambient", "Trip -Hop", "Vocal", "Jazz Funk", "Fusion", "Trance", "Classical", "Instrumental", "Acid", _
            "House", "Game", "Sound Clip", "Gospel", "Noise", "AlternRock", "Bass", "Soul", "Punk", "Space", "Meditative", "Instrumental Pop", "Instrumental Rock", _
            "Ethnic", "Gothic", "Darkwave", "Techno -Industrial", "Electronic", "Pop -Folk", "Eurodance", "Dream", "Southern Rock", "Comedy", "Cult", "Gangsta", _
            "Top 40", "Christian Rap", "Pop/Funk", "Jungle", "Native American", "Cabaret", "New Wave", "Psychadelic", "Rave", "Showtunes", "Trailer", "Lo - Fi", _
            "Tribal", "Acid Punk", "Acid Jazz", "Polka", "Retro", "Musical", "Rock & Roll", "Hard Rock", "Folk", "Folk/Rock", "National Folk", "Swing", "Fast Fusion", _
            "Bebob", "Latin", "Revival", "Celtic", "Bluegrass", "Avantgarde", "Gothic Rock", "Progressive Rock", "Psychedelic Rock", "Symphonic Rock", _
            "Slow Rock", "Big Band", "Chorus", "Easy Listening", "Acoustic", "Humour", "Speech", "Chanson", "Opera", "Chamber Music", "Sonata", "Symphony", _
            "Booty Bass", "Primus", "Porn Groove", "Satire", "Slow Jam", "Club", "Tango", "Samba", "Folklore", "Ballad", "Power Ballad", "Rhythmic Soul", _
            "Freestyle", "Duet", "Punk Rock", "Drum Solo", "A Cappella", "Euro - House", "Dance Hall", "Goa", "Drum & Bass", "Club - House", "Hardcore", _
            "Terror", "Indie", "BritPop", "Negerpunk", "Polsk Punk", "Beat", "Christian Gangsta Rap", "Heavy Metal", "Black Metal", "Crossover", _
            "Contemporary Christian", "Christian Rock", "Merengue", "Salsa", "Thrash Metal", "Anime", "JPop", "Synthpop"}
        ' Comparing with the array length before indexing keeps every Byte value, which cannot be
        ' negative, from raising an out-of-range error.
        If bytGenre >= strGenres.Length Then Return ""
        Return strGenres(bytGenre)
    End Function

End Class
