' Pings each machine listed in ping.tmp in the startup folder as soon as the form is shown, and
' writes the outcome with today's date into that machine's MACHINES row in pmdb.mdb. The Shown
' handler drives the loop. Ping_Machine decides reachability, and Update_DB writes the result,
' opening and closing the shared connection and recordset once per machine. Close is enabled only
' after the last machine.
Imports ADODB
Imports System.Net
Imports System.Net.NetworkInformation

Public Class PingForm
    Friend ObjConn As New Connection
    Friend ObjRS As New Recordset
    Friend DataSource As String
    Friend strRequest1 As String = "SELECT * FROM PMDB.[MACHINES]"
    Friend PingFile As String
    Friend Machines As New Collection

    Private Sub PingForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The short date follows the current culture, so the text stored in the database depends
        ' on regional settings.
        Dim sDate As String = FormatDateTime(Today, DateFormat.ShortDate)
        Dim sResult As String
        PingFile = Application.StartupPath & "\ping.tmp"
        DataSource = "Data Source=" & Application.StartupPath & "\pmdb.mdb"

        ' frmMain writes one machine name per line before it shows this form.
        FileOpen(1, PingFile, OpenMode.Input)
        Do Until EOF(1)
            Machines.Add(LineInput(1))
        Loop
        FileClose(1)

        ToolStripStatusLabel1.Text = "Pinging Computers"
        ToolStripProgressBar1.Maximum = Machines.Count
        ' Machines is a 1-based Collection while ListView items are 0-based, hence Counter - 1 for
        ' the row of the same machine.
        For Counter As Integer = 1 To Machines.Count
            ListView1.Items.Add(Machines(Counter))
            ListView1.Items.Item(Counter - 1).SubItems.Add("Pinging")
            ListView1.Items.Item(Counter - 1).EnsureVisible()
            ' Repaints now so the row shows Pinging before the blocking ping starts.
            Me.Update()
            If Ping_Machine(Machines(Counter)) Then
                ListView1.Items.Item(Counter - 1).SubItems(1).Text = "Ping Successful"
                ' For example Yes- followed by today's short date; Update_DB stores this text in
                ' field 11.
                sResult = "Yes-" & sDate
            Else
                ListView1.Items.Item(Counter - 1).SubItems(1).Text = "Ping Failed"
                sResult = "No-" & sDate
            End If
            Update_DB(Machines(Counter), sResult)
            ToolStripProgressBar1.Value = Counter
            Me.Update()
        Next
        ToolStripStatusLabel1.Text = "Ping Complete"
        cmdClose.Enabled = True
    End Sub

    ''' <summary>
    ''' A name that does not resolve, or an echo that gets no reply, counts as not reachable.
    ''' </summary>
    Private Function Ping_Machine(ByVal PC As String) As Boolean
        Try
            ' Only the first address the name resolves to is pinged.
            Dim Address As IPAddress = Dns.GetHostAddresses(PC)(0)
            Return New Ping().Send(Address).Status = IPStatus.Success
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes field 11 of the first MACHINES row whose field 0 is PC.
    ''' </summary>
    Private Sub Update_DB(ByVal PC As String, ByVal sResult As String)
        ' Set on every call because the connection is closed at the end of each update.
        With ObjConn
            .ConnectionTimeout = 30
            .CommandTimeout = 30
            .Provider = "Microsoft.Jet.OLEDB.4.0"
            .ConnectionString = DataSource
        End With
        ObjConn.Open()
        ObjRS.Open(strRequest1, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        Try
            ' An empty table makes MoveFirst fail, so nothing is written for this machine.
            ObjRS.MoveFirst()
        Catch ex As Exception
            ObjConn.Close()
            Exit Sub
        End Try
        Do Until ObjRS.EOF
            ' Only the first row whose field 0 equals the name is updated; a name with no row
            ' writes nothing.
            If ObjRS.Fields(0).Value = PC Then
                ObjRS.Fields(11).Value = sResult
                ObjRS.Update()
                Exit Do
            End If
            ObjRS.MoveNext()
        Loop
        ObjRS.Close()
        ObjConn.Close()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
