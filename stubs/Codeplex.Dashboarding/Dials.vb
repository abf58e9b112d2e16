' Stand-in for the Codeplex.Dashboarding dials (not served by any package registry): a plain
' control that shows its Value as text in place of the drawn dial.

''' <summary>
''' A dial that shows the last value it was given.
''' </summary>
Public Class Dial90
    Inherits ContentControl

    Private m_Value As Double

    Public Property Value() As Double
        Get
            Return m_Value
        End Get
        Set(value As Double)
            m_Value = value
            Content = value.ToString()
        End Set
    End Property
End Class

Public Class Dial90NorthWest
    Inherits Dial90
End Class

Public Class Dial90NorthEast
    Inherits Dial90
End Class
