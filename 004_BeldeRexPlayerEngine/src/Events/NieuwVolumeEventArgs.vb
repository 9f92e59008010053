' Event data holding a volume that is set once at construction; the player's Volume setter passes
' its value clamped to 0–100, so setting 150 reports 100 and setting -5 reports 0.
Namespace Events
    Public Class NieuwVolumeEventArgs
        Inherits EventArgs

        Private _volume As Integer

#Region " Constructors "
        Public Sub New(ByVal volume As Integer)
            MyBase.New()
            Me._volume = volume
        End Sub
#End Region

#Region " Eigenschappen "
        Public ReadOnly Property Volume() As Integer
            Get
                Return Me._volume
            End Get
        End Property
#End Region

    End Class

End Namespace
