Imports ADODB

Public Module ADOXWrapper

    ''' <summary>
    ''' The schema upgrade: adds to DestConn every table and column of TemplateConn that it lacks.
    ''' Rows already in DestConn are kept.
    ''' </summary>
    Public Sub UpdateTables(ByRef DestConn As Connection, ByRef TemplateConn As Connection)
        Dim DestCols As New Collections.Generic.List(Of String)
        Dim DestTables As New Collections.Generic.List(Of String)
        Dim NewTables As New Collections.Generic.Dictionary(Of String, String)
        Dim rs As Recordset
        Dim sTable As String, sColumn As String

        rs = DestConn.OpenSchema(SchemaEnum.adSchemaColumns)
        Do While Not rs.EOF
            DestTables.Add(UCase(rs.Fields("TABLE_NAME").Value))
            DestCols.Add(UCase(rs.Fields("TABLE_NAME").Value & "." & rs.Fields("COLUMN_NAME").Value))
            rs.MoveNext()
        Loop
        rs.Close()

        rs = TemplateConn.OpenSchema(SchemaEnum.adSchemaColumns)
        Do While Not rs.EOF
            sTable = rs.Fields("TABLE_NAME").Value
            sColumn = "[" & rs.Fields("COLUMN_NAME").Value & "] " & ColumnType(rs.Fields("DATA_TYPE").Value)
            If Not DestTables.Contains(UCase(sTable)) Then
                ' Columns of a new table are gathered and created with it.
                If NewTables.ContainsKey(sTable) Then
                    NewTables(sTable) &= ", " & sColumn
                Else
                    NewTables(sTable) = sColumn
                End If
            ElseIf Not DestCols.Contains(UCase(sTable & "." & rs.Fields("COLUMN_NAME").Value)) Then
                DestConn.Execute("ALTER TABLE [" & sTable & "] ADD COLUMN " & sColumn)
            End If
            rs.MoveNext()
        Loop
        rs.Close()

        For Each kv As Collections.Generic.KeyValuePair(Of String, String) In NewTables
            DestConn.Execute("CREATE TABLE [" & kv.Key & "] (" & kv.Value & ")")
        Next
    End Sub

    ''' <summary>
    ''' The SQL type of an ADO data type: whole numbers, doubles, and text for the rest.
    ''' </summary>
    Private Function ColumnType(ByVal iType As DataTypeEnum) As String
        Select Case iType
            Case DataTypeEnum.adInteger
                ColumnType = "INTEGER"
            Case DataTypeEnum.adDouble
                ColumnType = "DOUBLE"
            Case Else
                ColumnType = "TEXT"
        End Select
    End Function

End Module
