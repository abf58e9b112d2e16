''' <summary>
''' Holds whether this PC's licence was found valid, shared by every window of the program.
''' </summary>
Public Class ConfigLicenceHelper
    Private Shared ReadOnly instance As New ConfigLicenceHelper

    Public Property IsValidLicence As Boolean

    Private Sub New()
    End Sub

    Public Shared Function GetInstance() As ConfigLicenceHelper
        Return instance
    End Function
End Class
