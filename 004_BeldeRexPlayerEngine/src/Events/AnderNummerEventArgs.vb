Namespace Events
    ''' <summary>
    ''' EventArgs voor als het nummer van een mediabestand wordt gewijzigd in de afspeellijst
    ''' </summary>
    Public Class AnderNummerEventArgs
        Inherits EventArgs

        ''' <summary>Verkrijgt de naam van het gewijzigde bestand</summary>
        Public ReadOnly Property Bestand() As String
            Get
                Return _best
            End Get
        End Property
        Private _best As String

        ''' <summary>Verkrijgt de index voor de wijziging</summary>
        Public ReadOnly Property OudeIndex() As Integer
            Get
                Return _oind
            End Get
        End Property
        Private _oind As Integer

        ''' <summary>Verkrijgt de index na de wijziging</summary>
        Public ReadOnly Property NieuweIndex() As Integer
            Get
                Return _nind
            End Get
        End Property
        Private _nind As Integer

        ''' <summary>
        ''' Start een nieuwe instantie van de AnderNummerEventArgs klasse
        ''' </summary>
        ''' <param name="bestand">De naam van het gewijzigde bestand</param>
        ''' <param name="oind">De originele positie van het gewijzigde bestand</param>
        ''' <param name="nind">De nieuwe positie van het gewijzigde bestand</param>
        Public Sub New(ByVal bestand As String, ByVal oind As Integer, ByVal nind As Integer)
            ' The fields are set only in the constructors, so the arguments cannot change after
            ' the event is raised.
            _best = bestand
            _oind = oind
            _nind = nind
        End Sub

        ''' <summary>
        ''' Start een nieuwe instantie van de AnderNummerEventArgs klasse
        ''' </summary>
        ''' <param name="bestand">De naam van het gewijzigde bestand</param>
        Public Sub New(ByVal bestand As String)
            _best = bestand
            ' Without positions both indices become -1, which no valid list index can be, so
            ' handlers should test for it before using them as indices.
            _oind = -1
            _nind = -1
        End Sub
    End Class
End Namespace
