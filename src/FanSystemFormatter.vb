''' <summary>
''' The fan-system sheets' formatter. FanSystem6 creates one and calls nothing on it.
''' </summary>
Public Class FanSystemFormatter
End Class
