Imports ADODB

Public Module Import

    ''' <summary>
    ''' Copies the rows of sTable whose sIDField equals iID (and that match sWhere, when given) from
    ''' SrcConn to DestConn. Unless bAppend, the rows with that ID in DestConn are deleted first, so
    ''' the copy replaces them. A non-zero iNewID is written into sIDField of the copies. Only the
    ''' columns that both tables have are copied. bShowProgress is not used: nothing is shown.
    ''' </summary>
    Public Sub ImpCopyTable(ByVal sTable As String, ByVal iID As Integer, ByRef SrcConn As Connection, ByRef DestConn As Connection, ByVal iNewID As Integer, ByVal bAppend As Boolean, ByVal sWhere As String, ByVal sIDField As String, ByVal bShowProgress As Boolean)
        Dim rsSrc As Recordset
        Dim rsDest As New Recordset
        Dim sFilter As String = sIDField & " = ?" & IIf(sWhere = "", "", " AND (" & sWhere & ")")
        Dim i As Integer

        rsSrc = ExecuteParams(SrcConn, "SELECT * FROM " & sTable & " WHERE " & sFilter, iID)
        If Not bAppend Then ExecuteParams(DestConn, "DELETE FROM " & sTable & " WHERE " & sIDField & " = ?", IIf(iNewID <> 0, iNewID, iID))

        rsDest.Open("SELECT * FROM " & sTable & " WHERE 1=0", DestConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Do While Not rsSrc.EOF
            rsDest.AddNew()
            For i = 0 To rsSrc.Fields.Count - 1
                On Error Resume Next
                rsDest.Fields(rsSrc.Fields(i).Name).Value = rsSrc.Fields(i).Value
                On Error GoTo 0
            Next
            If iNewID <> 0 Then rsDest.Fields(sIDField).Value = iNewID
            rsDest.Update()
            rsSrc.MoveNext()
        Loop
        rsDest.Close()
        rsSrc.Close()
    End Sub

End Module
