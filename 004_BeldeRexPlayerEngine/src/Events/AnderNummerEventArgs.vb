Namespace Events
    ''' <summary>
    ''' EventArgs voor als het nummer van een mediabestand wordt gewijzigd in de afspeellijst
    ''' </summary>
    Public Class AnderNummerEventArgs
        Inherits EventArgs

        ''' <summary>Verkrijgt de naam van het gewijzigde bestand</summary>
        Public ReadOnly Property Bestand() As String
            Get
                Return _bestand
            End Get
        End Property
        Private _bestand As String

        ''' <summary>Verkrijgt de index voor de wijziging</summary>
        Public ReadOnly Property OudeIndex() As Integer
            Get
                Return _oudeIndex
            End Get
        End Property
        Private _oudeIndex As Integer

        ''' <summary>Verkrijgt de index na de wijziging</summary>
        Public ReadOnly Property NieuweIndex() As Integer
            Get
                Return _nieuweIndex
            End Get
        End Property
        Private _nieuweIndex As Integer

        ''' <summary>
        ''' Start een nieuwe instantie van de AnderNummerEventArgs klasse
        ''' </summary>
        ''' <param name="bestand">De naam van het gewijzigde bestand</param>
        ''' <param name="oudeIndex">De originele positie van het gewijzigde bestand</param>
        ''' <param name="nieuweIndex">De nieuwe positie van het gewijzigde bestand</param>
        Public Sub New(ByVal bestand As String, ByVal oudeIndex As Integer, ByVal nieuweIndex As Integer)
            ' The fields are set only in the constructors, so the arguments cannot change after
            ' the event is raised.
            _bestand = bestand
            _oudeIndex = oudeIndex
            _nieuweIndex = nieuweIndex
        End Sub

        ''' <summary>
        ''' Start een nieuwe instantie van de AnderNummerEventArgs klasse
        ''' </summary>
        ''' <param name="bestand">De naam van het gewijzigde bestand</param>
        Public Sub New(ByVal bestand As String)
            _bestand = bestand
            ' Without positions both indices become -1, which no valid list index can be, so
            ' handlers should test for it before using them as indices.
            _oudeIndex = -1
            _nieuweIndex = -1
        End Sub
    End Class
End Namespace
