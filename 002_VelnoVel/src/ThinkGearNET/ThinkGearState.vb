Namespace ThinkGearNET
    ''' <summary>
    ''' The headset's latest readings; each packet updates only the values it carries.
    ''' </summary>
    Public Class ThinkGearState
        ''' <summary>
        ''' Set from code 0x02, one byte, so 0 to 255; like every property here, it stays 0 until a
        ''' packet carries its code.
        ''' </summary>
        Public Property PoorSignal As Integer
        Public Property Attention As Integer
        Public Property Meditation As Integer
        Public Property BlinkStrength As Integer
        ''' <summary>
        ''' Delta to Gamma2 are written together from one 0x83 block, each a 3-byte big-endian value
        ''' from 0 to 16777215.
        ''' </summary>
        Public Property Delta As Integer
        Public Property Theta As Integer
        Public Property Alpha1 As Integer
        Public Property Alpha2 As Integer
        Public Property Beta1 As Integer
        Public Property Beta2 As Integer
        Public Property Gamma1 As Integer
        Public Property Gamma2 As Integer

        Public Overrides Function ToString() As String
            ' Argument 12 is Environment.NewLine, so each of the twelve values comes out on its
            ' own line.
            Return String.Format("PoorSignal: {0}{12}Attention: {1}{12}Meditation: {2}{12}BlinkStrength: {3}{12}" &
                                 "Delta: {4}{12}Theta: {5}{12}Alpha1: {6}{12}Alpha2: {7}{12}" &
                                 "Beta1: {8}{12}Beta2: {9}{12}Gamma1: {10}{12}Gamma2: {11}",
                                 PoorSignal, Attention, Meditation, BlinkStrength, Delta, Theta,
                                 Alpha1, Alpha2, Beta1, Beta2, Gamma1, Gamma2, Environment.NewLine)
        End Function
    End Class
End Namespace
