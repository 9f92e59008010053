Namespace Events
    ''' <summary>
    ''' Geeft aan of er een nieuw bestand wordt gebruikt of niet
    ''' </summary>
    Public Class NieuwGebruikEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Verkrijgt of er een nieuw bestand wordt gebruikt
        ''' </summary>
        Public ReadOnly Property NieuwGebruik() As Boolean
            Get
                Return _nieuwGebruik
            End Get
        End Property
        Private _nieuwGebruik As Boolean

        ''' <summary>
        ''' Verkrijgt of er voorheen een bestand werd gebruikt
        ''' </summary>
        Public ReadOnly Property VorigGebruik() As Boolean
            Get
                Return _vorigGebruik
            End Get
        End Property
        Private _vorigGebruik As Boolean

        ''' <summary>
        ''' Start een nieuwe instantie van de NieuwGebruikEventArgs klasse
        ''' </summary>
        ''' <param name="nieuwGebruik">Geeft aan of er een nieuw bestand wordt gebruikt of niet</param>
        ''' <param name="vorigGebruik">Geeft aan of er voorheen een bestand werd gebruikt</param>
        Public Sub New(ByVal nieuwGebruik As Boolean, ByVal vorigGebruik As Boolean)
            ' Both flags are independent and all four combinations are possible; True and False
            ' means a file is now in use where none was before.
            _nieuwGebruik = nieuwGebruik
            _vorigGebruik = vorigGebruik
        End Sub
    End Class
End Namespace
