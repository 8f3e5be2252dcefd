#Region "Imports"

Imports System
Imports System.Security.Permissions
Imports Microsoft.VisualBasic
Imports ADODB

Imports WPMLDLib.LDAPSearch
Imports WPMapcwiz
Imports WPMauwiz.clsauwiz
Imports SELLAVO.clsSELLAVO
Imports SOLVOTIX.clsDLTPC
Imports WPMEPC.EPC
Imports ELVETRO.clsUSS
Imports WPMADScn.ADScn
Imports WPMPng.clsWPMPng
Imports LorreTo.PrScn
Imports WPMPrfRs.PrfRs
Imports WPMPrfBU.PrfBU
Imports ZALNEBEX.PCS

#End Region

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ListView7 receives the roaming profile rows, and its column headers must follow the order in
    ''' which Load_Roaming_Profiles adds sub-items.
    ''' </summary>
    Friend WithEvents ListView7 As System.Windows.Forms.ListView
    ''' <summary>
    ''' ListView11 receives the backup rows built by Load_Backup.
    ''' </summary>
    Friend WithEvents ListView11 As System.Windows.Forms.ListView
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Load_Roaming_Profiles opens strRequest4 and Load_Backup opens strRequest5, both with a
    ''' dynamic cursor and pessimistic locking.
    ''' </summary>
    Friend strRequest5 As String

#End Region

#Region "Subs load Profiles into the listview"

    '''''''''''''''''''' Load Roaming Profiles ''''''''''''''''''''
    Private Sub Load_Roaming_Profiles()

        ''''''''FUNCTION LOADS ROAMING PROFILES '''''''''
        Dim i As Integer    'Declare the variables
        ' bNoData is set to True when MoveFirst fails on the recordset that was just opened, and
        ' the code treats that as an empty result.
        Dim bNoData As Boolean = False
        Dim bIsEmpty As Boolean = False
        Dim NewLine As ListViewItem

        ' Initialize variables
        ListView7.Items.Clear()

        ' Show the loading label while the list is rebuilt.
        ToolStripStatusLabel1.Visible = False
        ToolStripStatusLabel2.Visible = False
        ToolStripStatusLabel3.Visible = True
        ' A Maximum and Step of zero keep the bar still until the records have been counted.
        tsPBar1.Maximum = 0
        tsPBar1.Step = 0
        ' The loops run on the UI thread, so the form is repainted now to make the label change
        ' visible before the work starts.
        Me.Update()

        ' Open connection.
        Try                             'Try to connect to the database
            ' This block only sets properties; the open happens in the next Try so that its
            ' handler can close a connection that opened even though the recordset failed.
            With ObjConn
                .ConnectionTimeout = 30
                .CommandTimeout = 30
                .Provider = "Microsoft.Jet.OLEDB.4.0"
                .ConnectionString = DataSource
            End With
        Catch eX As Exception
            MsgBox(eX.Message, MsgBoxStyle.Critical, "Cannot open the database")
            Return
        End Try

        ' Open the recordset.
        Try                             'Try to open the database with a request
            ObjConn.Open()
            ' A dynamic cursor allows the code to walk to EOF to count the records and then go
            ' back with MoveFirst.
            ObjRS.Open(strRequest4, ObjConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

        Catch eX As Exception           'MSG error if the connection or the request fails
            MsgBox(eX.Message, MsgBoxStyle.Critical, "Database Connection Error")
            ' Close the connection only if it actually opened, because the failure may have
            ' happened in the recordset open instead.
            If ObjConn.State <> ADODB.ObjectStateEnum.adStateClosed Then
                ObjConn.Close()
            End If
            Return
        End Try

        ' Following code segment checks if the recordset contains no data.
        Try                             'Try this movefirst
            ' MoveFirst raises an error when the recordset has no rows, and that error is how an
            ' empty result is detected here.
            ObjRS.MoveFirst()           'Gives the cursor focus to the first object
        Catch eX As Exception           'Catch error
            bNoData = True              'Set that NoData is True
        End Try

        If bNoData = True Then
            ' For an empty result the method returns here, before the closing steps, so the list
            ' stays empty; the status labels are set back first.
            ToolStripStatusLabel1.Visible = True
            ToolStripStatusLabel3.Visible = False
            ObjConn.Close()
            Return
        End If

        ' The recordset is not empty. Read the first record
        Try
            ' Errors are ignored here because the check above has already shown that the recordset
            ' has rows.
            ObjRS.MoveFirst()
        Catch eX As Exception
        End Try

        ' Count the records by walking to EOF; with three rows, i ends at 3 and the cursor sits
        ' past the last row.
        While Not ObjRS.EOF
            i = i + 1
            ObjRS.MoveNext()
        End While

        ' i is 0 only if the first record was already at EOF, and then no rows are added.
        If i > 0 Then

            ' Move back to the first record after counting so the fill loop starts at the
            ' beginning.
            ObjRS.MoveFirst()

            ' With i = 3 the bar gets Maximum 3 and Step 1, so three PerformStep calls fill it.
            tsPBar1.Maximum = i
            tsPBar1.Step = 1
            tsPBar1.Visible = True
            Me.Update()


            'Set the sorting to none
            ListView7.Sorting = SortOrder.None
            ' BeginUpdate stops the list from redrawing until EndUpdate, so the list is not
            ' repainted for every row added.
            ListView7.BeginUpdate()

            While Not ObjRS.EOF

                ' Only records whose column at index 3 is exactly "Roaming Profile" become rows.
                If ObjRS.Fields(3).Value.ToString = "Roaming Profile" Then

                    ' The item text is column 1. Sub-items follow in the column order 3, 4, 2, 6,
                    ' 7, 8, 9, 11, 10, 12, so columns 11 and 10 appear in reverse of their field
                    ' order.
                    NewLine = New ListViewItem(ObjRS.Fields(1).Value.ToString)

                    ' An empty field still adds an empty sub-item, so every later value stays
                    ' under its own column header.
                    If ObjRS.Fields(3).Value.ToString = "" Then
                        NewLine.SubItems.Add(String.Empty)
                    Else
                        NewLine.SubItems.Add(ObjRS.Fields(3).Value)
                    End If
                    If ObjRS.Fields(4).Value.ToString = "" Then
                        NewLine.SubItems.Add(String.Empty)
                    Else
                        NewLine.SubItems.Add(ObjRS.Fields(4).Value)
                    End If
                    If ObjRS.Fields(3).Value = "Roaming Profile" Then
                        NewLine.SubItems.Add(ObjRS.Fields(2).Value)
                    End If
                    If ObjRS.Fields(6).Value.ToString = "" Then
                        NewLine.SubItems.Add(String.Empty)
                    Else
                        NewLine.SubItems.Add(ObjRS.Fields(6).Value)
                    End If
                    If ObjRS.Fields(7).Value.ToString = "" Then
                        NewLine.SubItems.Add(String.Empty)
                    Else
                        NewLine.SubItems.Add(ObjRS.Fields(7).Value)
                    End If
                    If ObjRS.Fields(8).Value.ToString = "" Then
                        NewLine.SubItems.Add(String.Empty)
                    Else
                        NewLine.SubItems.Add(ObjRS.Fields(8).Value)
                    End If
                    If ObjRS.Fields(9).Value.ToString = "" Then
                        NewLine.SubItems.Add(String.Empty)
                    Else
                        NewLine.SubItems.Add(ObjRS.Fields(9).Value)
                    End If
                    ' An empty column 11 is shown as "Unknown" rather than left blank.
                    If ObjRS.Fields(11).Value.ToString = "" Then
                        NewLine.SubItems.Add("Unknown")
                    Else
                        NewLine.SubItems.Add(ObjRS.Fields(11).Value)
                    End If
                    If ObjRS.Fields(10).Value.ToString = "" Then
                        NewLine.SubItems.Add(String.Empty)
                    Else
                        NewLine.SubItems.Add(ObjRS.Fields(10).Value)
                    End If
                    If ObjRS.Fields(12).Value.ToString = "" Then
                        NewLine.SubItems.Add(String.Empty)
                    Else
                        NewLine.SubItems.Add(ObjRS.Fields(12).Value)
                    End If

                    ListView7.Items.AddRange(New ListViewItem() {NewLine})

                End If

                ' The cursor and the bar move forward for every record, whether it matched or not,
                ' so the bar counts records read rather than rows added.
                ObjRS.MoveNext()

                tsPBar1.PerformStep()

            End While

            ' The list redraws once, with all new rows in place.
            ListView7.EndUpdate()

        End If

        ' On success, close the connection, show the finished label, and hide the loading label
        ' and the bar.
        ObjConn.Close()
        ToolStripStatusLabel1.Visible = True
        ToolStripStatusLabel2.Visible = False
        ToolStripStatusLabel3.Visible = False
        tsPBar1.Visible = False

        Me.Update()

        '''''''''FUNCTION LOADS ROAMING PROFILES '''''''''

    End Sub     'End of Load_Roaming_Profiles()


    '''''''''''''''''''' Load Backups '''''''''''''''''''''
    Private Sub Load_Backup()
        'Declare the variables
        Dim lSearch As String
        ' lNewSearch holds the parts of column 1 after it is split on single spaces.
        Dim lNewSearch As Array
        Dim i As Integer
        Dim bNoData As Boolean = False
        Dim NewLine As ListViewItem

        'Initialize variables
        ListView11.Items.Clear()

        ToolStripStatusLabel1.Visible = False
        ToolStripStatusLabel2.Visible = False
        ToolStripStatusLabel3.Visible = True
        tsPBar1.Maximum = 0
        tsPBar1.Step = 0
        Me.Update()


        ' Open connection.
        Try                             'Try to connect to the database
            With ObjConn
                .ConnectionTimeout = 30
                .CommandTimeout = 30
                .Provider = "Microsoft.Jet.OLEDB.4.0"
                .ConnectionString = DataSource
            End With
        Catch eX As Exception
            MsgBox(eX.Message, MsgBoxStyle.Critical, "Cannot open the database")
            Return
        End Try

        ' Open the recordset.
        Try                             'Try to open the database with a request
            ObjConn.Open()
            ' The steps match Load_Roaming_Profiles, except that this method opens strRequest5.
            ObjRS.Open(strRequest5, ObjConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
        Catch eX As Exception           'MSG error if the connection or the request fails
            MsgBox(eX.Message, MsgBoxStyle.Critical, "Database Connection Error")
            If ObjConn.State <> ADODB.ObjectStateEnum.adStateClosed Then
                ObjConn.Close()
            End If
            Return
        End Try

        ' Following code segment checks if the recordset contains no data.
        Try                             'Try this movefirst
            ' An empty backup result is detected by the MoveFirst error, the same way as in
            ' Load_Roaming_Profiles.
            ObjRS.MoveFirst()           'Gives the cursor focus to the first object
        Catch eX As Exception           'Catch error
            bNoData = True              'Set that NoData is True
        End Try

        If bNoData = True Then
            ' Close connection.
            ToolStripStatusLabel1.Visible = True
            ToolStripStatusLabel3.Visible = False
            ObjConn.Close()
            Return
        End If

        ' The recordset is not empty. Read the first record
        Try
            ObjRS.MoveFirst()
        Catch eX As Exception
        End Try


        'Count the records
        While Not ObjRS.EOF
            ' Count the records; the total becomes the bar maximum after the cursor moves back to
            ' the first record.
            i = i + 1
            ObjRS.MoveNext()
        End While
        If i > 0 Then
            ObjRS.MoveFirst()

            tsPBar1.Maximum = i
            tsPBar1.Step = 1
            tsPBar1.Visible = True
            Me.Update()

            'Set the sorting to none
            ListView11.Sorting = SortOrder.None
            ListView11.BeginUpdate()


            While Not ObjRS.EOF

                ' The item text is column 1 cut at its first space. For example, "jsmith Backup 2"
                ' splits into three parts and the row shows "jsmith", while a value with no space
                ' is kept whole.
                If ObjRS.Fields(1).Value.ToString > "" Then
                    lSearch = ObjRS.Fields(1).Value.ToString
                    lNewSearch = Split(lSearch, " ")
                    lSearch = lNewSearch(0)
                    ' Sub-items follow in the column order 3, 4, 2, 6, 9, 5, and each empty value
                    ' is added as an empty string to keep the columns aligned.
                    NewLine = New ListViewItem(lSearch)
                End If

                'Set the members

                If ObjRS.Fields(3).Value.ToString = "" Then
                    NewLine.SubItems.Add(String.Empty)
                Else
                    NewLine.SubItems.Add(ObjRS.Fields(3).Value)
                End If
                If ObjRS.Fields(4).Value.ToString = "" Then
                    NewLine.SubItems.Add(String.Empty)
                Else
                    NewLine.SubItems.Add(ObjRS.Fields(4).Value)
                End If
                If ObjRS.Fields(2).Value.ToString = "" Then
                    NewLine.SubItems.Add(String.Empty)
                Else
                    NewLine.SubItems.Add(ObjRS.Fields(2).Value)
                End If

                If ObjRS.Fields(6).Value.ToString = "" Then
                    NewLine.SubItems.Add(String.Empty)
                Else
                    NewLine.SubItems.Add(ObjRS.Fields(6).Value)
                End If
                If ObjRS.Fields(9).Value.ToString = "" Then
                    NewLine.SubItems.Add(String.Empty)
                Else
                    NewLine.SubItems.Add(ObjRS.Fields(9).Value)
                End If
                If ObjRS.Fields(5).Value.ToString = "" Then
                    NewLine.SubItems.Add(String.Empty)
                Else
                    NewLine.SubItems.Add(ObjRS.Fields(5).Value)
                End If

                ' Unlike the roaming loader, there is no filter here: every record read adds a
                ' row, so the bar count equals the number of rows.
                ListView11.Items.AddRange(New ListViewItem() {NewLine})
                ObjRS.MoveNext()
                tsPBar1.PerformStep()

            End While

            ' EndUpdate lets the list redraw once after all rows are added.
            ListView11.EndUpdate()


        End If

        ' The connection is closed and the labels and bar are reset the same way as at the end of
        ' Load_Roaming_Profiles.
        ObjConn.Close()
        ToolStripStatusLabel1.Visible = True
        ToolStripStatusLabel2.Visible = False
        ToolStripStatusLabel3.Visible = False
        tsPBar1.Visible = False

        Me.Update()

    End Sub

#End Region    'End of Sub's for loading the PC Profiles

End Class
