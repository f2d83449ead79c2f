Friend Class RCDoors1
    Inherits System.Windows.Forms.Form

    Public Shared ReadOnly Property DefInstance() As RCDoors1
        Get
            Throw New NotImplementedException()
        End Get
    End Property

    Public Sub DoFormDisplay(ByRef iProjID As Short, ByRef iSponID As Short, ByRef iSiteID As Short, ByRef iMeasID As Short)
        Throw New NotImplementedException()
    End Sub

    Public Sub UpdateFormDisplay()
        Throw New NotImplementedException()
    End Sub
End Class
