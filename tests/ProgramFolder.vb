Imports System.IO
Imports Mono.Data.Sqlite
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program folder the parts work in (Application.StartupPath, the test output folder):
''' each test starts from a fresh pmdb.mdb made from pmdb.sql and no work files.
''' </summary>
Public MustInherit Class ProgramFolder
    Implements IDisposable

    Protected ReadOnly Dir As String = Application.StartupPath
    Private ReadOnly PCs As New List(Of String)

    Protected Sub New()
        For Each name In {"pmdb.mdb", "Load.cfg", "Load.bak", "Users.cfg", "Users.bak", "Grps.cfg", "temp.tmp", "complete.flg", "WPMPLE.wpm"}
            File.Delete(Path.Combine(Dir, name))
        Next
        ' What the last test left to finalize (Mono's drawing objects among it) is finalized now,
        ' while no form is drawing.
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            f.Close()
        Next
        For Each pc In PCs
            MakePCScript("-d", pc)
        Next
    End Sub

    ''' <summary>Makes stand-in PC name with stubs/make-pc.sh's options; it is removed after the test.</summary>
    Protected Sub MakePC(name As String, ParamArray options() As String)
        PCs.Add(name)
        MakePCScript({name}.Concat(options).ToArray())
    End Sub

    Private Sub MakePCScript(ParamArray args() As String)
        Using p = Process.Start(New ProcessStartInfo(Path.Combine(Dir, "../../../../stubs/make-pc.sh"), String.Join(" ", args.Select(Function(a) "'" & a & "'"))) With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
    End Sub

    ''' <summary>The rows of a table of pmdb.mdb, read straight from its SQLite file.</summary>
    Protected Function Rows(table As String) As List(Of Object())
        Dim result As New List(Of Object())
        Using conn As New SqliteConnection("Data Source=" & Path.Combine(Dir, "pmdb.mdb"))
            conn.Open()
            Using r = New SqliteCommand("SELECT * FROM [" & table & "]", conn).ExecuteReader()
                While r.Read()
                    Dim row(r.FieldCount - 1) As Object
                    r.GetValues(row)
                    result.Add(row)
                End While
            End Using
        End Using
        Return result
    End Function

    ''' <summary>Adds a row through the ADODB stand-in, as the parts do; Nothing leaves a field unset.</summary>
    Protected Sub AddRow(table As String, ParamArray values() As Object)
        Dim conn As New ADODB.Connection With {.ConnectionString = "Data Source=" & Dir & "\pmdb.mdb"}
        Dim rs As New ADODB.Recordset
        conn.Open()
        rs.Open("SELECT * FROM PMDB.[" & table & "]", conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
        rs.AddNew()
        For i = 0 To values.Length - 1
            If values(i) IsNot Nothing Then rs.Fields(i).Value = values(i)
        Next
        rs.Update()
        conn.Close()
    End Sub

End Class
