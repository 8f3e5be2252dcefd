Option Strict Off
Option Explicit On

Imports WPMEPC
Imports wpmapcwiz
Imports WPMLDLib
Imports WPMauwiz
Imports WPMADScn
Imports SOLVOTIX
Imports wpmprdlt
Imports WPMPng
Imports SELLAVO
Imports LorreTo
Imports WPMPrfBU
Imports WPMPrfRs
Imports ZALNEBEX
Imports ELVETRO
Imports ADODB

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Declarations"

    Friend WithEvents ListView6 As System.Windows.Forms.ListView
#End Region

#Region "Load Local and AD User Profiles"
    ''' <summary>
    ''' Fills ListView5 with rows whose field 7 is "Domain User", opening and closing ObjConn
    ''' itself. On a database error it shows a message box and returns.
    ''' </summary>
    Private Sub Load_AD_User_Profiles()
        Dim blnNoRecord As Boolean = False
        Dim blnNoTable As Boolean = False
        Dim lstData As System.Windows.Forms.ListViewItem
        Dim intRecCount As Integer

        ' Cleared first so that a repeated load replaces the rows instead of appending to them.
        ListView5.Items.Clear()

        ToolStripStatusLabel1.Visible = False
        ToolStripStatusLabel2.Visible = False
        ' Labels 1 and 3 swap roles while loading: label 3 shows during the read and label 1 comes
        ' back at the end. Label 2 stays hidden throughout.
        ToolStripStatusLabel3.Visible = True

        tsPBar1.Maximum = 0
        tsPBar1.Step = 0

        ' Repaints the form now, because the load below runs on the UI thread and nothing would be
        ' painted until it ends.
        Me.Update()
        ' Setting these properties only assigns values, so connection failures surface at Open
        ' below instead.
        Try
            With ObjConn
                .ConnectionTimeout = 30
                .CommandTimeout = 30
                .Provider = "Microsoft.Jet.OLEDB.4.0"
                .ConnectionString = DataSource
            End With
        Catch Exp As Exception

            MsgBox(Exp.Message, MsgBoxStyle.Critical, "Cannot open the database")
            Exit Sub

        End Try

        Try
            ObjConn.Open()
            ' A dynamic cursor with pessimistic locking lets the recordset move back to the first
            ' row after it has been counted.
            ObjRS.Open(strRequest4, ObjConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
        Catch Exp As Exception

            MsgBox(Exp.Message, MsgBoxStyle.Critical, "Database Connection Error")
            If ObjConn.State <> ADODB.ObjectStateEnum.adStateClosed Then ObjConn.Close()
            Exit Sub

        End Try

        ' MoveFirst raises an error on an empty recordset. A failure here therefore marks "no
        ' records", and the method closes the connection and returns early.
        Try
            ObjRS.MoveFirst()
        Catch ExcpErr As Exception
            blnNoRecord = True
        End Try

        If blnNoRecord = True Then
            ToolStripStatusLabel1.Visible = True
            ToolStripStatusLabel3.Visible = False
            ObjConn.Close()
            Exit Sub
        End If
        Try
            ObjRS.MoveFirst()
        Catch Exp As Exception
        End Try

        ' Counts records by walking to EOF, because the progress bar needs its maximum before
        ' filling starts. The cursor is rewound afterwards.
        Do While ObjRS.EOF <> True

            intRecCount = intRecCount + 1
            ObjRS.MoveNext()


        Loop

        If intRecCount > 0 Then
            ObjRS.MoveFirst()
            tsPBar1.Maximum = intRecCount

            tsPBar1.Step = 1
            tsPBar1.Visible = True
            Me.Update()

            ' Sorting is turned off so that items stay in the recordset's order. BeginUpdate holds
            ' redraws until EndUpdate below.
            ListView5.Sorting = System.Windows.Forms.SortOrder.None
            ListView5.BeginUpdate()

            Do While ObjRS.EOF <> True
                ' Only records marked "Domain User" are added, but every record still advances the
                ' cursor and the progress bar. For example, 10 records with 4 domain users give 4
                ' list rows and 10 progress steps.
                If ObjRS.Fields(7).Value.ToString = "Domain User" Then
                    ' Field 1 forms the first column. The subitems then come from fields 3, 4, 5
                    ' (or 2), 6, 8, 9, 11, 10 and 12 in that order, so the ListView column headers
                    ' must follow this order.
                    lstData = New System.Windows.Forms.ListViewItem(ObjRS.Fields(1).Value.ToString)
                    ' A null field converts to an empty string through ToString, so the blank
                    ' branch also covers missing values and every row keeps the same number of
                    ' subitems.
                    If ObjRS.Fields(3).Value.ToString = "" Then
                        lstData.SubItems.Add("")
                    Else
                        lstData.SubItems.Add(ObjRS.Fields(3).Value)
                    End If
                    If ObjRS.Fields(4).Value.ToString = "" Then
                        lstData.SubItems.Add("")
                    Else
                        lstData.SubItems.Add(ObjRS.Fields(4).Value)
                    End If
                    ' For roaming profiles the third subitem shows field 2 in place of field 5.
                    ' For example, a record whose field 3 is "Roaming Profile" shows its field 2
                    ' value in that column, while any other type shows field 5.
                    If ObjRS.Fields(3).Value = "Roaming Profile" Then
                        lstData.SubItems.Add(ObjRS.Fields(2).Value)
                    Else
                        If ObjRS.Fields(5).Value.ToString = "" Then
                            lstData.SubItems.Add("")
                        Else
                            lstData.SubItems.Add(ObjRS.Fields(5).Value)
                        End If
                    End If
                    If ObjRS.Fields(6).Value.ToString = "" Then
                        lstData.SubItems.Add("")
                    Else
                        lstData.SubItems.Add(ObjRS.Fields(6).Value)
                    End If
                    If ObjRS.Fields(8).Value.ToString = "" Then
                        lstData.SubItems.Add("")
                    Else
                        lstData.SubItems.Add(ObjRS.Fields(8).Value)
                    End If
                    If ObjRS.Fields(9).Value.ToString = "" Then
                        lstData.SubItems.Add("")
                    Else
                        lstData.SubItems.Add(ObjRS.Fields(9).Value)
                    End If

                    ' Field 11 is the only column with a default: an empty value is shown as
                    ' "Unknown" rather than left blank.
                    If ObjRS.Fields(11).Value.ToString = "" Then
                        lstData.SubItems.Add("Unknown")
                    Else
                        lstData.SubItems.Add(ObjRS.Fields(11).Value)
                    End If
                    If ObjRS.Fields(10).Value.ToString = "" Then
                        lstData.SubItems.Add("")
                    Else
                        lstData.SubItems.Add(ObjRS.Fields(10).Value)
                    End If
                    If ObjRS.Fields(12).Value.ToString = "" Then
                        lstData.SubItems.Add("")
                    Else
                        lstData.SubItems.Add(ObjRS.Fields(12).Value)
                    End If
                    ' Each item is added as soon as it is built. While BeginUpdate is active the
                    ' control does not repaint for each item.
                    ListView5.Items.AddRange(New System.Windows.Forms.ListViewItem() {lstData})
                End If
                ObjRS.MoveNext()
                ' Steps for every record, including skipped ones, so the bar reaches its maximum
                ' exactly when the loop ends.
                tsPBar1.PerformStep()
            Loop
            ListView5.EndUpdate()
        End If
        ' Reached both on success and when the count is zero. The labels and progress bar return
        ' to their idle state here.
        ObjConn.Close()
        ToolStripStatusLabel1.Visible = True
        ToolStripStatusLabel2.Visible = False
        ToolStripStatusLabel3.Visible = False
        tsPBar1.Visible = False
        Me.Update()


    End Sub
    ''' <summary>
    ''' Runs the same sequence as Load_AD_User_Profiles, but fills ListView6 with records whose
    ''' field 7 is "Local User". Each row has one subitem fewer because field 9 is not read.
    ''' </summary>
    Private Sub Load_Local_User_Profiles()
        Dim blnNoRecord As Boolean = False
        Dim blnNoTable As Boolean = False
        Dim lstData As System.Windows.Forms.ListViewItem
        Dim intRecCount As Integer

        ListView6.Items.Clear()

        ToolStripStatusLabel1.Visible = False
        ToolStripStatusLabel2.Visible = False
        ToolStripStatusLabel3.Visible = True

        tsPBar1.Maximum = 0
        tsPBar1.Step = 0

        Me.Update()
        Try
            With ObjConn
                .ConnectionTimeout = 30
                .CommandTimeout = 30
                .Provider = "Microsoft.Jet.OLEDB.4.0"
                .ConnectionString = DataSource
            End With
        Catch Exp As Exception

            MsgBox(Exp.Message, MsgBoxStyle.Critical, "Cannot open the database")
            Exit Sub

        End Try

        Try
            ObjConn.Open()
            ObjRS.Open(strRequest4, ObjConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
        Catch Exp As Exception

            MsgBox(Exp.Message, MsgBoxStyle.Critical, "Database Connection Error")
            If ObjConn.State <> ADODB.ObjectStateEnum.adStateClosed Then ObjConn.Close()
            Exit Sub

        End Try

        Try
            ObjRS.MoveFirst()
        Catch ExcpErr As Exception
            blnNoRecord = True
        End Try

        If blnNoRecord = True Then
            ToolStripStatusLabel1.Visible = True
            ToolStripStatusLabel3.Visible = False
            ObjConn.Close()
            Exit Sub
        End If
        Try
            ObjRS.MoveFirst()
        Catch Exp As Exception
        End Try

        Do While ObjRS.EOF <> True

            intRecCount = intRecCount + 1
            ObjRS.MoveNext()


        Loop

        If intRecCount > 0 Then
            ObjRS.MoveFirst()
            tsPBar1.Maximum = intRecCount

            tsPBar1.Step = 1
            tsPBar1.Visible = True
            Me.Update()

            ListView6.Sorting = System.Windows.Forms.SortOrder.None
            ListView6.BeginUpdate()

            Do While ObjRS.EOF <> True
                If ObjRS.Fields(7).Value.ToString = "Local User" Then
                    lstData = New System.Windows.Forms.ListViewItem(ObjRS.Fields(1).Value.ToString)
                    If ObjRS.Fields(3).Value.ToString = "" Then
                        lstData.SubItems.Add("")
                    Else
                        lstData.SubItems.Add(ObjRS.Fields(3).Value)
                    End If
                    If ObjRS.Fields(4).Value.ToString = "" Then
                        lstData.SubItems.Add("")
                    Else
                        lstData.SubItems.Add(ObjRS.Fields(4).Value)
                    End If
                    If ObjRS.Fields(3).Value = "Roaming Profile" Then
                        lstData.SubItems.Add(ObjRS.Fields(2).Value)
                    Else
                        If ObjRS.Fields(5).Value.ToString = "" Then
                            lstData.SubItems.Add("")
                        Else
                            lstData.SubItems.Add(ObjRS.Fields(5).Value)
                        End If
                    End If
                    If ObjRS.Fields(6).Value.ToString = "" Then
                        lstData.SubItems.Add("")
                    Else
                        lstData.SubItems.Add(ObjRS.Fields(6).Value)
                    End If
                    If ObjRS.Fields(8).Value.ToString = "" Then
                        lstData.SubItems.Add("")
                    Else
                        lstData.SubItems.Add(ObjRS.Fields(8).Value)
                    End If

                    ' After field 8 the local list goes straight to field 11, so its columns from
                    ' here on sit one position earlier than in the domain list.
                    If ObjRS.Fields(11).Value.ToString = "" Then
                        lstData.SubItems.Add("Unknown")
                    Else
                        lstData.SubItems.Add(ObjRS.Fields(11).Value)
                    End If
                    If ObjRS.Fields(10).Value.ToString = "" Then
                        lstData.SubItems.Add("")
                    Else
                        lstData.SubItems.Add(ObjRS.Fields(10).Value)
                    End If
                    If ObjRS.Fields(12).Value.ToString = "" Then
                        lstData.SubItems.Add("")
                    Else
                        lstData.SubItems.Add(ObjRS.Fields(12).Value)
                    End If
                    ListView6.Items.AddRange(New System.Windows.Forms.ListViewItem() {lstData})
                End If
                ObjRS.MoveNext()
                tsPBar1.PerformStep()
            Loop
            ListView6.EndUpdate()
        End If
        ' Closing here releases the shared connection so that either loader can open it again on
        ' its next call.
        ObjConn.Close()
        ToolStripStatusLabel1.Visible = True
        ToolStripStatusLabel2.Visible = False
        ToolStripStatusLabel3.Visible = False
        tsPBar1.Visible = False
        Me.Update()

    End Sub


#End Region
End Class
