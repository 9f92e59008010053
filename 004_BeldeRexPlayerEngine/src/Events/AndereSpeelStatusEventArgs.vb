' Event data holding a play status that is set once at construction and only read afterwards; the
' player fills it with the media player's new play state after each play-state change.
Namespace Events
    Public Class AndereSpeelStatusEventArgs
        Inherits EventArgs

        Private _status As SpeelStatus

#Region " Constructors "
        Public Sub New(ByVal status As SpeelStatus)
            MyBase.New()
            Me._status = status
        End Sub
#End Region

#Region " Eigenschappen "
        Public ReadOnly Property Status() As SpeelStatus
            Get
                Return Me._status
            End Get
        End Property
#End Region

    End Class

End Namespace
