Friend Class FanSystem2
    Inherits System.Windows.Forms.Form

    Public IsExisting As Boolean
    Public FanNum As Integer

    Public Sub DoFormDisplay(ByRef iProjID As Short, ByRef iSponID As Short, ByRef iSiteID As Short, ByRef iMeasID As Short)
        Throw New NotImplementedException()
    End Sub
End Class
