' Stand-in for Microsoft ADO (ADODB) over the Jet/Access engine, neither of which runs here. The
' file named by "Data Source=" in a Jet connection string is a SQLite database, and the work is
' handed to SQLite through Mono.Data.Sqlite. Only the members that SPC2011 calls are here.
Option Strict Off
Option Explicit On

Imports System.Data
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace ADODB

    Public Enum CursorTypeEnum
        adOpenDynamic = 2
    End Enum

    Public Enum LockTypeEnum
        adLockReadOnly = 1
        adLockOptimistic = 3
    End Enum

    Public Enum SchemaEnum
        adSchemaColumns = 4
        adSchemaTables = 20
    End Enum

    Public Enum DataTypeEnum
        adInteger = 3
        adDouble = 5
        adVarWChar = 202
    End Enum

    Public Enum ParameterDirectionEnum
        adParamInput = 1
    End Enum

    ''' <summary>
    ''' An open SQLite file. State is 1 while open and 0 when closed. A missing file is an error,
    ''' never created.
    ''' </summary>
    Public Class Connection
        Friend Db As SqliteConnection

        Public ReadOnly Property State() As Integer
            Get
                If Db Is Nothing Then Return 0
                Return IIf(Db.State = ConnectionState.Open, 1, 0)
            End Get
        End Property

        Public Sub Open(ByVal ConnectionString As String)
            Dim m As Match = Regex.Match(ConnectionString, "Data Source=([^;]*)", RegexOptions.IgnoreCase)
            Dim sPath As String = ResolvePath(m.Groups(1).Value.Trim())
            If Not File.Exists(sPath) Then
                Throw New FileNotFoundException("Could not find file '" & sPath & "'.", sPath)
            End If
            ' Opening a connection that is already open replaces Db here and leaves the earlier
            ' SQLite connection open, whereas ADO raises an error because the object is already
            ' open.
            Db = New SqliteConnection("Data Source=" & sPath & ";FailIfMissing=True")
            Db.Open()
        End Sub

        ''' <summary>
        ''' Backslashes become slashes, and each part of the path that is not found as written is
        ''' looked up without regard to letter case, as Windows would.
        ''' </summary>
        Private Shared Function ResolvePath(ByVal sPath As String) As String
            Dim sParts() As String = sPath.Replace("\", "/").Split("/"c)
            Dim sResult As String = sParts(0)
            For i As Integer = 1 To sParts.Length - 1
                If sParts(i) = "" Then Continue For
                Dim sNext As String = sResult & "/" & sParts(i)
                If Not File.Exists(sNext) AndAlso Not Directory.Exists(sNext) AndAlso Directory.Exists(IIf(sResult = "", "/", sResult)) Then
                    For Each sEntry As String In Directory.GetFileSystemEntries(IIf(sResult = "", "/", sResult))
                        If String.Equals(Path.GetFileName(sEntry), sParts(i), StringComparison.OrdinalIgnoreCase) Then
                            sNext = sResult & "/" & Path.GetFileName(sEntry)
                            Exit For
                        End If
                    Next
                End If
                sResult = sNext
            Next
            Return sResult
        End Function

        Public Sub Close()
            If State <> 1 Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            Db.Close()
        End Sub

        Public Function Execute(ByVal CommandText As String) As Recordset
            Dim rs As New Recordset
            ' An action query such as DELETE still gives an open, empty Recordset here, whose EOF
            ' is True and which Close accepts; ADO returns a closed Recordset for a statement that
            ' yields no rows.
            rs.Run(Me, CommandText, Nothing, False)
            Return rs
        End Function

        ''' <summary>
        ''' Tables (TABLE_NAME, TABLE_TYPE) or columns (TABLE_NAME, COLUMN_NAME, DATA_TYPE) of the
        ''' user tables.
        ''' </summary>
        Public Function OpenSchema(ByVal Schema As SchemaEnum) As Recordset
            Dim rs As New Recordset
            ' ADO's schema rowsets carry many more columns and also list system tables and views.
            ' Here only user tables appear, each typed 'TABLE', and a column's DATA_TYPE is only
            ' ever 3, 5 or 202, taken from its declared SQLite type, so a text or date column
            ' reads as 202.
            If Schema = SchemaEnum.adSchemaTables Then
                rs.Run(Me, "SELECT name AS TABLE_NAME, 'TABLE' AS TABLE_TYPE FROM sqlite_master WHERE type='table' AND name NOT LIKE 'sqlite_%' ORDER BY name", Nothing, False)
            Else
                rs.Run(Me, "SELECT m.name AS TABLE_NAME, p.name AS COLUMN_NAME, CASE WHEN upper(p.type) LIKE '%INT%' THEN 3 WHEN upper(p.type) IN ('DOUBLE','REAL','FLOAT','NUMERIC') THEN 5 ELSE 202 END AS DATA_TYPE FROM sqlite_master m, pragma_table_info(m.name) p WHERE m.type='table' AND m.name NOT LIKE 'sqlite_%' ORDER BY m.name, p.cid", Nothing, False)
            End If
            Return rs
        End Function
    End Class

    ''' <summary>
    ''' The rows of a query, held in memory. A Recordset opened with a lock other than read-only on
    ''' a single-table SELECT can be edited: field edits, or AddNew, are written to that table by
    ''' Update.
    ''' </summary>
    Public Class Recordset
        Private m_Conn As Connection
        Private m_Names As New List(Of String)
        Private m_Rows As New List(Of Object())
        Private m_RowIds As New List(Of Long)
        Private m_Pos As Integer
        Private m_Table As String
        Private m_Updatable As Boolean
        Private m_Edited As New List(Of Integer)
        Private m_Adding As Boolean
        Private m_Fields As Fields

        Public Sub Open(ByVal Source As String, ByVal ActiveConnection As Connection, ByVal CursorType As CursorTypeEnum, ByVal LockType As LockTypeEnum)
            ' CursorType is ignored here: every query is read into memory at once, so later
            ' changes to the table are not seen. Edits are possible only on the single-table
            ' SELECTs that Run recognises.
            Run(ActiveConnection, Source, Nothing, LockType <> LockTypeEnum.adLockReadOnly)
        End Sub

        Friend Sub Run(ByVal Conn As Connection, ByVal sSQL As String, ByVal Params As List(Of Parameter), ByVal bUpdatable As Boolean)
            If Conn Is Nothing OrElse Conn.State <> 1 Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            m_Conn = Conn
            m_Names.Clear() : m_Rows.Clear() : m_RowIds.Clear() : m_Edited.Clear()
            m_Pos = 0 : m_Adding = False : m_Table = Nothing
            m_Fields = New Fields(Me)
            ' Jet accepts "DELETE * FROM"; SQLite does not.
            sSQL = Regex.Replace(sSQL, "^\s*DELETE\s+\*\s+FROM", "DELETE FROM", RegexOptions.IgnoreCase)
            Dim mTable As Match = Regex.Match(sSQL, "^\s*SELECT\s+(?!DISTINCT).*?\sFROM\s+\[?(\w+)\]?\s*(WHERE\s.*|ORDER\s.*)?$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If mTable.Success AndAlso Not Regex.IsMatch(sSQL, "\b(GROUP|JOIN)\b", RegexOptions.IgnoreCase) Then
                m_Table = mTable.Groups(1).Value
                sSQL = Regex.Replace(sSQL, "^\s*SELECT\s", "SELECT _ROWID_ AS ADO_ROWID, ", RegexOptions.IgnoreCase)
            End If
            m_Updatable = bUpdatable AndAlso m_Table IsNot Nothing
            Using cmd As SqliteCommand = Conn.Db.CreateCommand()
                cmd.CommandText = sSQL
                If Params IsNot Nothing Then
                    For Each p As Parameter In Params
                        cmd.Parameters.Add(New SqliteParameter With {.Value = DbValue(p.Value)})
                    Next
                End If
                Using rd As SqliteDataReader = cmd.ExecuteReader()
                    Dim iFirst As Integer = IIf(m_Table Is Nothing, 0, 1)
                    For i As Integer = iFirst To rd.FieldCount - 1
                        m_Names.Add(rd.GetName(i))
                    Next
                    Do While rd.Read()
                        Dim vRow(m_Names.Count - 1) As Object
                        For i As Integer = iFirst To rd.FieldCount - 1
                            vRow(i - iFirst) = rd.GetValue(i)
                        Next
                        m_Rows.Add(vRow)
                        m_RowIds.Add(If(iFirst = 1 AndAlso Not rd.IsDBNull(0), rd.GetInt64(0), 0L))
                    Loop
                End Using
            End Using
        End Sub

        ''' <summary>
        ''' Enums are stored as their numbers and Nothing as NULL.
        ''' </summary>
        Friend Shared Function DbValue(ByVal vValue As Object) As Object
            If vValue Is Nothing Then Return DBNull.Value
            If TypeOf vValue Is [Enum] Then Return Convert.ToInt64(vValue)
            If TypeOf vValue Is Field Then Return DbValue(CType(vValue, Field).Value)
            Return vValue
        End Function

        Public ReadOnly Property EOF() As Boolean
            Get
                Return m_Pos >= m_Rows.Count
            End Get
        End Property

        Public ReadOnly Property Fields() As Fields
            Get
                Return m_Fields
            End Get
        End Property

        Friend ReadOnly Property Names() As List(Of String)
            Get
                Return m_Names
            End Get
        End Property

        Friend Function GetValue(ByVal iCol As Integer) As Object
            If EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
            Return m_Rows(m_Pos)(iCol)
        End Function

        Friend Sub SetValue(ByVal iCol As Integer, ByVal vValue As Object)
            If Not m_Updatable Then Throw New InvalidOperationException("Current Recordset does not support updating.")
            If EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
            m_Rows(m_Pos)(iCol) = DbValue(vValue)
            If Not m_Edited.Contains(iCol) Then m_Edited.Add(iCol)
        End Sub

        Public Sub MoveNext()
            If EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
            m_Pos += 1
            ' Moving off a row forgets its unwritten edits and an unfinished AddNew, though the
            ' changed values stay in memory. ADO instead calls Update itself when the cursor
            ' leaves a row being edited or added.
            m_Edited.Clear()
            m_Adding = False
        End Sub

        Public Sub AddNew()
            If Not m_Updatable Then Throw New InvalidOperationException("Current Recordset does not support updating.")
            Dim vRow(m_Names.Count - 1) As Object
            For i As Integer = 0 To vRow.Length - 1
                vRow(i) = DBNull.Value
            Next
            m_Rows.Add(vRow)
            m_RowIds.Add(0)
            m_Pos = m_Rows.Count - 1
            ' Edits pending on the previous row are dropped here, while ADO's AddNew first saves
            ' them with Update.
            m_Edited.Clear()
            m_Adding = True
        End Sub

        ''' <summary>
        ''' Writes the pending edits of the current row, or the row begun by AddNew, to the table.
        ''' </summary>
        Public Sub Update()
            If Not m_Updatable Then Throw New InvalidOperationException("Current Recordset does not support updating.")
            If m_Edited.Count = 0 AndAlso Not m_Adding Then Exit Sub
            Using cmd As SqliteCommand = m_Conn.Db.CreateCommand()
                Dim sCols As New List(Of String)
                For Each iCol As Integer In m_Edited
                    cmd.Parameters.Add(New SqliteParameter With {.Value = m_Rows(m_Pos)(iCol)})
                    sCols.Add("[" & m_Names(iCol) & "]")
                Next
                If m_Adding Then
                    If sCols.Count = 0 Then
                        cmd.CommandText = "INSERT INTO [" & m_Table & "] DEFAULT VALUES"
                    Else
                        cmd.CommandText = "INSERT INTO [" & m_Table & "] (" & String.Join(", ", sCols.ToArray()) & ") VALUES (" & String.Join(", ", sCols.ConvertAll(Function(s) "?").ToArray()) & ")"
                    End If
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "SELECT last_insert_rowid()"
                    cmd.Parameters.Clear()
                    ' Only the rowid is read back, so the new row's other columns, such as an
                    ' autonumbered key or defaulted values, stay DBNull in memory. ADO over Jet
                    ' shows the new AutoNumber after Update.
                    m_RowIds(m_Pos) = CLng(cmd.ExecuteScalar())
                Else
                    cmd.CommandText = "UPDATE [" & m_Table & "] SET " & String.Join(", ", sCols.ConvertAll(Function(s) s & " = ?").ToArray()) & " WHERE _ROWID_ = ?"
                    cmd.Parameters.Add(New SqliteParameter With {.Value = m_RowIds(m_Pos)})
                    cmd.ExecuteNonQuery()
                End If
            End Using
            m_Edited.Clear()
            m_Adding = False
        End Sub

        ''' <summary>
        ''' Pending edits that Update has not written are dropped.
        ''' </summary>
        Public Sub Close()
            ' ADO raises an error when Close is called during an edit in immediate update mode;
            ' this Close goes ahead without one.
            If m_Conn Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            m_Rows.Clear()
            m_Conn = Nothing
        End Sub
    End Class

    Public Class Fields
        Private m_rs As Recordset

        Friend Sub New(ByVal rs As Recordset)
            m_rs = rs
        End Sub

        ''' <summary>
        ''' By ordinal (SELECT * gives the table's column order) or by name, in any letter case.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Field
            Get
                Dim iCol As Integer
                If TypeOf Index Is String Then
                    iCol = m_rs.Names.FindIndex(Function(s) String.Equals(s, CStr(Index), StringComparison.OrdinalIgnoreCase))
                Else
                    iCol = CInt(Index)
                End If
                If iCol < 0 OrElse iCol >= m_rs.Names.Count Then
                    Throw New IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal.")
                End If
                Return New Field(m_rs, iCol)
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return m_rs.Names.Count
            End Get
        End Property
    End Class

    ''' <summary>
    ''' One column of the current row. Passed where a value is expected, it converts like its
    ''' Value, as the COM default property did.
    ''' </summary>
    Public Class Field
        Implements IConvertible

        Private m_rs As Recordset
        Private m_Col As Integer

        Friend Sub New(ByVal rs As Recordset, ByVal iCol As Integer)
            m_rs = rs
            m_Col = iCol
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return m_rs.Names(m_Col)
            End Get
        End Property

        Public Property Value() As Object
            Get
                Return m_rs.GetValue(m_Col)
            End Get
            Set(ByVal vValue As Object)
                m_rs.SetValue(m_Col, vValue)
            End Set
        End Property

        Private Function Conv() As IConvertible
            Dim v As Object = Value
            If TypeOf v Is IConvertible Then Return CType(v, IConvertible)
            Return CType(Convert.ToString(v), IConvertible)
        End Function

        Public Overrides Function ToString() As String
            Return Convert.ToString(Value)
        End Function

        Public Function GetTypeCode() As TypeCode Implements IConvertible.GetTypeCode
            Return Conv().GetTypeCode()
        End Function
        Public Function ToBoolean(ByVal provider As IFormatProvider) As Boolean Implements IConvertible.ToBoolean
            Return Conv().ToBoolean(provider)
        End Function
        Public Function ToByte(ByVal provider As IFormatProvider) As Byte Implements IConvertible.ToByte
            Return Conv().ToByte(provider)
        End Function
        Public Function ToChar(ByVal provider As IFormatProvider) As Char Implements IConvertible.ToChar
            Return Conv().ToChar(provider)
        End Function
        Public Function ToDateTime(ByVal provider As IFormatProvider) As Date Implements IConvertible.ToDateTime
            Return Conv().ToDateTime(provider)
        End Function
        Public Function ToDecimal(ByVal provider As IFormatProvider) As Decimal Implements IConvertible.ToDecimal
            Return Conv().ToDecimal(provider)
        End Function
        Public Function ToDouble(ByVal provider As IFormatProvider) As Double Implements IConvertible.ToDouble
            Return Conv().ToDouble(provider)
        End Function
        Public Function ToInt16(ByVal provider As IFormatProvider) As Short Implements IConvertible.ToInt16
            Return Conv().ToInt16(provider)
        End Function
        Public Function ToInt32(ByVal provider As IFormatProvider) As Integer Implements IConvertible.ToInt32
            Return Conv().ToInt32(provider)
        End Function
        Public Function ToInt64(ByVal provider As IFormatProvider) As Long Implements IConvertible.ToInt64
            Return Conv().ToInt64(provider)
        End Function
        Public Function ToSByte(ByVal provider As IFormatProvider) As SByte Implements IConvertible.ToSByte
            Return Conv().ToSByte(provider)
        End Function
        Public Function ToSingle(ByVal provider As IFormatProvider) As Single Implements IConvertible.ToSingle
            Return Conv().ToSingle(provider)
        End Function
        Public Function ToString1(ByVal provider As IFormatProvider) As String Implements IConvertible.ToString
            Return Conv().ToString(provider)
        End Function
        Public Function ToType(ByVal conversionType As Type, ByVal provider As IFormatProvider) As Object Implements IConvertible.ToType
            Return Conv().ToType(conversionType, provider)
        End Function
        Public Function ToUInt16(ByVal provider As IFormatProvider) As UShort Implements IConvertible.ToUInt16
            Return Conv().ToUInt16(provider)
        End Function
        Public Function ToUInt32(ByVal provider As IFormatProvider) As UInteger Implements IConvertible.ToUInt32
            Return Conv().ToUInt32(provider)
        End Function
        Public Function ToUInt64(ByVal provider As IFormatProvider) As ULong Implements IConvertible.ToUInt64
            Return Conv().ToUInt64(provider)
        End Function
    End Class

    ''' <summary>
    ''' A SQL statement whose ? placeholders take the appended parameters in order.
    ''' </summary>
    Public Class Command
        Public ActiveConnection As Connection
        Public CommandText As String
        Private m_Params As New Parameters

        Public ReadOnly Property Parameters() As Parameters
            Get
                Return m_Params
            End Get
        End Property

        Public Function CreateParameter(Optional ByVal Name As String = "", Optional ByVal Type As DataTypeEnum = DataTypeEnum.adVarWChar, Optional ByVal Direction As ParameterDirectionEnum = ParameterDirectionEnum.adParamInput, Optional ByVal Size As Integer = 0, Optional ByVal Value As Object = Nothing) As Parameter
            ' Only Name and Value are kept here; Type, Direction and Size are ignored, so values
            ' reach SQLite with their .NET types, whereas ADO uses the declared type for the
            ' parameter.
            Return New Parameter With {.Name = Name, .Value = Value}
        End Function

        Public Function Execute() As Recordset
            Dim rs As New Recordset
            rs.Run(ActiveConnection, CommandText, m_Params.List, False)
            Return rs
        End Function
    End Class

    Public Class Parameter
        Public Name As String
        Public Value As Object
    End Class

    Public Class Parameters
        Friend List As New List(Of Parameter)

        Public Sub Append(ByVal p As Parameter)
            List.Add(p)
        End Sub
    End Class

End Namespace
