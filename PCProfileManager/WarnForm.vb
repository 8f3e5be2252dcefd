Public Class WarnForm
    ''' <summary>
    ''' Set True only by the Yes and No handlers, just before they call Close, so FormClosing can
    ''' tell an answered prompt from any other close, such as the title-bar close button.
    ''' </summary>
    Friend CommandClose As Boolean
    Private Sub WarnForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' With CommandClose False, MachinePingStatus is overwritten with "Abort", replacing the
        ' status value that Load used to choose the message; a button close leaves the status
        ' untouched.
        Dim iAnswer As Integer
        If CommandClose = False Then
            frmMain.MachinePingStatus = "Abort"
            If iAnswer = MsgBoxResult.Yes Then
                Me.Close()
            Else
                'do nothing
            End If
        Else
            'Do Nothing
        End If
    End Sub

    ''' <summary>
    ''' The prompt is built from shared state on frmMain: the bPingFunction, bOSScanFunction and
    ''' bProfileScanFunction flags choose the question, MachinePingStatus chooses the explanation,
    ''' and MachineToPing or MachineToScan supplies the machine name. If either box was checked,
    ''' clearing it fires its CheckedChanged handler, which enables both buttons again.
    ''' </summary>
    Private Sub WarnForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.cbYesToAll.Checked = False
        Me.cbNoToAll.Checked = False
        ' The three flag blocks are separate Ifs, so when more than one flag is True the later
        ' block's text wins; with no flag True, or an unmatched status, the labels keep their
        ' previous text.
        If frmMain.bPingFunction = True Then
            ' Example: status "NoScan" with MachineToPing "PC042" sets Label1 to "PC042 has never
            ' had its AD logon field updated. Last logon date unknown."
            If frmMain.MachinePingStatus = "Date" Then
                Me.Label1.Text = frmMain.MachineToPing & " has never logged into Active Directory based on the Last AD Scan Results."
            End If
            If frmMain.MachinePingStatus = "NoScan" Then
                Me.Label1.Text = frmMain.MachineToPing & " has never had its AD logon field updated. Last logon date unknown."
            End If
            If frmMain.MachinePingStatus = "Manual" Then
                Me.Label1.Text = frmMain.MachineToPing & " was added Manually to the database and the Active Directory Last Logon Date is known."
            End If
            Me.Label2.Text = "Do you still want to Ping this machine?"
            Me.CommandClose = False
        End If
        ' Unlike the ping block, both scan blocks also handle "NoAccess", and they take the name
        ' from MachineToScan.
        If frmMain.bOSScanFunction = True Then
            If frmMain.MachinePingStatus = "Date" Then
                Me.Label1.Text = frmMain.MachineToScan & " has never logged into Active Directory based on the Last AD Scan Results."
            End If
            If frmMain.MachinePingStatus = "NoScan" Then
                Me.Label1.Text = frmMain.MachineToScan & " has never had its AD logon field updated. Last logon date unknown."
            End If
            If frmMain.MachinePingStatus = "Manual" Then
                Me.Label1.Text = frmMain.MachineToScan & " was added Manually to the database and the Active Directory Last Logon Date is known."
            End If
            If frmMain.MachinePingStatus = "NoAccess" Then
                Me.Label1.Text = frmMain.MachineToScan & " has a status of Not Accessible. Selecting this machine may increase the scan time if it is not available."
            End If
            Me.Label2.Text = "Do you still want to scan this machine?"
            Me.CommandClose = False
        End If

        If frmMain.bProfileScanFunction = True Then
            If frmMain.MachinePingStatus = "Date" Then
                Me.Label1.Text = frmMain.MachineToScan & " has never logged into Active Directory based on the Last AD Scan Results."
            End If
            If frmMain.MachinePingStatus = "NoScan" Then
                Me.Label1.Text = frmMain.MachineToScan & " has never had its AD logon field updated. Last logon date unknown."
            End If
            If frmMain.MachinePingStatus = "Manual" Then
                Me.Label1.Text = frmMain.MachineToScan & " was added Manually to the database and the Active Directory Last Logon Date is known."
            End If
            If frmMain.MachinePingStatus = "NoAccess" Then
                Me.Label1.Text = frmMain.MachineToScan & " has a status of Not Accessible. Selecting this machine may increase the scan time if it is not available."
            End If
            Me.Label2.Text = "Do you still want to scan profiles on this machine?"
            Me.CommandClose = False

        End If
    End Sub

    ''' <summary>
    ''' Exactly one of the four frmMain answer flags ends True: PingYesToAll when Yes To All is
    ''' checked, otherwise PingYes. The other three are cleared so no answer from an earlier prompt
    ''' survives.
    ''' </summary>
    Private Sub cmdyes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdyes.Click
        If Me.cbYesToAll.Checked = True Then
            frmMain.PingYesToAll = True
            frmMain.PingYes = False
            frmMain.PingNoToAll = False
            frmMain.PingNo = False
        Else
            frmMain.PingYes = True
            frmMain.PingYesToAll = False
            frmMain.PingNoToAll = False
            frmMain.PingNo = False
        End If
        ' CommandClose must be set before Close; otherwise FormClosing treats the close as a
        ' dismissal and sets MachinePingStatus to "Abort".
        Me.CommandClose = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Mirrors cmdyes_Click: PingNoToAll when No To All is checked, otherwise PingNo, with the
    ''' other three flags cleared.
    ''' </summary>
    Private Sub cmdNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNo.Click
        If Me.cbNoToAll.Checked = True Then
            frmMain.PingNoToAll = True
            frmMain.PingNo = False
            frmMain.PingYes = False
            frmMain.PingYesToAll = False
        Else
            frmMain.PingNo = True
            frmMain.PingNoToAll = False
            frmMain.PingYes = False
            frmMain.PingYesToAll = False
        End If
        Me.CommandClose = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checking Yes To All disables No and unchecks No To All. That fires cbNoToAll_CheckedChanged,
    ''' which changes nothing while Yes To All is checked, so Yes stays enabled and No stays
    ''' disabled.
    ''' </summary>
    Private Sub cbYesToAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbYesToAll.CheckedChanged
        If cbYesToAll.Checked = True Then
            cmdyes.Enabled = True
            cmdNo.Enabled = False
            cbNoToAll.Checked = False
        End If
        ' Both buttons are enabled again only when both boxes are clear, for example after
        ' unchecking Yes To All while No To All is already clear.
        If cbYesToAll.Checked = False And cbNoToAll.Checked = False Then
            cmdNo.Enabled = True
            cmdyes.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Mirror of cbYesToAll_CheckedChanged: checking No To All disables Yes and unchecks Yes To
    ''' All.
    ''' </summary>
    Private Sub cbNoToAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbNoToAll.CheckedChanged
        If cbNoToAll.Checked = True Then
            cmdNo.Enabled = True
            cmdyes.Enabled = False
            cbYesToAll.Checked = False
        End If
        If cbYesToAll.Checked = False And cbNoToAll.Checked = False Then
            cmdNo.Enabled = True
            cmdyes.Enabled = True
        End If

    End Sub
End Class
