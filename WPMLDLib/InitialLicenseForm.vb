' A three-tab licensing wizard: the first tab asks whether to go on, the second chooses between an
' evaluation and a full key, and the third shows the result. Load calls Set_Defaults, which builds
' every file and database path from the startup folder, so it must run before any other handler
' touches files or the database. A full key is checked and saved as soon as Submit is pressed,
' while an evaluation is saved only when Next leaves the second tab. Both save paths replace the
' single row in the Access system table through the shared ObjConn and ObjRS, then overwrite the
' same LicenseFile with a marker string.
Option Strict Off
Option Explicit On
Imports System.IO
Public Class InitialLicenseForm

    Friend sWorkingDirectory As String
    Friend LicenseFile As String
    Friend AddLicenseFile As String
    Friend ExpiredFile As String
    Friend DBLocation As String
    Friend DataSource As String
    ''' <summary>
    ''' Shared by both database methods; each one opens the connection and recordset and closes them
    ''' again, so they are closed between calls.
    ''' </summary>
    Friend ObjConn As ADODB.Connection = New ADODB.Connection
    Friend ObjRS As ADODB.Recordset = New ADODB.Recordset
    ''' <summary>
    ''' Both database methods use this query and treat the first row of the result as the one
    ''' settings row.
    ''' </summary>
    Friend strRequest1 As String = "SELECT * FROM PMDB.[system]"
    Friend bValid As Boolean
    Friend bIsEval As Boolean
    ''' <summary>
    ''' Captured once in Set_Defaults, so the evaluation start and expiry dates come from when the
    ''' form loaded, not from when Next is pressed.
    ''' </summary>
    Friend TodaysDate As Date

    Private Sub InitialLicenseForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Set_Defaults()
    End Sub

    Private Sub Set_Defaults()
        bValid = False
        bIsEval = False
        TodaysDate = Now
        cmdClose.Visible = False
        cmdNext.Enabled = False
        rbNo.Checked = True
        lblSN.Visible = False
        lblFinalStatus.Visible = False
        tbSN.Text = ""
        tbSN.Visible = False
        cmdSubmit.Visible = False
        lblStat.Text = ""
        lblStat.Visible = False
        gbEval.Visible = False
        sWorkingDirectory = Application.StartupPath
        LicenseFile = sWorkingDirectory & "\" & "WPMPLE.wpm"
        AddLicenseFile = sWorkingDirectory & "\" & "WPMAL.wpm"
        ExpiredFile = sWorkingDirectory & "\" & "WPMEL.wpm"
        DBLocation = sWorkingDirectory & "\" & "pmdb.mdb"
        DataSource = "Data Source=" & DBLocation
        ToolStripStatusLabel1.Text = ""
        ToolStripStatusLabel1.Visible = False
    End Sub

    Private Sub rbYes_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbYes.CheckedChanged
        If rbYes.Checked = True Then
            cmdNext.Enabled = True
            rbNo.Checked = False
        End If
    End Sub

    Private Sub rbNo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbNo.CheckedChanged
        If rbNo.Checked = True Then
            rbYes.Checked = False
            cmdNext.Enabled = False
            cmdBack.Visible = False
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Dim AnswerVal As Integer
        AnswerVal = MsgBox("Are you sure you want to cancel? The program will not be licensed, run in Eval Mode, or run.", MsgBoxStyle.YesNo, "Licensing Wizard")
        ' 6 is the Yes result of a YesNo message box; on No the wizard stays open and no file is
        ' touched.
        If AnswerVal = 6 Then
            If File.Exists(AddLicenseFile) Then
                File.Delete(AddLicenseFile)
            End If
            Close()
        End If
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        ' The tab checks run in this order for a reason: if the first-tab block came before the
        ' second-tab block, one click would switch to the second tab and then fall straight into
        ' the second-tab block, skipping to the last tab.
        If TabControl1.SelectedTab Is TabPage3 And cmdNext.Text = "&Close" Then
            Close()
        End If
        If TabControl1.SelectedTab Is TabPage2 Then
            ' A full key was already saved by cmdSubmit_Click, so only the evaluation path writes
            ' anything here.
            If bIsEval = True Then
                Update_Database_Eval()
                Write_Eval_File()
                lblFinalStatus.Text = "15 Day, 10 Computer Evaluation"
            End If
            TabControl1.SelectedTab = TabPage3
            cmdNext.Text = "&Close"
            cmdBack.Visible = False
            cmdCancel.Visible = False
            lblFinalStatus.Visible = True
        End If
        If TabControl1.SelectedTab Is TabPage1 Then
            TabControl1.SelectedTab = TabPage2
            cmdNext.Enabled = False
            cmdBack.Visible = True
            ' When the AddLicenseFile exists, evaluation is blocked and the full-key path is
            ' forced, which also calls rbFull_CheckedChanged.
            If File.Exists(AddLicenseFile) Then
                rbEval.Enabled = False
                Label4.Enabled = False
                rbFull.Checked = True
            End If
        End If
    End Sub

    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        If TabControl1.SelectedTab Is TabPage2 Then
            TabControl1.SelectedTab = TabPage1
            cmdBack.Visible = False
            If rbYes.Checked = True Then
                cmdNext.Enabled = True
            End If
        End If
    End Sub

    Private Sub rbEval_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbEval.CheckedChanged

        If rbEval.Checked = True Then
            rbFull.Checked = False
            lblSN.Visible = False
            tbSN.Visible = False
            cmdSubmit.Visible = False
            lblStat.Text = "Evaluation Version"
            lblStat.Visible = True
            gbEval.Visible = True
            cmdBack.Enabled = False
            cmdNext.Enabled = True
            ' Read by cmdNext_Click on the second tab to decide whether to save an evaluation.
            bIsEval = True
        End If
    End Sub

    Private Sub rbFull_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbFull.CheckedChanged
        If rbFull.Checked = True Then
            rbEval.Checked = False
            lblStat.Text = ""
            lblStat.Visible = False
            gbEval.Visible = False
            lblSN.Visible = True
            tbSN.Visible = True
            ' Next stays disabled until cmdSubmit_Click accepts a key and re-enables it as Finish.
            cmdNext.Enabled = False
            tbSN.Focus()
            bIsEval = False
        End If
    End Sub

    Private Sub tbSN_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbSN.TextChanged

        ' Clearing the box after a failed key lands here too, so Submit stays hidden until
        ' something is typed again.
        If tbSN.Text = "" Then

            cmdSubmit.Visible = False
        Else
            cmdSubmit.Visible = True
        End If
    End Sub

    Private Sub cmdSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSubmit.Click
        Dim Parts As Array
        Dim delim As Char = "-"
        Dim item1 As String
        Dim item2 As String
        Dim item3 As String
        Dim item4 As String
        Dim checkStr1 As String = "WVXV"
        Dim checkStr2 As String = "NYVI"
        Dim checkStr3 As String = "DBHG"
        Dim checkStr4 As String = "CAAH"
        Dim TestVal As Integer
        Dim strLen As Integer
        Dim CheckStr As String
        TestVal = 0
        CheckStr = tbSN.Text
        strLen = CheckStr.Length
        ' A key must be four groups of four characters split by three dashes, for example a
        ' 4+1+4+1+4+1+4 layout giving 19 characters.
        If strLen <> 19 Then
            cmdSubmit.Visible = False
            MsgBox("Invalid License Key", MsgBoxStyle.Exclamation, "License Validation")
            tbSN.Clear()
            Exit Sub
        End If
        If CheckStr.Chars(4) = delim And _
            CheckStr.Chars(9) = delim And _
            CheckStr.Chars(14) = delim Then
            'License key has dashes in correct places
            bValid = True
        Else
            'License key does not have dashes in the correct places
            bValid = False
            cmdSubmit.Visible = False
            MsgBox("Invalid License Key", MsgBoxStyle.Exclamation, "License Validation")
            tbSN.Clear()
            Exit Sub
        End If
        ' Length and dash positions alone don't rule out extra dashes inside a group; such a key
        ' splits into more than four parts and fails here.
        Parts = Split(CheckStr, delim)
        If Parts.Length = 4 Then
            'License Key has correct size parts and dashes
            bValid = True
            ' UCase makes the comparison with the fixed groups case-insensitive.
            item1 = UCase(Parts(0))
            item2 = UCase(Parts(1))
            item3 = UCase(Parts(2))
            item4 = UCase(Parts(3))
        Else
            'License Key does not have correct size parts and dashes
            bValid = False
            cmdSubmit.Visible = False
            MsgBox("Invalid License Key", MsgBoxStyle.Exclamation, "License Validation")
            tbSN.Clear()
            Exit Sub
        End If
        If item1 = checkStr1 Then
            bValid = True
        Else
            bValid = False
            cmdSubmit.Visible = False
            MsgBox("Invalid License Key", MsgBoxStyle.Exclamation, "License Validation")
            tbSN.Clear()
            Exit Sub
        End If
        If item2 = checkStr2 Then
            bValid = True
        Else
            bValid = False
            cmdSubmit.Visible = False
            MsgBox("Invalid License Key", MsgBoxStyle.Exclamation, "License Validation")
            tbSN.Clear()
            Exit Sub
        End If
        If item3 = checkStr3 Then
            bValid = True
        Else
            bValid = False
            cmdSubmit.Visible = False
            MsgBox("Invalid License Key", MsgBoxStyle.Exclamation, "License Validation")
            tbSN.Clear()
            Exit Sub
        End If
        If item4 = checkStr4 Then
            bValid = True
        Else
            bValid = False
            cmdSubmit.Visible = False
            MsgBox("Invalid License Key", MsgBoxStyle.Exclamation, "License Validation")
            tbSN.Clear()
            Exit Sub
        End If
        ' Reached only when all four groups matched, since every failing check exits early.
        If bValid = True Then
            If File.Exists(ExpiredFile) Then
                File.Delete(ExpiredFile)
            End If
            If File.Exists(AddLicenseFile) Then
                File.Delete(AddLicenseFile)
            End If
            lblStat.Text = "Valid Licensed Version"
            lblFinalStatus.Text = "Valid Licensed Version"
            ' The database row and the license file are written right away, before the user
            ' presses Finish.
            Update_Database_Licensed()
            Write_License_File()
            lblStat.Visible = True
            tbSN.Enabled = False
            cmdSubmit.Enabled = False
            cmdBack.Visible = False
            cmdCancel.Visible = False
            ' On the second tab this button then moves to the last tab, which renames it Close.
            cmdNext.Text = "&Finish"
            cmdNext.Enabled = True
        End If
    End Sub

    Private Sub Update_Database_Licensed()
        Dim EOF1 As Boolean

        ' OLE Provider set up to open the database connection
        With ObjConn
            .ConnectionTimeout = 30
            .CommandTimeout = 30
            .Provider = "Microsoft.Jet.OLEDB.4.0"
            .ConnectionString = DataSource
        End With

        ObjConn.Open()

        ObjRS.Open(strRequest1, ObjConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

        ' MoveFirst raises an error on an empty recordset; catching it is how an empty table is
        ' detected.
        Try
            ObjRS.MoveFirst()
        Catch ex As Exception
            EOF1 = True
        End Try
        If EOF1 = False Then
            Try
                ObjRS.MoveFirst()
            Catch ex As Exception
            End Try
            ' Deletes only the first row, so the table ends with one row just when it held at most
            ' one before.
            ObjRS.Delete(ADODB.AffectEnum.adAffectCurrent)
            ObjRS.Update()
            EOF1 = True
        End If

        If EOF1 = True Then
            'Empty Database - Setup Defaults
            ObjRS.AddNew()
            ' Fields are set by position: field 1 gets "Y" and field 3 gets 0 here, while the
            ' evaluation path uses "N" and 10.
            ObjRS.Fields.Item(1).Value = "Y"
            ObjRS.Fields.Item(3).Value = 0
            Try
                ' A failed update is swallowed, so the wizard still reports success and writes the
                ' license file.
                ObjRS.Update()
            Catch ex As Exception
            End Try
        End If

        ' Both objects must be closed here, since the other database method opens the same
        ' instances again.
        ObjRS.Close()
        ObjConn.Close()
    End Sub

    Private Sub Write_License_File()
        ' Deleting first and then using FileMode.Create both leave a fresh file holding only the
        ' string below.
        If File.Exists(LicenseFile) Then
            File.Delete(LicenseFile)
        End If

        Dim BinaryWriterVar As BinaryWriter
        Dim FileStreamVar As FileStream = New FileStream(LicenseFile, FileMode.Create)
        BinaryWriterVar = New BinaryWriter(FileStreamVar)

        ' BinaryWriter writes a length prefix followed by the string's bytes, so a reader has to
        ' use the matching string read.
        BinaryWriterVar.Write("7-0-0-2-6-7-1-3-8-21-24-13-21-23-21-22")
        ' Closing the writer also closes the underlying stream, so the stream's own Close
        ' afterward has nothing left to do.
        BinaryWriterVar.Close()
        FileStreamVar.Close()

    End Sub

    Private Sub Update_Database_Eval()
        Dim EOF1 As Boolean
        Dim ExpireDate As String
        Dim TodaysDNow As String = TodaysDate.ToShortDateString
        ' Expiry is 16 days after the load date; a form loaded on day 1 stores day 17 as field 4.
        ExpireDate = TodaysDate.AddDays(16).ToShortDateString

        With ObjConn
            .ConnectionTimeout = 30
            .CommandTimeout = 30
            .Provider = "Microsoft.Jet.OLEDB.4.0"
            .ConnectionString = DataSource
        End With

        ObjConn.Open()

        ObjRS.Open(strRequest1, ObjConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

        Try
            ObjRS.MoveFirst()
        Catch ex As Exception
            EOF1 = True
        End Try
        If EOF1 = False Then
            Try
                ObjRS.MoveFirst()
            Catch ex As Exception
            End Try
            ObjRS.Delete(ADODB.AffectEnum.adAffectCurrent)
            ObjRS.Update()
            EOF1 = True
        End If
        If EOF1 = True Then
            ObjRS.AddNew()
            ObjRS.Fields.Item(1).Value = "N"
            ' Converting through a short date string drops the time of day, so only the date part
            ' is stored.
            ObjRS.Fields.Item(2).Value = CDate(TodaysDNow)
            ' 10 matches the "10 Computer" text shown on the final tab.
            ObjRS.Fields.Item(3).Value = 10
            ObjRS.Fields.Item(4).Value = CDate(ExpireDate)
            Try
                ObjRS.Update()
            Catch ex As Exception

            End Try

        End If
        ObjRS.Close()
        ObjConn.Close()
    End Sub


    ''' <summary>
    ''' Writes to the same LicenseFile path as Write_License_File, so an evaluation replaces any
    ''' earlier full-license marker.
    ''' </summary>
    Private Sub Write_Eval_File()
        If File.Exists(LicenseFile) Then
            File.Delete(LicenseFile)
        End If

        Dim BinaryWriterVar As BinaryWriter
        Dim FileStreamVar As FileStream = New FileStream(LicenseFile, FileMode.Create)
        BinaryWriterVar = New BinaryWriter(FileStreamVar)

        ' The marker "Evaluation" goes where the full-license path writes its fixed string, in the
        ' same length-prefixed form.
        BinaryWriterVar.Write("Evaluation")
        BinaryWriterVar.Close()
        FileStreamVar.Close()
    End Sub
End Class
