Imports System.Net.Mail
Imports System.IO
Imports System.Threading
Imports System.Diagnostics
Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ProScnFrm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods bind to these controls' events through Handles clauses; each
    ''' field holds Nothing until a control is assigned to it, so touching one earlier throws a
    ''' NullReferenceException.
    ''' </summary>
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmdAdvanced As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblStat As System.Windows.Forms.Label
    Friend WithEvents cmdNext As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents MACHINENAME As System.Windows.Forms.ColumnHeader
    Friend WithEvents PROFILENAME As System.Windows.Forms.ColumnHeader
    Friend WithEvents STATUS As System.Windows.Forms.ColumnHeader
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents lblSuccessful As System.Windows.Forms.Label
    Friend WithEvents lblRemaining As System.Windows.Forms.Label
    Friend WithEvents lblSelected As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmdRemove As System.Windows.Forms.Button
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents tbExclusions As System.Windows.Forms.TextBox
    Friend WithEvents lvExclusions As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label

    Friend DBLocation As String
    Friend sWorkingDirectory As String
    Friend ProfileScanFile As String
    Friend TempFile As String
    Friend TempFile2 As String
    Friend ProfileCountFile As String
    Friend Folder, FullUser, xpdFile, xpdExpand, ManifestFile As String
    ''' <summary>
    ''' As New builds one ADODB connection and one recordset when the form is constructed, and every
    ''' method of the form shares them; the connection is not opened here, and DataSource starts as
    ''' Nothing.
    ''' </summary>
    Friend ObjConn As New ADODB.Connection, ObjRS As New ADODB.Recordset, DataSource As String
    ''' <summary>
    ''' Each request string selects every column of one table in the PMDB schema, so each query
    ''' returned through ObjRS loads the whole table.
    ''' </summary>
    Friend strRequest1 As String = "SELECT * FROM PMDB.[VISTA]"
    Friend strRequest2 As String = "SELECT * FROM PMDB.[PROFILEEXCLUSIONS]"
    Friend strRequest3 As String = "SELECT * FROM PMDB.[PROFILES]"
    Friend strRequest4 As String = "SELECT * FROM PMDB.[USERS]"
    Friend strRequest5 As String = "SELECT * FROM PMDB.[MACHINES]"
    ''' <summary>
    ''' These counters start at zero for each new form, because Integer fields default to 0.
    ''' </summary>
    Friend MachineCount, MachinesRemaining, MachinesSuccessful As Integer
    Friend IndexCounter As Integer
    Friend SidCounter As Integer
    ''' <summary>
    ''' The VB Collections are created empty along with the form; they are one-based, hold untyped
    ''' Object items and accept optional string keys, and a duplicate key raises an
    ''' ArgumentException.
    ''' </summary>
    Friend ADUSERNAME As New Collection
    Friend ADFULLNAME As New Collection
    Friend ADGUID As New Collection
    Friend Machines As New Collection
    Friend PROFILEEXCLUSIONS As New Collection
    Friend STANDARD As New Collection
    Friend VISTAEXCLUSIONS As New Collection
    Friend VistaPath As New Collection
    Friend PresentUser As New Collection
    Friend NONSTANDARD As New Collection
    Friend REMOVEUSER As New Collection
    Friend FoldersRun As New Collection
    Friend AllFolderNames As New Collection
    Friend cManifest As New Collection 'Manifest file collection
    ''' <summary>
    ''' Assigning Nothing to a Date gives the default Date value, so TODAYSDATE holds that value
    ''' until code sets a real date.
    ''' </summary>
    Friend TODAYSDATE As Date = Nothing
    ''' <summary>
    ''' The Boolean flags all start as False.
    ''' </summary>
    Friend bRemoveExisting As Boolean
    Friend bOpsPending As Boolean
    Friend bVista As Boolean
    Friend bAccess As Boolean
    Friend bNoUserData As Boolean
    Friend bLostConnection As Boolean
    Friend UserProf As String
    Friend TotalProfileCount As Integer
    ''' <summary>
    ''' The three FileStream and StreamWriter pairs start as Nothing, and no file is opened here.
    ''' </summary>
    Friend FS1 As FileStream
    Friend SW1 As StreamWriter
    Friend FS2 As FileStream
    Friend SW2 As StreamWriter
    Friend FS3 As FileStream
    Friend SW3 As StreamWriter
    Friend bManifestComplete As Boolean
    Friend ProfileSize As Long
    ''' <summary>
    ''' The thread object is built with Scan_Machines as its entry point when the form is
    ''' constructed, but it does not run until Start is called; a Thread can only be started once,
    ''' so calling Start again on this same object throws a ThreadStateException.
    ''' </summary>
    Friend oThread As New Thread(AddressOf Scan_Machines)

    ''' <summary>
    ''' Field initializers, including the connection, the collections and the thread, have already
    ''' run before this body, so InitializeComponent runs after them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False the call comes from the finalizer, so managed objects are
            ' left alone; components is checked for Nothing because it may never have been
            ' assigned.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Putting this call in the Finally block means the base form still releases its window
            ' handle and child controls even if components.Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
