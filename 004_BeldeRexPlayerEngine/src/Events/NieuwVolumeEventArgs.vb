Namespace Events
    ''' <summary>
    ''' Carries the volume to report. From the Volume setter it is already clamped to 0..100.
    ''' </summary>
    Public Class NieuwVolumeEventArgs
        Inherits EventArgs

        Private _vol As Integer

#Region " Constructors "
        Public Sub New(ByVal vol As Integer)
            MyBase.New()
            Me._vol = vol
        End Sub
#End Region

#Region " Eigenschappen "
        Public ReadOnly Property Volume() As Integer
            Get
                Return Me._vol
            End Get
        End Property
#End Region

    End Class

End Namespace
