''' <summary>
''' Biedt eigenschappen van een lid.
''' </summary>
Public Class clInfo
    'Waarden bepalen
    Private _bestand As String
    ''' <summary>
    ''' This is a plain holder filled by callers. No property validates or converts its value,
    ''' so empty or Nothing strings pass through unchanged.
    ''' </summary>
    Private _titel As String
    Private _album As String
    Private _artiest As String
    ''' <summary>
    ''' Bitrate stays 0 until set, so 0 means both unknown and unset. Titel, Album, Artiest and
    ''' Bestand stay Nothing until assigned.
    ''' </summary>
    Private _bitrate As Integer

    ''' <summary>
    ''' Het bestand van het lid.
    ''' </summary>
    Public Property Bestand() As String
        Get
            Return _bestand
        End Get
        Set(ByVal value As String)
            _bestand = value
        End Set
    End Property

    ''' <summary>
    ''' De titel van het lid.
    ''' </summary>
    Public Property Titel() As String
        Get
            Return _titel
        End Get
        Set(ByVal value As String)
            _titel = value
        End Set
    End Property

    ''' <summary>
    ''' Het album waartoe het lid behoort.
    ''' </summary>
    Public Property Album() As String
        Get
            Return _album
        End Get
        Set(ByVal value As String)
            _album = value
        End Set
    End Property

    ''' <summary>
    ''' De artiest die het lid heeft gemaakt.
    ''' </summary>
    Public Property Artiest() As String
        Get
            Return _artiest
        End Get
        Set(ByVal value As String)
            _artiest = value
        End Set
    End Property

    ''' <summary>
    ''' De bitsnelheid van opslag.
    ''' </summary>
    Public Property Bitrate() As Integer
        Get
            Return _bitrate
        End Get
        Set(ByVal value As Integer)
            _bitrate = value
        End Set
    End Property

End Class
