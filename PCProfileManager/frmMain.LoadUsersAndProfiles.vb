Imports ADODB

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Database Functions"
    'these are the shared database objects

    ''' <summary>
    ''' The query must return at least six columns, because Load_AD_User_Info reads fields 0 through
    ''' 5 by position rather than by name.
    ''' </summary>
    Friend strRequest3 As String 'used to store an ADO SQL statement for AD user data listview fixed.
    ''' <summary>
    ''' The query must return at least thirteen columns, because Load_All_Profile_Data reads fields
    ''' 0 through 12 by position.
    ''' </summary>
    Friend strRequest4 As String 'used to store an ADO SQL statement for all profile data listview fixed.

    ''' <summary>
    ''' Fills ListView4 from strRequest3 in two passes over the shared recordset: it counts the rows
    ''' to size the progress bar, then rewinds and adds one item per row. While it runs,
    ''' ToolStripStatusLabel3 is shown in place of ToolStripStatusLabel1.
    ''' </summary>
    Private Sub Load_AD_User_Info()
        'get database info only when called from internal functions

        Dim Errored As Boolean = False
        ListView4.Items.Clear()
        ToolStripStatusLabel1.Visible = False
        ToolStripStatusLabel2.Visible = False
        ToolStripStatusLabel3.Visible = True
        ' Resets the bar so a previous load's maximum does not show before this query's row count
        ' is known.
        tsPBar1.Maximum = 0
        tsPBar1.Step = 0
        Me.Update()
        Dim LI As ListViewItem
        Dim roCount As Integer
        'save information from database to group and system listviews.
        Try
            ' The provider and DataSource must be set before ObjConn.Open below. DataSource
            ' becomes the whole connection string, with Jet as the provider.
            With ObjConn
                .ConnectionTimeout = 30
                .CommandTimeout = 30
                .Provider = "Microsoft.Jet.OLEDB.4.0"
                .ConnectionString = DataSource
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Cannot open the database")
            ObjConn.Close()
            Exit Sub
        End Try
        Try
            ObjConn.Open()
            ' Opens the query on the just-opened connection with a dynamic cursor and pessimistic
            ' locking. A failure in either Open shows the message, closes the connection and
            ' returns, leaving ListView4 empty.
            ObjRS.Open(strRequest3, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Database Connection Error")
            If ObjConn.State <> ObjectStateEnum.adStateClosed Then ObjConn.Close()
            Exit Sub
        End Try
        ' If MoveFirst raises any error, Errored is set and the method closes the connection and
        ' returns without a message.
        Try
            ObjRS.MoveFirst() 'read the first record
        Catch ex As Exception
            Errored = True
        End Try

        If (Errored) Then
            ToolStripStatusLabel1.Visible = True
            ToolStripStatusLabel3.Visible = False
            ObjConn.Close()
            Exit Sub
        End If
        Try
            ' Repositions at the first record before counting, and any error here is ignored.
            ObjRS.MoveFirst() 'read the first record
        Catch ex As Exception
        End Try
        ' This counting pass only sizes the progress bar. For example, 250 rows give Maximum 250
        ' and Step 1, so the bar fills after the 250th PerformStep in the fill loop.
        Do While (ObjRS.EOF = False)
            roCount = roCount + 1
            ObjRS.MoveNext()
        Loop
        If roCount > 0 Then

            ' The count left the cursor at EOF, so it must rewind here or the fill loop would add
            ' nothing.
            ObjRS.MoveFirst()
            tsPBar1.Maximum = roCount
            tsPBar1.Step = 1
            tsPBar1.Visible = True
            Me.Update()
            ' With sorting off, items stay in recordset order. BeginUpdate suppresses repainting
            ' until EndUpdate after the last row.
            ListView4.Sorting = Windows.Forms.SortOrder.None
            ListView4.BeginUpdate()
            Do While (ObjRS.EOF = False)
                ' Field 0 is the item text. The subitems that follow take fields 1, 3, 4, 2 and 5
                ' in that order, so list columns do not match field positions.
                LI = New ListViewItem((ObjRS.Fields(0).Value).ToString)
                ' A null field's ToString is the empty string, so a null shows as a blank cell.
                If ObjRS.Fields(1).Value.ToString = "" Then
                    LI.SubItems.Add("")
                Else
                    LI.SubItems.Add((ObjRS.Fields(1).Value))
                End If
                If ObjRS.Fields(3).Value.ToString = "" Then
                    LI.SubItems.Add("")
                Else
                    LI.SubItems.Add((ObjRS.Fields(3).Value))
                End If
                If ObjRS.Fields(4).Value.ToString = "" Then
                    LI.SubItems.Add("")
                Else
                    LI.SubItems.Add((ObjRS.Fields(4).Value))
                End If
                If ObjRS.Fields(2).Value.ToString = "" Then
                    LI.SubItems.Add("")
                Else
                    LI.SubItems.Add((ObjRS.Fields(2).Value))
                End If
                If ObjRS.Fields(5).Value.ToString = "" Then
                    LI.SubItems.Add("")
                Else
                    LI.SubItems.Add((ObjRS.Fields(5).Value))
                End If
                ' Appends this one row's item to the end of the list.
                ListView4.Items.AddRange(New ListViewItem() {LI})
                ObjRS.MoveNext()
                tsPBar1.PerformStep()
            Loop
            ListView4.EndUpdate()
        End If
        ' Runs after a fill or an empty count. It closes the connection and swaps the status
        ' labels back, showing label 1 and hiding label 3 and the bar.
        ObjConn.Close()
        ToolStripStatusLabel1.Visible = True
        ToolStripStatusLabel2.Visible = False
        ToolStripStatusLabel3.Visible = False
        tsPBar1.Visible = False
        Me.Update()
    End Sub

    ''' <summary>
    ''' Fills ListView3 from strRequest4 with the same count-then-fill sequence and the same
    ''' status-label handling as Load_AD_User_Info.
    ''' </summary>
    Private Sub Load_All_Profile_Data()
        'get database info only when called from internal functions
        Dim Errored As Boolean = False
        ListView3.Items.Clear()
        ToolStripStatusLabel1.Visible = False
        ToolStripStatusLabel2.Visible = False
        ToolStripStatusLabel3.Visible = True
        tsPBar1.Maximum = 0
        tsPBar1.Step = 0
        Me.Update()
        Dim LI As ListViewItem
        Dim roCount As Integer
        'save information from database to group and system listviews.
        Try
            With ObjConn
                .ConnectionTimeout = 30
                .CommandTimeout = 30
                .Provider = "Microsoft.Jet.OLEDB.4.0"
                .ConnectionString = DataSource
            End With
        Catch ex As Exception
            ' Unlike Load_AD_User_Info, this catch returns without calling ObjConn.Close.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Cannot open the database")
            Exit Sub
        End Try
        Try
            ObjConn.Open()
            ObjRS.Open(strRequest4, ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Database Connection Error")
            If ObjConn.State <> ObjectStateEnum.adStateClosed Then ObjConn.Close()
            Exit Sub
        End Try
        Try
            ObjRS.MoveFirst() 'read the first record
        Catch ex As Exception
            Errored = True
        End Try

        If (Errored) Then
            ToolStripStatusLabel1.Visible = True
            ToolStripStatusLabel3.Visible = False
            ObjConn.Close()
            Exit Sub
        End If
        Try
            ObjRS.MoveFirst() 'read the first record
        Catch ex As Exception

        End Try
        Do While (ObjRS.EOF = False)
            roCount = roCount + 1
            ObjRS.MoveNext()
        Loop
        If roCount > 0 Then

            ObjRS.MoveFirst()
            tsPBar1.Maximum = roCount
            tsPBar1.Step = 1
            tsPBar1.Visible = True
            Me.Update()
            ListView3.Sorting = Windows.Forms.SortOrder.None
            ListView3.BeginUpdate()
            Do While (ObjRS.EOF = False)

                ' Field 1 is the item text and field 0 is not shown. The ten subitems take fields
                ' 3, 4, 2 or 5, 6, 7, 8, 9, 11, 10 and 12.
                LI = New ListViewItem((ObjRS.Fields(1).Value).ToString)

                If ObjRS.Fields(3).Value.ToString = "" Then
                    LI.SubItems.Add("")
                Else
                    LI.SubItems.Add((ObjRS.Fields(3).Value))
                End If
                If ObjRS.Fields(4).Value.ToString = "" Then
                    LI.SubItems.Add("")
                Else
                    LI.SubItems.Add((ObjRS.Fields(4).Value))
                End If
                ' The third subitem depends on field 3. If it reads "Roaming Profile", the column
                ' shows field 2; otherwise it shows field 5, blank when empty.
                If ObjRS.Fields(3).Value = "Roaming Profile" Then
                    LI.SubItems.Add((ObjRS.Fields(2).Value))
                ElseIf ObjRS.Fields(5).Value.ToString = "" Then
                    LI.SubItems.Add("")
                Else
                    LI.SubItems.Add((ObjRS.Fields(5).Value))
                End If
                If ObjRS.Fields(6).Value.ToString = "" Then
                    LI.SubItems.Add("")
                Else
                    LI.SubItems.Add((ObjRS.Fields(6).Value))
                End If
                If ObjRS.Fields(7).Value.ToString = "" Then
                    LI.SubItems.Add("")
                Else
                    LI.SubItems.Add((ObjRS.Fields(7).Value))
                End If
                If ObjRS.Fields(8).Value.ToString = "" Then
                    LI.SubItems.Add("")
                Else
                    LI.SubItems.Add((ObjRS.Fields(8).Value))
                End If
                If ObjRS.Fields(9).Value.ToString = "" Then
                    LI.SubItems.Add("")
                Else
                    LI.SubItems.Add((ObjRS.Fields(9).Value))
                End If
                ' An empty field 11 shows as "Unknown" rather than a blank. Field 11 is placed
                ' before field 10 in the columns.
                If ObjRS.Fields(11).Value.ToString = "" Then
                    LI.SubItems.Add("Unknown")
                Else
                    LI.SubItems.Add((ObjRS.Fields(11).Value))
                End If
                If ObjRS.Fields(10).Value.ToString = "" Then
                    LI.SubItems.Add("")
                Else
                    LI.SubItems.Add((ObjRS.Fields(10).Value))
                End If
                If ObjRS.Fields(12).Value.ToString = "" Then
                    LI.SubItems.Add("")
                Else
                    LI.SubItems.Add((ObjRS.Fields(12).Value))
                End If
                ' Appends this row's item. The progress step follows the move to the next record.
                ListView3.Items.AddRange(New ListViewItem() {LI})
                ObjRS.MoveNext()
                tsPBar1.PerformStep()
            Loop
            ListView3.EndUpdate()
        End If
        ' Same cleanup as the end of Load_AD_User_Info: the connection is closed, label 1 is
        ' shown, and label 3 and the bar are hidden.
        ObjConn.Close()
        ToolStripStatusLabel1.Visible = True
        ToolStripStatusLabel2.Visible = False
        ToolStripStatusLabel3.Visible = False
        tsPBar1.Visible = False
        Me.Update()
    End Sub
#End Region

End Class
