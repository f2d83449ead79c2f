Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program's databases, fresh for each test: the build's clean blank2011.mdb and
''' working2011.mdb are copied into the DB folder beside the program, and spc2011.mdb is removed.
''' </summary>
Module TestSupport

    Public ReadOnly Property ProgramDir() As String
        Get
            Return AppDomain.CurrentDomain.BaseDirectory
        End Get
    End Property

    Public Sub ResetDatabases()
        Dim sDB As String = Path.Combine(ProgramDir, "DB")
        If Working2011 IsNot Nothing AndAlso Working2011.State = 1 Then Working2011.Close()
        If Final2011 IsNot Nothing AndAlso Final2011.State = 1 Then Final2011.Close()
        If Directory.Exists(sDB) Then Directory.Delete(sDB, True)
        Directory.CreateDirectory(sDB)
        For Each sFile As String In Directory.GetFiles(Path.Combine(ProgramDir, "DBClean"))
            File.Copy(sFile, Path.Combine(sDB, Path.GetFileName(sFile)))
        Next
    End Sub

    ''' <summary>
    ''' Runs a sheet's private event handler, as its nav bar button would.
    ''' </summary>
    Public Sub Click(ByVal frm As Form, ByVal sHandler As String)
        frm.GetType().GetMethod(sHandler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, New Object() {frm, EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Fresh databases, then the program's own start-up.
    ''' </summary>
    Public Sub StartProgram()
        ResetDatabases()
        InitGlobalVars()
    End Sub

End Module
