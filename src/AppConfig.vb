Imports System.Configuration

''' <summary>
''' The appSettings of the program's config file (SPC2011.exe.config).
''' </summary>
Public Class AppConfig

    ''' <summary>
    ''' The value of sKey converted to sType, or vDefault when the key is absent or does not
    ''' convert. Example: "true" read as Boolean gives True.
    ''' </summary>
    Public Function GetValue(ByVal sKey As String, ByVal sType As Type, ByVal vDefault As Object) As Object
        Dim sValue As String = ConfigurationManager.AppSettings(sKey)
        If sValue Is Nothing Then Return vDefault
        Try
            Return Convert.ChangeType(sValue, sType, Globalization.CultureInfo.InvariantCulture)
        Catch ex As Exception
            Return vDefault
        End Try
    End Function

End Class
