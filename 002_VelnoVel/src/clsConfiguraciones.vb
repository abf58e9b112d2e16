Imports System.Configuration

Public Enum ConfigType
    ConnectionString
End Enum

Public Enum Config
    User
End Enum

''' <summary>
''' Reads and writes the appSettings of the exe's config file. A value written by SetValue is seen
''' by GetValue at once, and by ConfigurationManager.AppSettings after RefreshSection("appSettings").
''' </summary>
Public Class clsConfiguraciones
    Public Property ConfigType As Integer

    ''' <summary>
    ''' The key's value converted to the type given; a missing key throws.
    ''' </summary>
    Public Function GetValue(ByVal key As String, ByVal type As Type) As Object
        Return Convert.ChangeType(ExeConfiguration().AppSettings.Settings(key).Value, type)
    End Function

    Public Sub SetValue(ByVal key As String, ByVal value As String)
        Dim exeConfig As Configuration = ExeConfiguration()
        exeConfig.AppSettings.Settings.Remove(key)
        exeConfig.AppSettings.Settings.Add(key, value)
        exeConfig.Save(ConfigurationSaveMode.Modified)
    End Sub

    Private Shared Function ExeConfiguration() As Configuration
        Return ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
    End Function
End Class
