Imports System.IO
Imports ADODB
Imports Microsoft.Win32
Partial Public Class ProScnFrm
    Inherits System.Windows.Forms.Form

    Private Sub ProScnFrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Sets the paths and flags used by every later step, including DataSource, which the
        ' exclusion loaders need.
        Load_Defaults()

    End Sub

    Private Sub Load_Defaults()

        'Ignore Cross-Threading Calls
        Control.CheckForIllegalCrossThreadCalls = False

        'Set the Starting point of the Wizard'
        ToolStripStatusLabel1.Text = "PC Profile Scan Wizard - Page 1"

        'Hide ProgressBar
        ToolStripProgressBar1.Visible = False

        'Define Location for Temp file, Do NOT hardcode since this may change on each state from one release to the next
        sWorkingDirectory = System.Windows.Forms.Application.StartupPath
        ' All working files sit beside the executable, so the paths follow wherever the program
        ' runs from; ProfileScanFile and DBLocation are built here, but this form never deletes
        ' them.
        ProfileScanFile = sWorkingDirectory & "\Prscan.tmp"
        TempFile = sWorkingDirectory & "\profs.tmp"
        TempFile2 = sWorkingDirectory & "\Noprofs.tmp"
        ProfileCountFile = sWorkingDirectory & "\ProfCnt.tmp"
        DBLocation = sWorkingDirectory & "\pmdb.mdb"
        ' Holds only the data source part; the Jet provider is assigned separately each time a
        ' loader configures the connection.
        DataSource = "Data Source=" & DBLocation
        bManifestComplete = False
        ' Today carries the date with a midnight time part.
        TODAYSDATE = Today

        'Hide Close Button
        cmdClose.Visible = False

        'Show Page 1
        TabPage1.Visible = True

        'Hide Page 2
        TabPage2.Visible = False

        'Hide Page 3
        TabPage3.Visible = False

        'Hide Labels
        lblSelected.Visible = False
        lblRemaining.Visible = False
        lblSuccessful.Visible = False

        'Clear the Status Label
        lblStat.Text = ""

        'Hide the Status Label
        lblStat.Visible = False

        'Change Next Button to Start Button
        cmdNext.Text = "&Start Scan>>"

        'Flag to Remove Existing profiles
        bRemoveExisting = False

        'Flag to halt progression when Conversions or Removals are pending'
        bOpsPending = False

        'Perform XP checks
        bVista = False

        'Flag to check for password protected profiles
        bAccess = False

        'Flag to check for users without profiles
        bNoUserData = False

        'Flag to check for Server Disconnects prior to Profile Transfer'
        bLostConnection = False

        ' Clearing leftovers here means every session starts without the three temp files, whether
        ' or not the last one closed normally; the Exists check makes a first run with no files a
        ' no-op.
        If File.Exists(TempFile) = True Then
            File.Delete(TempFile)
        End If

        If File.Exists(TempFile2) = True Then
            File.Delete(TempFile2)
        End If

        If File.Exists(ProfileCountFile) Then
            File.Delete(ProfileCountFile)
        End If

    End Sub

    Private Sub ProScnFrm_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown

        ' Runs only after the form is first displayed, when Load_Defaults has already set
        ' DataSource; if the lookup finds no rows, the form closes itself, which also runs the
        ' FormClosing cleanup.
        Load_Vista_Exclusions()

    End Sub

    ''' <summary>
    ''' Reads the first column of every row returned by strRequest1 into VISTAEXCLUSIONS in two
    ''' passes: one to count and one to store. VISTAEXCLUSIONS is not cleared first, so each call
    ''' appends.
    ''' </summary>
    Private Sub Load_Vista_Exclusions()

        'Counter
        Dim iNumRecs As Integer = 0

        ' These settings are applied on every call because each loader reopens the same shared
        ' connection; both timeouts are in seconds.
        With ObjConn
            .ConnectionTimeout = 30
            .CommandTimeout = 30
            .Provider = "Microsoft.Jet.OLEDB.4.0"
            .ConnectionString = DataSource
        End With

        'Open connection
        ObjConn.Open()

        'Open RecordSet
        ObjRS.Open(strRequest1, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

        'Still have to cycle through the RecordSert, to get an accurate Record Count
        Try
            ' If the cursor cannot move to the first row, the error text is shown and the method
            ' returns without loading anything, closing the database connection and the form.
            ObjRS.MoveFirst()
        Catch ex As Exception
            MsgBox(ex.ToString)
            ObjRS.Close()
            ObjConn.Close()
            Me.Close()
            Exit Sub
        End Try

        ' Counting pass: with three rows, MoveNext runs three times before EOF becomes true,
        ' leaving iNumRecs at 3.
        Do While ObjRS.EOF <> True

            ObjRS.MoveNext()

            iNumRecs = iNumRecs + 1

        Loop

        'Reposition RecordSet Pointer to the First Record
        Try
            ' The counting pass leaves the cursor at EOF, so it must be moved back before the rows
            ' can be read.
            ObjRS.MoveFirst()
        Catch ex As Exception
            MsgBox(ex.ToString)
            ObjRS.Close()
            ObjConn.Close()
            Exit Sub
        End Try


        'Does this RecordSet contain any information
        If iNumRecs > 0 Then

            ' Storing pass: each row adds one value, so three rows give VISTAEXCLUSIONS three new
            ' entries.
            Do While ObjRS.EOF <> True

                'Store the values
                VISTAEXCLUSIONS.Add(ObjRS.Fields(0).Value)

                'Move to Next Record
                ObjRS.MoveNext()

            Loop

        Else

            'Display Warning
            MsgBox("Vista Exclusions are missing from the Database. Contact technical support for assistance.", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Missing Vista Exclusions")

            'Close Database Connection
            ObjRS.Close()
            ObjConn.Close()

            ' Closing the form stops the wizard when the list is empty; Exit Sub keeps the
            ' recordset and connection from being closed a second time below.
            Me.Close()

            Exit Sub

        End If

        'Close Database Connection
        ObjRS.Close()
        ObjConn.Close()

    End Sub

    ''' <summary>
    ''' Uses the same two-pass read as Load_Vista_Exclusions, but over strRequest2 with two columns.
    ''' Field 0 goes to PROFILEEXCLUSIONS and field 1 to STANDARD, so entry i of one list pairs with
    ''' entry i of the other. Both lists are cleared first, so a repeat call replaces their contents
    ''' rather than appending.
    ''' </summary>
    Private Sub Load_Profile_Exclusions()

        'Counter
        Dim iNumRecs As Integer = 0

        'Profile Exclusion List
        '1st field returns Vista Folders, 2nd is paired with the non-vista Standard Folders

        'Clear Any Default Data in the ArrayLists
        PROFILEEXCLUSIONS.Clear()
        ' Clearing both lists together keeps their lengths equal before the pairs are added.
        STANDARD.Clear()

        With ObjConn
            .ConnectionTimeout = 30
            .CommandTimeout = 30
            .Provider = "Microsoft.Jet.OLEDB.4.0"
            .ConnectionString = DataSource
        End With

        'Open connection
        ObjConn.Open()

        'Open RecordSet
        ObjRS.Open(strRequest2, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

        'Still have to cycle through the RecordSert, to get an accurate Record Count
        Try
            ObjRS.MoveFirst()
        Catch ex As Exception
            MsgBox(ex.ToString)
            ObjRS.Close()
            ObjConn.Close()
            Exit Sub
        End Try

        Do While ObjRS.EOF <> True

            ObjRS.MoveNext()

            iNumRecs = iNumRecs + 1

        Loop

        'Reposition RecordSet Pointer to the First Record
        Try
            ' The cursor has to return from EOF to the first row before the pairs are stored.
            ObjRS.MoveFirst()
        Catch ex As Exception
            MsgBox(ex.ToString)
            ObjRS.Close()
            ObjConn.Close()
            Exit Sub
        End Try


        'Does this RecordSet contain any information
        If iNumRecs > 0 Then

            Do While ObjRS.EOF <> True

                'Store the values
                PROFILEEXCLUSIONS.Add(ObjRS.Fields(0).Value)
                ' Both Adds run for every row, which keeps the two lists aligned by index.
                STANDARD.Add(ObjRS.Fields(1).Value)

                'Move to Next Record
                ObjRS.MoveNext()

            Loop

        Else

            'Display Warning
            MsgBox("Vista Exclusions are missing from the Database. Contact technical support for assistance.", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Missing Vista Exclusions")

            'Close Database Connection
            ObjRS.Close()
            ObjConn.Close()

            ' An empty result ends the wizard here too, and closing also runs the FormClosing
            ' cleanup.
            Me.Close()

            Exit Sub

        End If

        'Close Database Connection
        ObjRS.Close()
        ObjConn.Close()

    End Sub

    ''' <summary>
    ''' Each resource group has its own Try, so a failure in one group, such as a writer that was
    ''' never opened, does not stop the rest of the shutdown. Inside the first group, each writer is
    ''' closed before its stream, and an exception skips any pairs that have not been closed yet.
    ''' </summary>
    Private Sub ProScnFrm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            SW1.Close()
            FS1.Close()

            SW2.Close()
            FS2.Close()

            SW3.Close()
            FS3.Close()

        Catch ex As Exception

        End Try

        Try

            ' Any error from Close is swallowed, so the form always finishes closing.
            ObjConn.Close()

        Catch ex As Exception

        End Try

        Try

            ' Ends the scan thread if it is still running, before its temporary files are deleted
            ' below; any error here is ignored.
            If oThread.IsAlive() = True Then
                oThread.Abort()
            End If

        Catch

        End Try

        'Remove Existing files
        If File.Exists(TempFile) Then
            File.Delete(TempFile)
        End If

        If File.Exists(TempFile2) Then
            File.Delete(TempFile2)
        End If

        'Remove Existing files
        If File.Exists(ProfileCountFile) Then
            ' Only the three files that Load_Defaults also clears are removed here;
            ' ProfileScanFile and the database stay in place.
            File.Delete(ProfileCountFile)
        End If

    End Sub

End Class
