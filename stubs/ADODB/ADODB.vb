' Stand-in for the ADO library (ADODB) that the parts use over the Jet database pmdb.mdb.
' Only the members the parts call, doing the work on SQLite through Mono.Data.Sqlite:
' "Data Source=<dir>\pmdb.mdb" opens that file (path mapped as Mono maps it, letter case ignored)
' and, where it does not exist yet, creates it from pmdb.sql beside it. `PMDB.[X]` names table X.
' Kept from ADO: MoveFirst raises on an empty recordset, Connection.Close closes its recordsets,
' Fields by ordinal, Date columns come back as Date, AddNew/Update/Delete write through.

Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace ADODB

    Public Enum CursorTypeEnum
        adOpenUnspecified = -1
        adOpenForwardOnly = 0
        adOpenKeyset = 1
        adOpenDynamic = 2
        adOpenStatic = 3
    End Enum

    Public Enum LockTypeEnum
        adLockUnspecified = -1
        adLockReadOnly = 1
        adLockPessimistic = 2
        adLockOptimistic = 3
        adLockBatchOptimistic = 4
    End Enum

    Public Enum ObjectStateEnum
        adStateClosed = 0
        adStateOpen = 1
    End Enum

    Public Enum AffectEnum
        adAffectCurrent = 1
    End Enum

    ''' <summary>
    ''' Has no members, where ADO's Error carries Number, Description, Source and more; failures in
    ''' this stub come only as COMException.
    ''' </summary>
    Public Class [Error]
    End Class

    Public Class Connection
        ''' <summary>
        ''' ConnectionTimeout, CommandTimeout and Provider are only stored; ADO passes them to the
        ''' provider, while this stub opens SQLite whatever Provider names.
        ''' </summary>
        Public Property ConnectionTimeout As Integer
        Public Property CommandTimeout As Integer
        Public Property Provider As String
        Public Property ConnectionString As String
        Friend Db As SqliteConnection
        Friend ReadOnly Recordsets As New List(Of Recordset)

        Public ReadOnly Property State As ObjectStateEnum
            Get
                Return If(Db Is Nothing, ObjectStateEnum.adStateClosed, ObjectStateEnum.adStateOpen)
            End Get
        End Property

        ''' <summary>
        ''' Takes no arguments, unlike ADO's Open, which also accepts a connection string, user ID,
        ''' password and options.
        ''' </summary>
        Public Sub Open()
            If Db IsNot Nothing Then Throw New COMException("Operation is not allowed when the object is open.")
            Dim m = Regex.Match(ConnectionString, "Data Source=([^;]+)", RegexOptions.IgnoreCase)
            If Not m.Success Then Throw New COMException("Data source name not found.")
            Dim path = MapPath(m.Groups(1).Value.Trim())
            Dim isNew = Not File.Exists(path)
            Dim sql = IO.Path.Combine(IO.Path.GetDirectoryName(path), "pmdb.sql")
            If isNew AndAlso Not File.Exists(sql) Then Throw New COMException("Could not find file '" & path & "'.")
            Db = New SqliteConnection("Data Source=" & path)
            Db.Open()
            If isNew Then
                Using cmd As New SqliteCommand(File.ReadAllText(sql), Db)
                    cmd.ExecuteNonQuery()
                End Using
            End If
        End Sub

        Public Sub Close()
            If Db Is Nothing Then Throw New COMException("Operation is not allowed when the object is closed.")
            For Each rs In Recordsets.ToArray()
                rs.Close()
            Next
            Db.Dispose()
            Db = Nothing
        End Sub

        ' Windows path to this machine's: backslashes become slashes and each part is matched
        ' without regard to letter case, as MONO_IOMAP=all does for the other file calls.
        Friend Shared Function MapPath(p As String) As String
            Dim parts = p.Replace("\", "/").Split("/"c)
            Dim result = If(parts(0) = "", "/", parts(0))
            For i = 1 To parts.Length - 1
                Dim name = parts(i)
                If name = "" Then Continue For
                Dim found As String = Nothing
                If Directory.Exists(result) Then
                    found = Directory.GetFileSystemEntries(result).FirstOrDefault(Function(e) String.Equals(IO.Path.GetFileName(e), name, StringComparison.OrdinalIgnoreCase))
                End If
                result = If(found, IO.Path.Combine(result, name))
            Next
            Return result
        End Function
    End Class

    Public Class Recordset
        Private Conn As Connection
        Private Table As String
        Friend Columns As String()
        Friend Types As String()
        Private ReadOnly Rows As New List(Of Object())
        Private ReadOnly RowIds As New List(Of Long)
        Private Pos As Integer
        Private Added As Object()
        Private ReadOnly Changed As New HashSet(Of Integer)
        Private CurrentDeleted As Boolean
        Private ReadOnly _Fields As Fields

        Public Sub New()
            _Fields = New Fields(Me)
        End Sub

        Public ReadOnly Property Fields As Fields
            Get
                Return _Fields
            End Get
        End Property

        Public ReadOnly Property State As ObjectStateEnum
            Get
                Return If(Conn Is Nothing, ObjectStateEnum.adStateClosed, ObjectStateEnum.adStateOpen)
            End Get
        End Property

        ''' <summary>
        ''' CursorType, LockType and Options are ignored, so unlike ADO, adLockReadOnly still allows
        ''' AddNew, Update and Delete. adLockBatchOptimistic also holds nothing back for
        ''' UpdateBatch, since each change is written at once. ActiveConnection must be a Connection
        ''' object, whereas ADO also accepts a connection string.
        ''' </summary>
        Public Sub Open(Source As Object, ActiveConnection As Object, Optional CursorType As CursorTypeEnum = CursorTypeEnum.adOpenUnspecified, Optional LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified, Optional Options As Integer = -1)
            If Conn IsNot Nothing Then Throw New COMException("Operation is not allowed when the object is open.")
            Dim c = DirectCast(ActiveConnection, Connection)
            If c.Db Is Nothing Then Throw New COMException("Operation is not allowed when the object is closed.")
            Dim sql = Regex.Replace(CStr(Source), "\bPMDB\.", "", RegexOptions.IgnoreCase)
            Table = Regex.Match(sql, "\bFROM\s+\[?(\w+)\]?", RegexOptions.IgnoreCase).Groups(1).Value
            Rows.Clear()
            RowIds.Clear()
            Using cmd As New SqliteCommand(Regex.Replace(sql, "^\s*SELECT\s+\*", "SELECT rowid, *", RegexOptions.IgnoreCase), c.Db)
                Using r = cmd.ExecuteReader()
                    ReDim Columns(r.FieldCount - 2)
                    ReDim Types(r.FieldCount - 2)
                    For i = 1 To r.FieldCount - 1
                        Columns(i - 1) = r.GetName(i)
                        Types(i - 1) = r.GetDataTypeName(i).ToUpperInvariant()
                    Next
                    While r.Read()
                        RowIds.Add(r.GetInt64(0))
                        Dim row(Columns.Length - 1) As Object
                        For i = 0 To row.Length - 1
                            row(i) = FromDb(r.GetValue(i + 1), Types(i))
                        Next
                        Rows.Add(row)
                    End While
                End Using
            End Using
            Conn = c
            Conn.Recordsets.Add(Me)
            Pos = 0
            Added = Nothing
            Changed.Clear()
            CurrentDeleted = False
        End Sub

        ''' <summary>
        ''' The cached rows and Fields stay readable after closing, where ADO raises on field access
        ''' to a closed recordset.
        ''' </summary>
        Public Sub Close()
            If Conn Is Nothing Then Throw New COMException("Operation is not allowed when the object is closed.")
            Conn.Recordsets.Remove(Me)
            Conn = Nothing
        End Sub

        Public ReadOnly Property EOF As Boolean
            Get
                Return Pos >= Rows.Count
            End Get
        End Property

        Public Sub MoveFirst()
            LeaveCurrent()
            If Rows.Count = 0 Then Throw New COMException("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.")
            Pos = 0
        End Sub

        Public Sub MoveNext()
            If LeaveCurrent() Then Return
            If Pos >= Rows.Count Then Throw New COMException("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.")
            Pos += 1
        End Sub

        ' Drops a deleted current row from the list; the next row then stands at Pos.
        Private Function LeaveCurrent() As Boolean
            If Added IsNot Nothing Then Update()
            If Not CurrentDeleted Then Return False
            Rows.RemoveAt(Pos)
            RowIds.RemoveAt(Pos)
            CurrentDeleted = False
            Return True
        End Function

        Public Sub AddNew()
            If Added IsNot Nothing Then Update()
            ReDim Added(Columns.Length - 1)
            For i = 0 To Added.Length - 1
                Added(i) = DBNull.Value
            Next
            Changed.Clear()
        End Sub

        ''' <summary>
        ''' Takes no arguments, unlike ADO's Update, which can also take arrays of fields and values
        ''' to set before writing.
        ''' </summary>
        Public Sub Update()
            If Added IsNot Nothing Then
                Dim row = Added
                Added = Nothing
                Dim cols = Changed.OrderBy(Function(i) i).ToList()
                Changed.Clear()
                Using cmd As New SqliteCommand(Conn.Db)
                    If cols.Count = 0 Then
                        cmd.CommandText = "INSERT INTO [" & Table & "] DEFAULT VALUES"
                    Else
                        cmd.CommandText = "INSERT INTO [" & Table & "] (" & String.Join(", ", cols.Select(Function(i) "[" & Columns(i) & "]")) & ") VALUES (" & String.Join(", ", cols.Select(Function(i) "@p" & i)) & ")"
                        For Each i In cols
                            cmd.Parameters.AddWithValue("@p" & i, row(i))
                        Next
                    End If
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "SELECT rowid, * FROM [" & Table & "] WHERE rowid = last_insert_rowid()"
                    cmd.Parameters.Clear()
                    Using r = cmd.ExecuteReader()
                        r.Read()
                        RowIds.Add(r.GetInt64(0))
                        For i = 0 To row.Length - 1
                            row(i) = FromDb(r.GetValue(i + 1), Types(i))
                        Next
                    End Using
                End Using
                Rows.Add(row)
                Pos = Rows.Count - 1
            ElseIf Changed.Count > 0 AndAlso Not CurrentDeleted Then
                Dim cols = Changed.OrderBy(Function(i) i).ToList()
                Changed.Clear()
                Using cmd As New SqliteCommand(Conn.Db)
                    cmd.CommandText = "UPDATE [" & Table & "] SET " & String.Join(", ", cols.Select(Function(i) "[" & Columns(i) & "] = @p" & i)) & " WHERE rowid = @id"
                    For Each i In cols
                        cmd.Parameters.AddWithValue("@p" & i, Rows(Pos)(i))
                    Next
                    cmd.Parameters.AddWithValue("@id", RowIds(Pos))
                    cmd.ExecuteNonQuery()
                End Using
            End If
        End Sub

        ''' <summary>
        ''' Values edited on an existing row stay in the cached row and are only not written to the
        ''' database, whereas ADO's CancelUpdate restores the values from before the edit.
        ''' </summary>
        Public Sub CancelUpdate()
            Added = Nothing
            Changed.Clear()
        End Sub

        Public Sub Delete(Optional AffectRecords As AffectEnum = AffectEnum.adAffectCurrent)
            If Pos >= Rows.Count OrElse CurrentDeleted Then Throw New COMException("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.")
            Using cmd As New SqliteCommand("DELETE FROM [" & Table & "] WHERE rowid = @id", Conn.Db)
                cmd.Parameters.AddWithValue("@id", RowIds(Pos))
                cmd.ExecuteNonQuery()
            End Using
            Changed.Clear()
            CurrentDeleted = True
        End Sub

        Friend Function GetValue(i As Integer) As Object
            If Added IsNot Nothing Then Return Added(i)
            If Pos >= Rows.Count OrElse CurrentDeleted Then Throw New COMException("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.")
            Return Rows(Pos)(i)
        End Function

        Friend Sub SetValue(i As Integer, value As Object)
            value = ToDb(value, Types(i))
            If Added IsNot Nothing Then
                Added(i) = value
            Else
                If Pos >= Rows.Count OrElse CurrentDeleted Then Throw New COMException("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.")
                Rows(Pos)(i) = value
            End If
            Changed.Add(i)
        End Sub

        ' Jet turns the text written into a date column into a date; SQLite keeps what it is given.
        Private Shared Function ToDb(value As Object, type As String) As Object
            If value Is Nothing Then Return DBNull.Value
            If type.StartsWith("DATE") AndAlso TypeOf value Is String Then Return If(CStr(value) = "", CObj(DBNull.Value), CDate(value))
            Return value
        End Function

        Private Shared Function FromDb(value As Object, type As String) As Object
            If type.StartsWith("DATE") AndAlso TypeOf value Is String Then Return If(CStr(value) = "", CObj(DBNull.Value), CDate(value))
            Return value
        End Function
    End Class

    Public Class Fields
        Private ReadOnly Owner As Recordset

        Friend Sub New(owner As Recordset)
            Me.Owner = owner
        End Sub

        Default Public ReadOnly Property Item(i As Integer) As Field
            Get
                If i < 0 OrElse i >= Owner.Columns.Length Then Throw New COMException("Item cannot be found in the collection corresponding to the requested name or ordinal.")
                Return New Field(Owner, i)
            End Get
        End Property

    End Class

    Public Class Field
        Private ReadOnly Owner As Recordset
        Private ReadOnly Index As Integer

        Friend Sub New(owner As Recordset, index As Integer)
            Me.Owner = owner
            Me.Index = index
        End Sub

        Public Property Value As Object
            Get
                Return Owner.GetValue(Index)
            End Get
            Set(v As Object)
                Owner.SetValue(Index, v)
            End Set
        End Property
    End Class

End Namespace
