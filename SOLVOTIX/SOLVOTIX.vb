Imports System.IO

''' <summary>
''' Holds two independent public routines that delete a named account through the WinNT directory
''' provider and append one comma-separated record per attempt to a log beside the executable; no
''' state is kept between calls.
''' </summary>
Public Class SOLVOTIX

    ''' <summary>
    ''' Removes the computer account PCName from DomainName and shows a critical message box on any
    ''' failure. On every path, including a missing domain, it writes one line to PCDel.log in the
    ''' form name,outcome,user,date,time.
    ''' </summary>
    Public Sub Delete_PC_From_AD(ByVal PCName As String, ByVal DomainName As String)

        Dim TimeArr() As String
        Dim DateArr() As String
        Dim delDomain As String
        Dim delErrorm As String
        Dim delDate As String
        Dim FileName As FileStream
        Dim delTime As String
        Dim str As String
        Dim delBy As String
        Dim delComputer As String
        Dim objDirEntry As Object
        ' The log file lives in the application's startup folder, so it moves with the host
        ' executable.
        Dim appPath As String = System.Windows.Forms.Application.StartupPath
        Dim delMachine As String
        ' TimeOfDay carries only the time, on a date of 1/1/0001, and its string form follows the
        ' current culture.
        Dim Time As DateTime = TimeOfDay
        delTime = Time.ToString()
        ' Under en-US the string "1/1/0001 2:30:15 PM" splits into three parts, and index 1 gives
        ' "2:30:15", so AM/PM is not logged. The split assumes a space separates the date from the
        ' time.
        TimeArr = Split(delTime, " ")
        delMachine = TimeArr(1)
        Dim d1 As Date = Today
        str = d1.ToString()
        ' Index 0 is the text before the first space of Today's culture-formatted string, which is
        ' the short date under cultures that print date and time separated by a space.
        DateArr = Split(str, " ")
        delDate = DateArr(0)
        ' The Windows logon name of the account running the process, recorded as the third field
        ' of each log line.
        delBy = Environment.UserName
        Dim srDelLog As StreamWriter
        Dim deleteLog As String
        deleteLog = appPath & "\PCDel.log"
        delDomain = DomainName
        delComputer = PCName
        Dim delMade As Boolean
        delMade = False
        ' Both branches leave the writer at the end of the file, so earlier records are kept. The
        ' stream is opened before the domain check so that even a missing domain gets logged.
        If File.Exists(deleteLog) Then
            FileName = New FileStream(deleteLog, FileMode.Append)
            srDelLog = New StreamWriter(FileName)
        Else
            FileName = New FileStream(deleteLog, FileMode.Create)
            srDelLog = New StreamWriter(FileName)
        End If
        ' VB string comparison treats Nothing as empty, so both Nothing and "" take the Else
        ' branch, and any non-empty text compares greater than "".
        If delDomain > "" Then
            ' The domain container is bound inside the Try below, so that a wrong domain is
            ' sorted and logged like the other directory errors.
        Else
            MsgBox("Domain Name not specified in Command Parameter.", MsgBoxStyle.Critical, "Domain Name Missing")
            srDelLog.WriteLine(delComputer & _
                               ",Missing Domain in command parameter," & delBy & "," & _
                               delDate & "," & delMachine)
            ' The writer and the stream are closed on each exit path before returning, so the log
            ' is flushed every time.
            srDelLog.Close()
            FileName.Close()
            Exit Sub
        End If
        Try
            ' The result is typed Object, so the Delete call below is late-bound and resolved at
            ' run time against the domain container object.
            objDirEntry = GetObject("WinNT://" & delDomain)
            ' Deletes the child object of class Computer with this name from the domain container,
            ' and any COM error surfaces here as an exception.
            objDirEntry.Delete("Computer", delComputer)
            delMade = True
        Catch e As Exception
            delErrorm = e.Message
            ' Matching is on the exact message text, so a message worded differently, for instance
            ' under another display language, falls through to Case Else.
            Select Case delErrorm
                Case "An unknown directory object was requested"
                    MsgBox("Domain Name Specified is Incorrect", MsgBoxStyle.Critical, "Error Deleting PC from Active Directory")
                    srDelLog.WriteLine(delComputer & ",Domain Name Specified is Incorrect," & delBy & "," & delDate & "," & delMachine)
                Case "The Computer name could not be found. (Exception from HRESULT: 0x800708AD)"
                    MsgBox("The Computer name could not be found. (Exception from HRESULT: 0x800708AD)", MsgBoxStyle.Critical, "Error Deleting PC from Active Directory")
                    srDelLog.WriteLine(delComputer & ",Computer Name Does not exist in Active Directory," & delBy & "," & delDate & "," & delMachine)
                ' The log records "Computer Name was not specified" for this case, while the box
                ' shows the provider's own message.
                Case "An invalid directory pathname was passed"
                    MsgBox("An invalid directory pathname was passed", MsgBoxStyle.Critical, "Error Deleting PC from Active Directory")
                    srDelLog.WriteLine(delComputer & ",Computer Name was not specified," & delBy & "," & delDate & "," & delMachine)
                ' The log maps this generic provider message to a domain that was not found, which
                ' is different wording from the box.
                Case "Unspecified error"
                    MsgBox("Unspecified error", MsgBoxStyle.Critical, "Error Deleting PC from Active Directory")
                    srDelLog.WriteLine(delComputer & ",Active Directory Domain not found," & delBy & "," & delDate & "," & delMachine)
                Case "The network path was not found. (Exception from HRESULT: 0x80070035)"
                    MsgBox("The network path was not found. (Exception from HRESULT: 0x80070035)", MsgBoxStyle.Critical, "Error Deleting PC from Active Directory")
                    srDelLog.WriteLine(delComputer & ",Network Error accessing Active Directory," & delBy & "," & delDate & "," & delMachine)
                Case Else
                    MsgBox("Computer could not be removed from Active Directory", MsgBoxStyle.Critical, "Error Deleting PC from Active Directory")
                    srDelLog.WriteLine(delComputer & ",Computer could not be removed from Active Directory," & delBy & "," & delDate & "," & delMachine)
            End Select
            delMade = False
            srDelLog.Close()
            FileName.Close()
            Exit Sub
        End Try
        ' Only reached when Delete returned without an exception, because the Catch always exits,
        ' so delMade is True here.
        If delMade Then
            srDelLog.WriteLine(delComputer & ",Deleted Successfully from Active Directory," & _
                               delBy & "," & delDate & "," & delMachine)
            srDelLog.Close()
            FileName.Close()
            delMade = False
        End If
    End Sub

    ''' <summary>
    ''' Follows the same flow as Delete_PC_From_AD but deletes a User object and logs to
    ''' UserDel.log, so a change to one routine usually needs a matching change in the other.
    ''' </summary>
    Public Sub Delete_User_From_AD(ByVal ADUserName As String, ByVal DomainName As String)

        Dim TimeArr() As String
        Dim DateArr() As String
        Dim delDomain As String
        Dim delErrorm As String
        Dim delDate As String
        Dim FileName As FileStream
        Dim delTime As String
        Dim str As String
        Dim delBy As String
        Dim delUser As String
        Dim objDirEntry As Object
        Dim appPath As String = System.Windows.Forms.Application.StartupPath
        Dim delMachine As String
        ' The time and date fields are derived exactly as in the computer routine, with the same
        ' culture assumptions.
        Dim Time As DateTime = TimeOfDay
        delTime = Time.ToString()
        TimeArr = Split(delTime, " ")
        delMachine = TimeArr(1)
        Dim d1 As Date = Today
        str = d1.ToString()
        DateArr = Split(str, " ")
        delDate = DateArr(0)
        delBy = Environment.UserName
        Dim srDelLog As StreamWriter
        Dim deleteLog As String
        ' Uses a log separate from computer deletions but with the same five-field record layout.
        deleteLog = appPath & "\UserDel.log"
        delDomain = DomainName
        delUser = ADUserName
        Dim delMade As Boolean
        delMade = False
        If File.Exists(deleteLog) Then
            FileName = New FileStream(deleteLog, FileMode.Append)
            srDelLog = New StreamWriter(FileName)
        Else
            FileName = New FileStream(deleteLog, FileMode.Create)
            srDelLog = New StreamWriter(FileName)
        End If
        ' Nothing and "" both fail this test, so the missing-domain record is written and the
        ' routine returns before any directory call.
        If delDomain > "" Then
            ' Bound inside the Try below, as in Delete_PC_From_AD.
        Else
            MsgBox("Domain Name not specified in Command Parameter.", MsgBoxStyle.Critical, "Domain Name Missing")
            srDelLog.WriteLine(delUser & ",Missing Domain in command parameter," & delBy & "," & _
                               delDate & "," & delMachine)
            srDelLog.Close()
            FileName.Close()
            Exit Sub
        End If
        Try
            objDirEntry = GetObject("WinNT://" & delDomain)
            ' Removes the child of class User named delUser from the domain container.
            objDirEntry.Delete("User", delUser)
            delMade = True
        Catch e As Exception
            delErrorm = e.Message
            Select Case delErrorm
                ' This box shows the raw provider message, while the log still records the
                ' incorrect-domain description.
                Case "An unknown directory object was requested"
                    MsgBox("An unknown directory object was requested", MsgBoxStyle.Critical, "Error Deleting User from Active Directory")
                    srDelLog.WriteLine(delUser & ",Domain Name Specified is Incorrect," & delBy & "," & delDate & "," & delMachine)
                Case "The user name could not be found. (Exception from HRESULT: 0x800708AD)"
                    MsgBox("The user name could not be found. (Exception from HRESULT: 0x800708AD)", MsgBoxStyle.Critical, "Error Deleting User from Active Directory")
                    srDelLog.WriteLine(delUser & ",User Name Does not exist in Active Directory," & delBy & "," & delDate & "," & delMachine)
                Case "An invalid directory pathname was passed"
                    MsgBox("An invalid directory pathname was passed", MsgBoxStyle.Critical, "Error Deleting User from Active Directory")
                    srDelLog.WriteLine(delUser & ",User Name was not specified," & delBy & "," & delDate & "," & delMachine)
                ' The log maps this generic provider message to a missing domain, as the computer
                ' routine does.
                Case "Unspecified error"
                    MsgBox("Unspecified error", MsgBoxStyle.Critical, "Error Deleting User from Active Directory")
                    srDelLog.WriteLine(delUser & ",Active Directory Domain not found," & delBy & "," & delDate & "," & delMachine)
                Case "The network path was not found. (Exception from HRESULT: 0x80070035)"
                    MsgBox("The network path was not found. (Exception from HRESULT: 0x80070035)", MsgBoxStyle.Critical, "Error Deleting User from Active Directory")
                    srDelLog.WriteLine(delUser & ",Network Error accessing Active Directory," & delBy & "," & delDate & "," & delMachine)
                Case Else
                    MsgBox("User could not be removed from Active Directory", MsgBoxStyle.Critical, "Error Deleting User from Active Directory")
                    srDelLog.WriteLine(delUser & ",User could not be removed from Active Directory," & delBy & "," & delDate & "," & delMachine)
            End Select
            delMade = False
            srDelLog.Close()
            FileName.Close()
            Exit Sub
        End Try
        ' As in the computer routine, only a successful Delete reaches here, so this writes the
        ' success line and closes the log.
        If delMade Then
            srDelLog.WriteLine(delUser & ",Deleted Successfully from Active Directory," & _
                               delBy & "," & delDate & "," & delMachine)
            srDelLog.Close()
            FileName.Close()
            delMade = False
        End If
    End Sub

End Class
