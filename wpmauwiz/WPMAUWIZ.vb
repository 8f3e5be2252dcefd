Imports System.IO
Imports ADODB

''' <summary>
''' Fills USERS from Active Directory the first time: WPMADScn writes Users.cfg
''' (SAM;CN;path;GUID), WMPDBChkDup drops the names USERS already holds, and each line left
''' is added to USERS in UsrSync's column layout (0 name, 1 full name, 2 GUID, 4 path,
''' 5 date added).
''' </summary>
Public Class WPMAUWIZ

    Public Sub Add_AD_Users()
        Dim ObjConn As New ADODB.Connection
        Dim ObjRS As New ADODB.Recordset
        Dim LoadFile As String = Application.StartupPath & "\Users.cfg"
        Dim FlagFile As String = Application.StartupPath & "\complete.flg"
        Dim ADScan As New WPMADScn.WPMADScn
        Dim DupCheck As New WPMDBDup.WMPDBChkDup
        Dim Fields() As String

        ADScan.Get_AD_Users()
        DupCheck.Check_For_Duplicates("USERS")
        ' The duplicate check reports success only by leaving complete.flg behind.
        If Not File.Exists(FlagFile) Then Exit Sub
        File.Delete(FlagFile)

        With ObjConn
            .ConnectionTimeout = 30
            .CommandTimeout = 30
            .Provider = "Microsoft.Jet.OLEDB.4.0"
            .ConnectionString = "Data Source=" & Application.StartupPath & "\pmdb.mdb"
        End With
        Try
            ObjConn.Open()
            ObjRS.Open("SELECT * FROM PMDB.[USERS]", ObjConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        Catch ex As Exception
            MsgBox("Database connection failed to open.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Database Connection Failed")
            Exit Sub
        End Try
        For Each LineToRead In File.ReadAllLines(LoadFile)
            Fields = Split(UCase(LineToRead), ";")
            If Fields.Length = 4 Then
                ObjRS.AddNew()
                ObjRS.Fields.Item(0).Value = Fields(0)
                ObjRS.Fields.Item(1).Value = Fields(1)
                ObjRS.Fields.Item(2).Value = Fields(3)
                ObjRS.Fields.Item(4).Value = Fields(2)
                ObjRS.Fields.Item(5).Value = Today.ToShortDateString()
                ObjRS.Update()
            End If
        Next
        ObjConn.Close()
    End Sub

End Class
