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
                Return _nieuwGebr
            End Get
        End Property
        Private _nieuwGebr As Boolean

        ''' <summary>
        ''' Verkrijgt of er voorheen een bestand werd gebruikt
        ''' </summary>
        Public ReadOnly Property VorigGebruik() As Boolean
            Get
                Return _vorigGebr
            End Get
        End Property
        Private _vorigGebr As Boolean

        ''' <summary>
        ''' Start een nieuwe instantie van de NieuwGebruikEventArgs klasse
        ''' </summary>
        ''' <param name="ngebr">Geeft aan of er een nieuw bestand wordt gebruikt of niet</param>
        ''' <param name="vgebr">Geeft aan of er voorheen een bestand werd gebruikt</param>
        Public Sub New(ByVal ngebr As Boolean, ByVal vgebr As Boolean)
            ' Both flags are independent and all four combinations are possible; True and False
            ' means a file is now in use where none was before.
            _nieuwGebr = ngebr
            _vorigGebr = vgebr
        End Sub
    End Class
End Namespace
