' Carries a ThinkGearState as event arguments. The constructor stores the given state through the
' public property, which handlers can still read and replace afterwards.
Namespace ThinkGearNET
    Public Class ThinkGearChangedEventArgs
        Inherits EventArgs
#Region "Properties"
        Private m_ThinkGearState As ThinkGearState
        Public Property ThinkGearState() As ThinkGearState
            Get
                Return m_ThinkGearState
            End Get
            Set(value As ThinkGearState)
                m_ThinkGearState = value
            End Set
        End Property

#End Region
        Public Sub New(ByVal state As ThinkGearState)

            Me.ThinkGearState = state
        End Sub
    End Class
End Namespace
