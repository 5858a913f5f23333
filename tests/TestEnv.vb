''' <summary>
''' What the tests share: a fresh test database made from db/schema.sql, a folder that stands for
''' the exe's folder, and calls of the program's private methods as the program itself makes them.
''' </summary>
Public Module TestEnv
    Public ReadOnly ConnectionString As String =
        If(Environment.GetEnvironmentVariable("YA0210_TEST_DB"), "Host=127.0.0.1;Port=5432;Database=ya0210_test;Username=ya0210;Password=ya0210")

    ''' <summary>Recreates every table of db/schema.sql in the test database and runs the given SQL.</summary>
    Public Sub ResetDatabase(Optional ByVal strSQL As String = "")
        Using cnn As New Npgsql.NpgsqlConnection(ConnectionString)
            cnn.Open()
            Dim cmd As New Npgsql.NpgsqlCommand("DROP SCHEMA public CASCADE; CREATE SCHEMA public;" &
                System.IO.File.ReadAllText(RepoPath("db/schema.sql")) & strSQL, cnn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Function RepoPath(ByVal strRel As String) As String
        Dim dir As New System.IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While Not System.IO.File.Exists(System.IO.Path.Combine(dir.FullName, "db/schema.sql"))
            dir = dir.Parent
        End While
        Return System.IO.Path.Combine(dir.FullName, strRel)
    End Function

    ''' <summary>A new empty folder with an INI subfolder, set as gstrAPL_PATH.</summary>
    Public Function NewAppFolder() As String
        Dim strDir As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "ya0210_" & Guid.NewGuid().ToString("N"))
        System.IO.Directory.CreateDirectory(System.IO.Path.Combine(strDir, "INI"))
        gstrAPL_PATH = strDir
        Return strDir
    End Function

    ''' <summary>Gives the program's shared objects and work tables back their starting state.</summary>
    Public Sub NewGlobals()
        gobjCommDB = New clsCommDB : gobjTenpo = New clsTenpo : gobjBumon = New clsBumon
        gobjTanto = New clsTanto : gobjSystm = New clsSystm : gobjSyohn = New clsSyohn
        gobjKyaku = New clsKyaku : gobjSNAME = New clsSNAME : gobjSIIRE = New clsSIIRE
        gobjMAKER = New clsMAKER : gFrmMs_Get = New FrmMs_Get : gFrmモニター明細 = New Frmモニター明細
        gFrmプリント範囲 = New Frmプリント範囲.mFrmプリント範囲 : mcnnMate = New Npgsql.NpgsqlConnection()
        gdtbMain = New DataTable : gdtbSyohn_H = New DataTable : gdtbKyaku_H = New DataTable
        gdtbBumon = New DataTable : gdtbSiire = New DataTable : gdtbMaker = New DataTable
        gdtbColor = New DataTable : gdtbSize = New DataTable : gdtbkisetu = New DataTable
        gdtbSIZEPAT = New DataTable
    End Sub

    ''' <summary>Calls a private method of obj (or of the module when obj is a Type).</summary>
    Public Function CallPrivate(ByVal obj As Object, ByVal strName As String, ParamArray args() As Object) As Object
        Dim t As Type = If(TypeOf obj Is Type, CType(obj, Type), obj.GetType())
        Dim mi = t.GetMethod(strName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or
                             Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Static)
        Try
            Return mi.Invoke(If(TypeOf obj Is Type, Nothing, obj), args)
        Catch ex As Reflection.TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function
End Module

''' <summary>Answers the message boxes that the program shows, so that tests run unattended.</summary>
Public Module MessageBoxes
    ''' <summary>Runs action, closing each message box it shows; returns their texts in order.</summary>
    Public Function CaptureMessages(ByVal action As Action) As List(Of String)
        Dim lstMsg As New List(Of String)
        Dim lstBox As New List(Of Form)
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick,
            Sub()
                For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                    Dim fld = frm.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    ' Under a window manager a box may take more than one Close: its text counts once.
                    If fld IsNot Nothing Then
                        If Not lstBox.Contains(frm) Then lstMsg.Add(CStr(fld.GetValue(frm))) : lstBox.Add(frm)
                        frm.Close()
                    End If
                Next
            End Sub
        tmr.Start()
        Try
            action()
        Finally
            tmr.Stop()
            ' Mono leaves a closed message box undisposed, and its later finalizer can crash the run.
            lstBox.ForEach(Sub(frm) frm.Dispose())
        End Try
        Return lstMsg
    End Function
End Module
