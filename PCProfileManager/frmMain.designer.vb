<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Quick Start")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("All Computers")
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("AD Computer Groups")
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Computers", New System.Windows.Forms.TreeNode() {TreeNode2, TreeNode3})
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Active Directory Users")
        Dim TreeNode6 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Users", New System.Windows.Forms.TreeNode() {TreeNode5})
        Dim TreeNode7 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("All Profiles")
        Dim TreeNode8 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Active Directory Users Profiles")
        Dim TreeNode9 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Local System Profiles")
        Dim TreeNode10 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Roaming Profiles")
        Dim TreeNode11 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Profiles", New System.Windows.Forms.TreeNode() {TreeNode7, TreeNode8, TreeNode9, TreeNode10})
        Dim TreeNode12 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Recently Logged On < 30 Days")
        Dim TreeNode13 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Last Logon 30 Days to 60 Days")
        Dim TreeNode14 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Last Logon 61 Days to 90 Days")
        Dim TreeNode15 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Last Logon > 91 Days")
        Dim TreeNode16 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Never Logged On")
        Dim TreeNode17 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Computers", New System.Windows.Forms.TreeNode() {TreeNode12, TreeNode13, TreeNode14, TreeNode15, TreeNode16})
        Dim TreeNode18 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Recently Logged On < 30 Days")
        Dim TreeNode19 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Last Logon 30 Days to 60 Days")
        Dim TreeNode20 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Last Logon 61 Days to 90 Days")
        Dim TreeNode21 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Last Logon > 91 Days")
        Dim TreeNode22 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Never Logged On")
        Dim TreeNode23 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Users", New System.Windows.Forms.TreeNode() {TreeNode18, TreeNode19, TreeNode20, TreeNode21, TreeNode22})
        Dim TreeNode24 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Recently Logged On < 30 Days")
        Dim TreeNode25 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Last Logon 30 Days to 60 Days")
        Dim TreeNode26 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Last Logon 61 Days to 90 Days")
        Dim TreeNode27 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Last Logon > 91 Days")
        Dim TreeNode28 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Invalid Profiles")
        Dim TreeNode29 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Profiles", New System.Windows.Forms.TreeNode() {TreeNode24, TreeNode25, TreeNode26, TreeNode27, TreeNode28})
        Dim TreeNode30 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Searches", New System.Windows.Forms.TreeNode() {TreeNode17, TreeNode23, TreeNode29})
        Dim TreeNode31 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Backup")
        Dim TreeNode32 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Restore")
        Dim TreeNode33 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("PC Profile Manager", New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode4, TreeNode6, TreeNode11, TreeNode30, TreeNode31, TreeNode32})
        Me.mnuMain = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuComputers = New System.Windows.Forms.ToolStripMenuItem
        Me.AddComputersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDeleteComputers = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuSyncPC = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuUsers = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAddADUsers = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteUsersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuSyncUsers = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOperations = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuADOperations = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuComputerLastLogonTime = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuUserLastLogonTime = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuComputerOperations = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPingComputers = New System.Windows.Forms.ToolStripMenuItem
        Me.GetComputerOSAndSNToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ScanComputerProfilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuRemoteDesktop = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuManage = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRemoteRegistry = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRemoteReboot = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuProfileOperations = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuBackup = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDeleteProfile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRestore = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuBackupRestoreOperations = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewLog = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDeleteBackup = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuRestoreLog = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRestoreDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRefresh = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuSelectAll = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.ConteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator
        Me.AddLicenseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.AddComputers = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.AddADUsers = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.SynchPC = New System.Windows.Forms.ToolStripButton
        Me.SynchUsers = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ComputerLastLogon = New System.Windows.Forms.ToolStripButton
        Me.UserLastLogon = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.PingComputers = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.PCInfo = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.ScanProfiles = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.DeleteComputers = New System.Windows.Forms.ToolStripButton
        Me.DeleteADUsers = New System.Windows.Forms.ToolStripButton
        Me.DeleteProfiles = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.BackUp = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator
        Me.Restore = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.tsPBar1 = New System.Windows.Forms.ToolStripProgressBar
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.COMPUTER = New System.Windows.Forms.ColumnHeader
        Me.LASTADLOGON = New System.Windows.Forms.ColumnHeader
        Me.OPERATINGSYSTEM = New System.Windows.Forms.ColumnHeader
        Me.SERVICEPACK = New System.Windows.Forms.ColumnHeader
        Me.SERIALNUMBER = New System.Windows.Forms.ColumnHeader
        Me.TOTALPROFILES = New System.Windows.Forms.ColumnHeader
        Me.LASTSCAN = New System.Windows.Forms.ColumnHeader
        Me.ALIVE = New System.Windows.Forms.ColumnHeader
        Me.ADGROUP = New System.Windows.Forms.ColumnHeader
        Me.DATEADDED = New System.Windows.Forms.ColumnHeader
        Me.ADDMETHOD = New System.Windows.Forms.ColumnHeader
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.ListView2 = New System.Windows.Forms.ListView
        Me.COMPUTERNAME = New System.Windows.Forms.ColumnHeader
        Me.LASTPCLOGON = New System.Windows.Forms.ColumnHeader
        Me.OS = New System.Windows.Forms.ColumnHeader
        Me.SP = New System.Windows.Forms.ColumnHeader
        Me.SN = New System.Windows.Forms.ColumnHeader
        Me.PROFILECOUNT = New System.Windows.Forms.ColumnHeader
        Me.LASTPCSCAN = New System.Windows.Forms.ColumnHeader
        Me.ACCESSIBLE = New System.Windows.Forms.ColumnHeader
        Me.ADLOCATION = New System.Windows.Forms.ColumnHeader
        Me.DATEPCADDED = New System.Windows.Forms.ColumnHeader
        Me.METHOD = New System.Windows.Forms.ColumnHeader
        Me.TabPage7 = New System.Windows.Forms.TabPage
        Me.TabPage8 = New System.Windows.Forms.TabPage
        Me.ListView4 = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.TabPage9 = New System.Windows.Forms.TabPage
        Me.TabPage10 = New System.Windows.Forms.TabPage
        Me.ListView3 = New System.Windows.Forms.ListView
        Me.PCNAME = New System.Windows.Forms.ColumnHeader
        Me.PROFILETYPE = New System.Windows.Forms.ColumnHeader
        Me.PROFILENAME = New System.Windows.Forms.ColumnHeader
        Me.PROFILEPATH = New System.Windows.Forms.ColumnHeader
        Me.PROFILESIZE = New System.Windows.Forms.ColumnHeader
        Me.USERTYPE = New System.Windows.Forms.ColumnHeader
        Me.USERNAME = New System.Windows.Forms.ColumnHeader
        Me.FULLNAME = New System.Windows.Forms.ColumnHeader
        Me.LASTACCESS = New System.Windows.Forms.ColumnHeader
        Me.COMMENTS = New System.Windows.Forms.ColumnHeader
        Me.SCANNED = New System.Windows.Forms.ColumnHeader
        Me.TabPage11 = New System.Windows.Forms.TabPage
        Me.ListView5 = New System.Windows.Forms.ListView
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader10 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader11 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader13 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader14 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader15 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader16 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader17 = New System.Windows.Forms.ColumnHeader
        Me.TabPage12 = New System.Windows.Forms.TabPage
        Me.ListView6 = New System.Windows.Forms.ListView
        Me.ColumnHeader18 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader19 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader20 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader21 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader22 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader23 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader24 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader25 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader26 = New System.Windows.Forms.ColumnHeader
        Me.TabPage13 = New System.Windows.Forms.TabPage
        Me.ListView7 = New System.Windows.Forms.ListView
        Me.ColumnHeader27 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader28 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader29 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader30 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader31 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader32 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader33 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader34 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader35 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader36 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader37 = New System.Windows.Forms.ColumnHeader
        Me.TabPage14 = New System.Windows.Forms.TabPage
        Me.TabPage15 = New System.Windows.Forms.TabPage
        Me.ListView8 = New System.Windows.Forms.ListView
        Me.ColumnHeader38 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader39 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader40 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader41 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader42 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader43 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader44 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader45 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader46 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader47 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader48 = New System.Windows.Forms.ColumnHeader
        Me.TabPage16 = New System.Windows.Forms.TabPage
        Me.ListView9 = New System.Windows.Forms.ListView
        Me.ColumnHeader49 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader50 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader51 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader52 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader53 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader54 = New System.Windows.Forms.ColumnHeader
        Me.TabPage17 = New System.Windows.Forms.TabPage
        Me.ListView10 = New System.Windows.Forms.ListView
        Me.ColumnHeader55 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader56 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader57 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader58 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader59 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader60 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader61 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader62 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader63 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader64 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader65 = New System.Windows.Forms.ColumnHeader
        Me.TabPage18 = New System.Windows.Forms.TabPage
        Me.ListView11 = New System.Windows.Forms.ListView
        Me.ColumnHeader66 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader67 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader68 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader69 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader70 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader71 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader72 = New System.Windows.Forms.ColumnHeader
        Me.TabPage19 = New System.Windows.Forms.TabPage
        Me.ListView12 = New System.Windows.Forms.ListView
        Me.ColumnHeader73 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader74 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader75 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader76 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader77 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader78 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader79 = New System.Windows.Forms.ColumnHeader
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.cmsTreeView = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsViewRefresh = New System.Windows.Forms.ToolStripMenuItem
        Me.cmdViewSelectAll = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator
        Me.cmsComputers = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsAddComputers = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsDeleteComputers = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripSeparator
        Me.cmsPCLLT = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsPing = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsPCInfo = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsScanProfiles = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsRestore = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripSeparator
        Me.cmsRefresh = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsSelectAll = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsUsers = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsUserAdd = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsUserDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsUserLLT = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripSeparator
        Me.cmsUserRefresh = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsUserSelectAll = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsProfiles = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsDeleteProfile = New System.Windows.Forms.ToolStripMenuItem
        Me.cmdBackup = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripSeparator
        Me.cmsProfileRefresh = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsProfileSelectAll = New System.Windows.Forms.ToolStripMenuItem
        Me.ilTreeView1 = New System.Windows.Forms.ImageList(Me.components)
        Me.mnuMain.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.TabPage10.SuspendLayout()
        Me.TabPage11.SuspendLayout()
        Me.TabPage12.SuspendLayout()
        Me.TabPage13.SuspendLayout()
        Me.TabPage15.SuspendLayout()
        Me.TabPage16.SuspendLayout()
        Me.TabPage17.SuspendLayout()
        Me.TabPage18.SuspendLayout()
        Me.TabPage19.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.cmsTreeView.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuComputers, Me.mnuUsers, Me.mnuOperations, Me.mnuView, Me.mnuHelp})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(1000, 24)
        Me.mnuMain.TabIndex = 0
        Me.mnuMain.Text = "mnuMain"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(80, 22)
        Me.mnuFile.Text = "&File"
        '
        'mnuComputers
        '
        Me.mnuComputers.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddComputersToolStripMenuItem, Me.mnuDeleteComputers, Me.ToolStripSeparator3, Me.mnuSyncPC})
        Me.mnuComputers.Name = "mnuComputers"
        Me.mnuComputers.Size = New System.Drawing.Size(80, 22)
        Me.mnuComputers.Text = "&Computers"
        '
        'mnuUsers
        '
        Me.mnuUsers.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAddADUsers, Me.DeleteUsersToolStripMenuItem, Me.ToolStripMenuItem1, Me.mnuSyncUsers})
        Me.mnuUsers.Name = "mnuUsers"
        Me.mnuUsers.Size = New System.Drawing.Size(80, 22)
        Me.mnuUsers.Text = "&Users"
        '
        'mnuOperations
        '
        Me.mnuOperations.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuADOperations, Me.ToolStripMenuItem2, Me.mnuComputerOperations, Me.ToolStripMenuItem3, Me.mnuProfileOperations, Me.ToolStripMenuItem5, Me.mnuBackupRestoreOperations})
        Me.mnuOperations.Name = "mnuOperations"
        Me.mnuOperations.Size = New System.Drawing.Size(80, 22)
        Me.mnuOperations.Text = "&Operations"
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRefresh, Me.ToolStripMenuItem6, Me.mnuSelectAll})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(80, 22)
        Me.mnuView.Text = "&View"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConteToolStripMenuItem, Me.ToolStripMenuItem8, Me.AddLicenseToolStripMenuItem, Me.ToolStripMenuItem9, Me.mnuAbout})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(80, 22)
        Me.mnuHelp.Text = "&Help"
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(300, 22)
        Me.mnuExit.Text = "E&xit"
        '
        'AddComputersToolStripMenuItem
        '
        Me.AddComputersToolStripMenuItem.Name = "AddComputersToolStripMenuItem"
        Me.AddComputersToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.AddComputersToolStripMenuItem.Text = "&Add Computers"
        '
        'mnuDeleteComputers
        '
        Me.mnuDeleteComputers.Name = "mnuDeleteComputers"
        Me.mnuDeleteComputers.Size = New System.Drawing.Size(300, 22)
        Me.mnuDeleteComputers.Text = "&Delete Computers"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(297, 6)
        '
        'mnuSyncPC
        '
        Me.mnuSyncPC.Name = "mnuSyncPC"
        Me.mnuSyncPC.Size = New System.Drawing.Size(300, 22)
        Me.mnuSyncPC.Text = "&Synchronize Computers with Active Directory"
        '
        'mnuAddADUsers
        '
        Me.mnuAddADUsers.Name = "mnuAddADUsers"
        Me.mnuAddADUsers.Size = New System.Drawing.Size(300, 22)
        Me.mnuAddADUsers.Text = "&Add AD Users"
        '
        'DeleteUsersToolStripMenuItem
        '
        Me.DeleteUsersToolStripMenuItem.Name = "DeleteUsersToolStripMenuItem"
        Me.DeleteUsersToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.DeleteUsersToolStripMenuItem.Text = "&Delete Users"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(297, 6)
        '
        'mnuSyncUsers
        '
        Me.mnuSyncUsers.Name = "mnuSyncUsers"
        Me.mnuSyncUsers.Size = New System.Drawing.Size(300, 22)
        Me.mnuSyncUsers.Text = "&Synchronize Users with Active Directory"
        '
        'mnuADOperations
        '
        Me.mnuADOperations.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuComputerLastLogonTime, Me.mnuUserLastLogonTime})
        Me.mnuADOperations.Name = "mnuADOperations"
        Me.mnuADOperations.Size = New System.Drawing.Size(300, 22)
        Me.mnuADOperations.Text = "&Active Directory Operations"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(297, 6)
        '
        'mnuComputerOperations
        '
        Me.mnuComputerOperations.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPingComputers, Me.GetComputerOSAndSNToolStripMenuItem, Me.ScanComputerProfilesToolStripMenuItem, Me.ToolStripMenuItem4, Me.mnuRemoteDesktop, Me.mnuManage, Me.mnuRemoteRegistry, Me.mnuRemoteReboot})
        Me.mnuComputerOperations.Name = "mnuComputerOperations"
        Me.mnuComputerOperations.Size = New System.Drawing.Size(300, 22)
        Me.mnuComputerOperations.Text = "&Computer Operations"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(297, 6)
        '
        'mnuProfileOperations
        '
        Me.mnuProfileOperations.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuBackup, Me.mnuDeleteProfile, Me.mnuRestore})
        Me.mnuProfileOperations.Name = "mnuProfileOperations"
        Me.mnuProfileOperations.Size = New System.Drawing.Size(300, 22)
        Me.mnuProfileOperations.Text = "&Profile Operations"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(297, 6)
        '
        'mnuBackupRestoreOperations
        '
        Me.mnuBackupRestoreOperations.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewLog, Me.mnuDeleteBackup, Me.ToolStripMenuItem7, Me.mnuRestoreLog, Me.mnuRestoreDelete})
        Me.mnuBackupRestoreOperations.Name = "mnuBackupRestoreOperations"
        Me.mnuBackupRestoreOperations.Size = New System.Drawing.Size(300, 22)
        Me.mnuBackupRestoreOperations.Text = "&Backup and Restore Results"
        '
        'mnuComputerLastLogonTime
        '
        Me.mnuComputerLastLogonTime.Name = "mnuComputerLastLogonTime"
        Me.mnuComputerLastLogonTime.Size = New System.Drawing.Size(300, 22)
        Me.mnuComputerLastLogonTime.Text = "&Computer Last Logon Time"
        '
        'mnuUserLastLogonTime
        '
        Me.mnuUserLastLogonTime.Name = "mnuUserLastLogonTime"
        Me.mnuUserLastLogonTime.Size = New System.Drawing.Size(300, 22)
        Me.mnuUserLastLogonTime.Text = "&User Last Logon Time"
        '
        'mnuPingComputers
        '
        Me.mnuPingComputers.Name = "mnuPingComputers"
        Me.mnuPingComputers.Size = New System.Drawing.Size(300, 22)
        Me.mnuPingComputers.Text = "&Ping Computers"
        '
        'GetComputerOSAndSNToolStripMenuItem
        '
        Me.GetComputerOSAndSNToolStripMenuItem.Name = "GetComputerOSAndSNToolStripMenuItem"
        Me.GetComputerOSAndSNToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.GetComputerOSAndSNToolStripMenuItem.Text = "&Get Computer OS and SN"
        '
        'ScanComputerProfilesToolStripMenuItem
        '
        Me.ScanComputerProfilesToolStripMenuItem.Name = "ScanComputerProfilesToolStripMenuItem"
        Me.ScanComputerProfilesToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.ScanComputerProfilesToolStripMenuItem.Text = "&Scan Computer Profiles"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(297, 6)
        '
        'mnuRemoteDesktop
        '
        Me.mnuRemoteDesktop.Name = "mnuRemoteDesktop"
        Me.mnuRemoteDesktop.Size = New System.Drawing.Size(300, 22)
        Me.mnuRemoteDesktop.Text = "Remote &Desktop"
        '
        'mnuManage
        '
        Me.mnuManage.Name = "mnuManage"
        Me.mnuManage.Size = New System.Drawing.Size(300, 22)
        Me.mnuManage.Text = "&Manage"
        '
        'mnuRemoteRegistry
        '
        Me.mnuRemoteRegistry.Name = "mnuRemoteRegistry"
        Me.mnuRemoteRegistry.Size = New System.Drawing.Size(300, 22)
        Me.mnuRemoteRegistry.Text = "Remote &Registry"
        '
        'mnuRemoteReboot
        '
        Me.mnuRemoteReboot.Name = "mnuRemoteReboot"
        Me.mnuRemoteReboot.Size = New System.Drawing.Size(300, 22)
        Me.mnuRemoteReboot.Text = "Remote Re&boot"
        '
        'mnuBackup
        '
        Me.mnuBackup.Name = "mnuBackup"
        Me.mnuBackup.Size = New System.Drawing.Size(300, 22)
        Me.mnuBackup.Text = "&Backup Profiles"
        '
        'mnuDeleteProfile
        '
        Me.mnuDeleteProfile.Name = "mnuDeleteProfile"
        Me.mnuDeleteProfile.Size = New System.Drawing.Size(300, 22)
        Me.mnuDeleteProfile.Text = "&Delete Profiles"
        '
        'mnuRestore
        '
        Me.mnuRestore.Name = "mnuRestore"
        Me.mnuRestore.Size = New System.Drawing.Size(300, 22)
        Me.mnuRestore.Text = "&Restore Profiles"
        '
        'mnuViewLog
        '
        Me.mnuViewLog.Name = "mnuViewLog"
        Me.mnuViewLog.Size = New System.Drawing.Size(300, 22)
        Me.mnuViewLog.Text = "&View Backup Log"
        '
        'mnuDeleteBackup
        '
        Me.mnuDeleteBackup.Name = "mnuDeleteBackup"
        Me.mnuDeleteBackup.Size = New System.Drawing.Size(300, 22)
        Me.mnuDeleteBackup.Text = "&Delete Backup"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(297, 6)
        '
        'mnuRestoreLog
        '
        Me.mnuRestoreLog.Name = "mnuRestoreLog"
        Me.mnuRestoreLog.Size = New System.Drawing.Size(300, 22)
        Me.mnuRestoreLog.Text = "View &Restore Log"
        '
        'mnuRestoreDelete
        '
        Me.mnuRestoreDelete.Name = "mnuRestoreDelete"
        Me.mnuRestoreDelete.Size = New System.Drawing.Size(300, 22)
        Me.mnuRestoreDelete.Text = "D&elete Restore"
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Name = "mnuRefresh"
        Me.mnuRefresh.Size = New System.Drawing.Size(300, 22)
        Me.mnuRefresh.Text = "&Refresh"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(297, 6)
        '
        'mnuSelectAll
        '
        Me.mnuSelectAll.Name = "mnuSelectAll"
        Me.mnuSelectAll.Size = New System.Drawing.Size(300, 22)
        Me.mnuSelectAll.Text = "Select &All"
        '
        'ConteToolStripMenuItem
        '
        Me.ConteToolStripMenuItem.Name = "ConteToolStripMenuItem"
        Me.ConteToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.ConteToolStripMenuItem.Text = "&Contents"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(297, 6)
        '
        'AddLicenseToolStripMenuItem
        '
        Me.AddLicenseToolStripMenuItem.Name = "AddLicenseToolStripMenuItem"
        Me.AddLicenseToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.AddLicenseToolStripMenuItem.Text = "Add &License"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(297, 6)
        '
        'mnuAbout
        '
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Size = New System.Drawing.Size(300, 22)
        Me.mnuAbout.Text = "&About"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddComputers, Me.ToolStripSeparator1, Me.AddADUsers, Me.ToolStripSeparator2, Me.SynchPC, Me.SynchUsers, Me.ToolStripSeparator4, Me.ComputerLastLogon, Me.UserLastLogon, Me.ToolStripSeparator5, Me.PingComputers, Me.ToolStripSeparator6, Me.PCInfo, Me.ToolStripSeparator8, Me.ScanProfiles, Me.ToolStripSeparator7, Me.DeleteComputers, Me.DeleteADUsers, Me.DeleteProfiles, Me.ToolStripSeparator9, Me.BackUp, Me.ToolStripSeparator14, Me.Restore, Me.ToolStripSeparator15, Me.ToolStripButton1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1000, 39)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'AddComputers
        '
        Me.AddComputers.Image = Global.PC_Profile_Manager.My.Resources.Resources._2008AddMachinesTrans
        Me.AddComputers.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddComputers.Name = "AddComputers"
        Me.AddComputers.Size = New System.Drawing.Size(91, 36)
        Me.AddComputers.Text = "Add Computers"
        Me.AddComputers.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'AddADUsers
        '
        Me.AddADUsers.Image = Global.PC_Profile_Manager.My.Resources.Resources._2008AddADUsersTrans
        Me.AddADUsers.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddADUsers.Name = "AddADUsers"
        Me.AddADUsers.Size = New System.Drawing.Size(84, 36)
        Me.AddADUsers.Text = "Add AD Users"
        Me.AddADUsers.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'SynchPC
        '
        Me.SynchPC.Image = Global.PC_Profile_Manager.My.Resources.Resources._2008SyncMachines
        Me.SynchPC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SynchPC.Name = "SynchPC"
        Me.SynchPC.Size = New System.Drawing.Size(98, 36)
        Me.SynchPC.Text = "Sync Computers"
        Me.SynchPC.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'SynchUsers
        '
        Me.SynchUsers.Image = Global.PC_Profile_Manager.My.Resources.Resources._2008SyncIcon
        Me.SynchUsers.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SynchUsers.Name = "SynchUsers"
        Me.SynchUsers.Size = New System.Drawing.Size(70, 36)
        Me.SynchUsers.Text = "Sync Users"
        Me.SynchUsers.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 39)
        '
        'ComputerLastLogon
        '
        Me.ComputerLastLogon.Image = Global.PC_Profile_Manager.My.Resources.Resources.LogonTimePC
        Me.ComputerLastLogon.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ComputerLastLogon.Name = "ComputerLastLogon"
        Me.ComputerLastLogon.Size = New System.Drawing.Size(91, 36)
        Me.ComputerLastLogon.Text = "PC Last Logon"
        Me.ComputerLastLogon.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'UserLastLogon
        '
        Me.UserLastLogon.Image = Global.PC_Profile_Manager.My.Resources.Resources.LogonTimeUsers
        Me.UserLastLogon.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UserLastLogon.Name = "UserLastLogon"
        Me.UserLastLogon.Size = New System.Drawing.Size(105, 36)
        Me.UserLastLogon.Text = "User Last Logon"
        Me.UserLastLogon.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 39)
        '
        'PingComputers
        '
        Me.PingComputers.Image = Global.PC_Profile_Manager.My.Resources.Resources.PingColor
        Me.PingComputers.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PingComputers.Name = "PingComputers"
        Me.PingComputers.Size = New System.Drawing.Size(40, 36)
        Me.PingComputers.Text = "Ping"
        Me.PingComputers.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 39)
        '
        'PCInfo
        '
        Me.PCInfo.Image = Global.PC_Profile_Manager.My.Resources.Resources.ComputerInfoWhiteBG
        Me.PCInfo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PCInfo.Name = "PCInfo"
        Me.PCInfo.Size = New System.Drawing.Size(49, 36)
        Me.PCInfo.Text = "PC Info"
        Me.PCInfo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 39)
        '
        'ScanProfiles
        '
        Me.ScanProfiles.Image = Global.PC_Profile_Manager.My.Resources.Resources.ProfileInfoWhite
        Me.ScanProfiles.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ScanProfiles.Name = "ScanProfiles"
        Me.ScanProfiles.Size = New System.Drawing.Size(91, 36)
        Me.ScanProfiles.Text = "Scan Profiles"
        Me.ScanProfiles.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 39)
        '
        'DeleteComputers
        '
        Me.DeleteComputers.Image = Global.PC_Profile_Manager.My.Resources.Resources._2008DeleteMachinesTrans
        Me.DeleteComputers.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DeleteComputers.Name = "DeleteComputers"
        Me.DeleteComputers.Size = New System.Drawing.Size(112, 36)
        Me.DeleteComputers.Text = "Delete Computers"
        Me.DeleteComputers.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'DeleteADUsers
        '
        Me.DeleteADUsers.Image = Global.PC_Profile_Manager.My.Resources.Resources._2008DeleteADUsersTrans
        Me.DeleteADUsers.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DeleteADUsers.Name = "DeleteADUsers"
        Me.DeleteADUsers.Size = New System.Drawing.Size(84, 36)
        Me.DeleteADUsers.Text = "Delete Users"
        Me.DeleteADUsers.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'DeleteProfiles
        '
        Me.DeleteProfiles.Image = Global.PC_Profile_Manager.My.Resources.Resources._2008deleteprofile
        Me.DeleteProfiles.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DeleteProfiles.Name = "DeleteProfiles"
        Me.DeleteProfiles.Size = New System.Drawing.Size(105, 36)
        Me.DeleteProfiles.Text = "Delete Profiles"
        Me.DeleteProfiles.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 39)
        '
        'BackUp
        '
        Me.BackUp.Image = Global.PC_Profile_Manager.My.Resources.Resources._2008BackupProfileNewTrans
        Me.BackUp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BackUp.Name = "BackUp"
        Me.BackUp.Size = New System.Drawing.Size(42, 36)
        Me.BackUp.Text = "Backup"
        Me.BackUp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(6, 39)
        '
        'Restore
        '
        Me.Restore.Image = Global.PC_Profile_Manager.My.Resources.Resources._2008RestoreProfile
        Me.Restore.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Restore.Name = "Restore"
        Me.Restore.Size = New System.Drawing.Size(49, 36)
        Me.Restore.Text = "Restore"
        Me.Restore.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Image = Global.PC_Profile_Manager.My.Resources.Resources.Close
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(40, 36)
        Me.ToolStripButton1.Text = "Exit"
        Me.ToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3, Me.tsPBar1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 678)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1000, 22)
        Me.StatusStrip1.TabIndex = 3
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        Me.ToolStripStatusLabel1.Text = ""
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(0, 17)
        Me.ToolStripStatusLabel2.Text = ""
        Me.ToolStripStatusLabel2.Visible = False
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(60, 17)
        Me.ToolStripStatusLabel3.Text = "Loading..."
        Me.ToolStripStatusLabel3.Visible = False
        '
        'tsPBar1
        '
        Me.tsPBar1.Name = "tsPBar1"
        Me.tsPBar1.Size = New System.Drawing.Size(200, 16)
        Me.tsPBar1.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Splitter1)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 63)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1000, 615)
        Me.Panel1.TabIndex = 2
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.TabControl1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(253, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(747, 615)
        Me.Panel3.TabIndex = 2
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Controls.Add(Me.TabPage8)
        Me.TabControl1.Controls.Add(Me.TabPage9)
        Me.TabControl1.Controls.Add(Me.TabPage10)
        Me.TabControl1.Controls.Add(Me.TabPage11)
        Me.TabControl1.Controls.Add(Me.TabPage12)
        Me.TabControl1.Controls.Add(Me.TabPage13)
        Me.TabControl1.Controls.Add(Me.TabPage14)
        Me.TabControl1.Controls.Add(Me.TabPage15)
        Me.TabControl1.Controls.Add(Me.TabPage16)
        Me.TabControl1.Controls.Add(Me.TabPage17)
        Me.TabControl1.Controls.Add(Me.TabPage18)
        Me.TabControl1.Controls.Add(Me.TabPage19)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(747, 615)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(739, 589)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "PC Profile Manager"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(739, 589)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Quick Start"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(739, 589)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Computers"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.ListView1)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(739, 589)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "All Computers"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.COMPUTER, Me.LASTADLOGON, Me.OPERATINGSYSTEM, Me.SERVICEPACK, Me.SERIALNUMBER, Me.TOTALPROFILES, Me.LASTSCAN, Me.ALIVE, Me.ADGROUP, Me.DATEADDED, Me.ADDMETHOD})
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(3, 3)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(733, 583)
        Me.ListView1.TabIndex = 0
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'COMPUTER
        '
        Me.COMPUTER.Text = "Computer Name"
        Me.COMPUTER.Width = 110
        '
        'LASTADLOGON
        '
        Me.LASTADLOGON.Text = "Last AD Logon"
        Me.LASTADLOGON.Width = 130
        '
        'OPERATINGSYSTEM
        '
        Me.OPERATINGSYSTEM.Text = "Operating System"
        Me.OPERATINGSYSTEM.Width = 160
        '
        'SERVICEPACK
        '
        Me.SERVICEPACK.Text = "Service Pack"
        Me.SERVICEPACK.Width = 90
        '
        'SERIALNUMBER
        '
        Me.SERIALNUMBER.Text = "Serial Number"
        Me.SERIALNUMBER.Width = 100
        '
        'TOTALPROFILES
        '
        Me.TOTALPROFILES.Text = "Profiles"
        Me.TOTALPROFILES.Width = 60
        '
        'LASTSCAN
        '
        Me.LASTSCAN.Text = "Last Scan"
        Me.LASTSCAN.Width = 80
        '
        'ALIVE
        '
        Me.ALIVE.Text = "Accessible"
        Me.ALIVE.Width = 90
        '
        'ADGROUP
        '
        Me.ADGROUP.Text = "AD Location"
        Me.ADGROUP.Width = 200
        '
        'DATEADDED
        '
        Me.DATEADDED.Text = "Date Added"
        Me.DATEADDED.Width = 80
        '
        'ADDMETHOD
        '
        Me.ADDMETHOD.Text = "Add Method"
        Me.ADDMETHOD.Width = 80
        '
        'TabPage5
        '
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(739, 589)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "AD Computer Groups"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.ListView2)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(739, 589)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "AD Computer Group"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'ListView2
        '
        Me.ListView2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.COMPUTERNAME, Me.LASTPCLOGON, Me.OS, Me.SP, Me.SN, Me.PROFILECOUNT, Me.LASTPCSCAN, Me.ACCESSIBLE, Me.ADLOCATION, Me.DATEPCADDED, Me.METHOD})
        Me.ListView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView2.FullRowSelect = True
        Me.ListView2.GridLines = True
        Me.ListView2.HideSelection = False
        Me.ListView2.Location = New System.Drawing.Point(3, 3)
        Me.ListView2.Name = "ListView2"
        Me.ListView2.Size = New System.Drawing.Size(733, 583)
        Me.ListView2.TabIndex = 0
        Me.ListView2.UseCompatibleStateImageBehavior = False
        Me.ListView2.View = System.Windows.Forms.View.Details
        '
        'COMPUTERNAME
        '
        Me.COMPUTERNAME.Text = "Computer Name"
        Me.COMPUTERNAME.Width = 110
        '
        'LASTPCLOGON
        '
        Me.LASTPCLOGON.Text = "Last AD Logon"
        Me.LASTPCLOGON.Width = 130
        '
        'OS
        '
        Me.OS.Text = "Operating System"
        Me.OS.Width = 160
        '
        'SP
        '
        Me.SP.Text = "Service Pack"
        Me.SP.Width = 90
        '
        'SN
        '
        Me.SN.Text = "Serial Number"
        Me.SN.Width = 100
        '
        'PROFILECOUNT
        '
        Me.PROFILECOUNT.Text = "Profiles"
        Me.PROFILECOUNT.Width = 60
        '
        'LASTPCSCAN
        '
        Me.LASTPCSCAN.Text = "Last Scan"
        Me.LASTPCSCAN.Width = 80
        '
        'ACCESSIBLE
        '
        Me.ACCESSIBLE.Text = "Accessible"
        Me.ACCESSIBLE.Width = 90
        '
        'ADLOCATION
        '
        Me.ADLOCATION.Text = "AD Location"
        Me.ADLOCATION.Width = 200
        '
        'DATEPCADDED
        '
        Me.DATEPCADDED.Text = "Date Added"
        Me.DATEPCADDED.Width = 80
        '
        'METHOD
        '
        Me.METHOD.Text = "Add Method"
        Me.METHOD.Width = 80
        '
        'TabPage7
        '
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(739, 589)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Text = "Users"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.ListView4)
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(739, 589)
        Me.TabPage8.TabIndex = 7
        Me.TabPage8.Text = "Active Directory Users"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'ListView4
        '
        Me.ListView4.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7})
        Me.ListView4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView4.FullRowSelect = True
        Me.ListView4.GridLines = True
        Me.ListView4.HideSelection = False
        Me.ListView4.Location = New System.Drawing.Point(3, 3)
        Me.ListView4.Name = "ListView4"
        Me.ListView4.Size = New System.Drawing.Size(733, 583)
        Me.ListView4.TabIndex = 0
        Me.ListView4.UseCompatibleStateImageBehavior = False
        Me.ListView4.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "User Name"
        Me.ColumnHeader1.Width = 110
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Full Name"
        Me.ColumnHeader2.Width = 150
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Last Logon"
        Me.ColumnHeader4.Width = 130
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "AD Path"
        Me.ColumnHeader5.Width = 250
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "GUID"
        Me.ColumnHeader6.Width = 250
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Date Added"
        Me.ColumnHeader7.Width = 80
        '
        'TabPage9
        '
        Me.TabPage9.Location = New System.Drawing.Point(4, 22)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage9.Size = New System.Drawing.Size(739, 589)
        Me.TabPage9.TabIndex = 8
        Me.TabPage9.Text = "Profiles"
        Me.TabPage9.UseVisualStyleBackColor = True
        '
        'TabPage10
        '
        Me.TabPage10.Controls.Add(Me.ListView3)
        Me.TabPage10.Location = New System.Drawing.Point(4, 22)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage10.Size = New System.Drawing.Size(739, 589)
        Me.TabPage10.TabIndex = 9
        Me.TabPage10.Text = "All Profiles"
        Me.TabPage10.UseVisualStyleBackColor = True
        '
        'ListView3
        '
        Me.ListView3.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.PCNAME, Me.PROFILETYPE, Me.PROFILENAME, Me.PROFILEPATH, Me.PROFILESIZE, Me.USERTYPE, Me.USERNAME, Me.FULLNAME, Me.LASTACCESS, Me.COMMENTS, Me.SCANNED})
        Me.ListView3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView3.FullRowSelect = True
        Me.ListView3.GridLines = True
        Me.ListView3.HideSelection = False
        Me.ListView3.Location = New System.Drawing.Point(3, 3)
        Me.ListView3.Name = "ListView3"
        Me.ListView3.Size = New System.Drawing.Size(733, 583)
        Me.ListView3.TabIndex = 0
        Me.ListView3.UseCompatibleStateImageBehavior = False
        Me.ListView3.View = System.Windows.Forms.View.Details
        '
        'PCNAME
        '
        Me.PCNAME.Text = "Computer Name"
        Me.PCNAME.Width = 110
        '
        'PROFILETYPE
        '
        Me.PROFILETYPE.Text = "Profile Type"
        Me.PROFILETYPE.Width = 100
        '
        'PROFILENAME
        '
        Me.PROFILENAME.Text = "Profile Name"
        Me.PROFILENAME.Width = 110
        '
        'PROFILEPATH
        '
        Me.PROFILEPATH.Text = "Profile Path"
        Me.PROFILEPATH.Width = 220
        '
        'PROFILESIZE
        '
        Me.PROFILESIZE.Text = "Size (MB)"
        Me.PROFILESIZE.Width = 70
        '
        'USERTYPE
        '
        Me.USERTYPE.Text = "User Type"
        Me.USERTYPE.Width = 80
        '
        'USERNAME
        '
        Me.USERNAME.Text = "User Name"
        Me.USERNAME.Width = 100
        '
        'FULLNAME
        '
        Me.FULLNAME.Text = "Full Name"
        Me.FULLNAME.Width = 130
        '
        'LASTACCESS
        '
        Me.LASTACCESS.Text = "Last Access"
        Me.LASTACCESS.Width = 80
        '
        'COMMENTS
        '
        Me.COMMENTS.Text = "Comments"
        Me.COMMENTS.Width = 200
        '
        'SCANNED
        '
        Me.SCANNED.Text = "Scanned"
        Me.SCANNED.Width = 80
        '
        'TabPage11
        '
        Me.TabPage11.Controls.Add(Me.ListView5)
        Me.TabPage11.Location = New System.Drawing.Point(4, 22)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage11.Size = New System.Drawing.Size(739, 589)
        Me.TabPage11.TabIndex = 10
        Me.TabPage11.Text = "Active Directory Users Profiles"
        Me.TabPage11.UseVisualStyleBackColor = True
        '
        'ListView5
        '
        Me.ListView5.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader11, Me.ColumnHeader13, Me.ColumnHeader14, Me.ColumnHeader15, Me.ColumnHeader16, Me.ColumnHeader17})
        Me.ListView5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView5.FullRowSelect = True
        Me.ListView5.GridLines = True
        Me.ListView5.HideSelection = False
        Me.ListView5.Location = New System.Drawing.Point(3, 3)
        Me.ListView5.Name = "ListView5"
        Me.ListView5.Size = New System.Drawing.Size(733, 583)
        Me.ListView5.TabIndex = 0
        Me.ListView5.UseCompatibleStateImageBehavior = False
        Me.ListView5.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Computer Name"
        Me.ColumnHeader3.Width = 110
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Profile Type"
        Me.ColumnHeader8.Width = 100
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Profile Name"
        Me.ColumnHeader9.Width = 110
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Profile Path"
        Me.ColumnHeader10.Width = 220
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Size (MB)"
        Me.ColumnHeader11.Width = 70
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "User Name"
        Me.ColumnHeader13.Width = 100
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "Full Name"
        Me.ColumnHeader14.Width = 130
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "Last Access"
        Me.ColumnHeader15.Width = 80
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "Comments"
        Me.ColumnHeader16.Width = 200
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "Scanned"
        Me.ColumnHeader17.Width = 80
        '
        'TabPage12
        '
        Me.TabPage12.Controls.Add(Me.ListView6)
        Me.TabPage12.Location = New System.Drawing.Point(4, 22)
        Me.TabPage12.Name = "TabPage12"
        Me.TabPage12.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage12.Size = New System.Drawing.Size(739, 589)
        Me.TabPage12.TabIndex = 11
        Me.TabPage12.Text = "Local System Profiles"
        Me.TabPage12.UseVisualStyleBackColor = True
        '
        'ListView6
        '
        Me.ListView6.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader18, Me.ColumnHeader19, Me.ColumnHeader20, Me.ColumnHeader21, Me.ColumnHeader22, Me.ColumnHeader23, Me.ColumnHeader24, Me.ColumnHeader25, Me.ColumnHeader26})
        Me.ListView6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView6.FullRowSelect = True
        Me.ListView6.GridLines = True
        Me.ListView6.HideSelection = False
        Me.ListView6.Location = New System.Drawing.Point(3, 3)
        Me.ListView6.Name = "ListView6"
        Me.ListView6.Size = New System.Drawing.Size(733, 583)
        Me.ListView6.TabIndex = 0
        Me.ListView6.UseCompatibleStateImageBehavior = False
        Me.ListView6.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader18
        '
        Me.ColumnHeader18.Text = "Computer Name"
        Me.ColumnHeader18.Width = 110
        '
        'ColumnHeader19
        '
        Me.ColumnHeader19.Text = "Profile Type"
        Me.ColumnHeader19.Width = 100
        '
        'ColumnHeader20
        '
        Me.ColumnHeader20.Text = "Profile Name"
        Me.ColumnHeader20.Width = 110
        '
        'ColumnHeader21
        '
        Me.ColumnHeader21.Text = "Profile Path"
        Me.ColumnHeader21.Width = 220
        '
        'ColumnHeader22
        '
        Me.ColumnHeader22.Text = "Size (MB)"
        Me.ColumnHeader22.Width = 70
        '
        'ColumnHeader23
        '
        Me.ColumnHeader23.Text = "User Name"
        Me.ColumnHeader23.Width = 100
        '
        'ColumnHeader24
        '
        Me.ColumnHeader24.Text = "Last Access"
        Me.ColumnHeader24.Width = 80
        '
        'ColumnHeader25
        '
        Me.ColumnHeader25.Text = "Comments"
        Me.ColumnHeader25.Width = 200
        '
        'ColumnHeader26
        '
        Me.ColumnHeader26.Text = "Scanned"
        Me.ColumnHeader26.Width = 80
        '
        'TabPage13
        '
        Me.TabPage13.Controls.Add(Me.ListView7)
        Me.TabPage13.Location = New System.Drawing.Point(4, 22)
        Me.TabPage13.Name = "TabPage13"
        Me.TabPage13.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage13.Size = New System.Drawing.Size(739, 589)
        Me.TabPage13.TabIndex = 12
        Me.TabPage13.Text = "Roaming Profiles"
        Me.TabPage13.UseVisualStyleBackColor = True
        '
        'ListView7
        '
        Me.ListView7.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader27, Me.ColumnHeader28, Me.ColumnHeader29, Me.ColumnHeader30, Me.ColumnHeader31, Me.ColumnHeader32, Me.ColumnHeader33, Me.ColumnHeader34, Me.ColumnHeader35, Me.ColumnHeader36, Me.ColumnHeader37})
        Me.ListView7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView7.FullRowSelect = True
        Me.ListView7.GridLines = True
        Me.ListView7.HideSelection = False
        Me.ListView7.Location = New System.Drawing.Point(3, 3)
        Me.ListView7.Name = "ListView7"
        Me.ListView7.Size = New System.Drawing.Size(733, 583)
        Me.ListView7.TabIndex = 0
        Me.ListView7.UseCompatibleStateImageBehavior = False
        Me.ListView7.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader27
        '
        Me.ColumnHeader27.Text = "Computer Name"
        Me.ColumnHeader27.Width = 110
        '
        'ColumnHeader28
        '
        Me.ColumnHeader28.Text = "Profile Type"
        Me.ColumnHeader28.Width = 100
        '
        'ColumnHeader29
        '
        Me.ColumnHeader29.Text = "Profile Name"
        Me.ColumnHeader29.Width = 110
        '
        'ColumnHeader30
        '
        Me.ColumnHeader30.Text = "Profile Path"
        Me.ColumnHeader30.Width = 220
        '
        'ColumnHeader31
        '
        Me.ColumnHeader31.Text = "Size (MB)"
        Me.ColumnHeader31.Width = 70
        '
        'ColumnHeader32
        '
        Me.ColumnHeader32.Text = "User Type"
        Me.ColumnHeader32.Width = 80
        '
        'ColumnHeader33
        '
        Me.ColumnHeader33.Text = "User Name"
        Me.ColumnHeader33.Width = 100
        '
        'ColumnHeader34
        '
        Me.ColumnHeader34.Text = "Full Name"
        Me.ColumnHeader34.Width = 130
        '
        'ColumnHeader35
        '
        Me.ColumnHeader35.Text = "Last Access"
        Me.ColumnHeader35.Width = 80
        '
        'ColumnHeader36
        '
        Me.ColumnHeader36.Text = "Comments"
        Me.ColumnHeader36.Width = 200
        '
        'ColumnHeader37
        '
        Me.ColumnHeader37.Text = "Scanned"
        Me.ColumnHeader37.Width = 80
        '
        'TabPage14
        '
        Me.TabPage14.Location = New System.Drawing.Point(4, 22)
        Me.TabPage14.Name = "TabPage14"
        Me.TabPage14.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage14.Size = New System.Drawing.Size(739, 589)
        Me.TabPage14.TabIndex = 13
        Me.TabPage14.Text = "Searches"
        Me.TabPage14.UseVisualStyleBackColor = True
        '
        'TabPage15
        '
        Me.TabPage15.Controls.Add(Me.ListView8)
        Me.TabPage15.Location = New System.Drawing.Point(4, 22)
        Me.TabPage15.Name = "TabPage15"
        Me.TabPage15.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage15.Size = New System.Drawing.Size(739, 589)
        Me.TabPage15.TabIndex = 14
        Me.TabPage15.Text = "Computer Search"
        Me.TabPage15.UseVisualStyleBackColor = True
        '
        'ListView8
        '
        Me.ListView8.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader38, Me.ColumnHeader39, Me.ColumnHeader40, Me.ColumnHeader41, Me.ColumnHeader42, Me.ColumnHeader43, Me.ColumnHeader44, Me.ColumnHeader45, Me.ColumnHeader46, Me.ColumnHeader47, Me.ColumnHeader48})
        Me.ListView8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView8.FullRowSelect = True
        Me.ListView8.GridLines = True
        Me.ListView8.HideSelection = False
        Me.ListView8.Location = New System.Drawing.Point(3, 3)
        Me.ListView8.Name = "ListView8"
        Me.ListView8.Size = New System.Drawing.Size(733, 583)
        Me.ListView8.TabIndex = 0
        Me.ListView8.UseCompatibleStateImageBehavior = False
        Me.ListView8.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader38
        '
        Me.ColumnHeader38.Text = "Computer Name"
        Me.ColumnHeader38.Width = 110
        '
        'ColumnHeader39
        '
        Me.ColumnHeader39.Text = "Last AD Logon"
        Me.ColumnHeader39.Width = 130
        '
        'ColumnHeader40
        '
        Me.ColumnHeader40.Text = "Operating System"
        Me.ColumnHeader40.Width = 160
        '
        'ColumnHeader41
        '
        Me.ColumnHeader41.Text = "Service Pack"
        Me.ColumnHeader41.Width = 90
        '
        'ColumnHeader42
        '
        Me.ColumnHeader42.Text = "Serial Number"
        Me.ColumnHeader42.Width = 100
        '
        'ColumnHeader43
        '
        Me.ColumnHeader43.Text = "Profiles"
        Me.ColumnHeader43.Width = 60
        '
        'ColumnHeader44
        '
        Me.ColumnHeader44.Text = "Last Scan"
        Me.ColumnHeader44.Width = 80
        '
        'ColumnHeader45
        '
        Me.ColumnHeader45.Text = "Accessible"
        Me.ColumnHeader45.Width = 90
        '
        'ColumnHeader46
        '
        Me.ColumnHeader46.Text = "AD Location"
        Me.ColumnHeader46.Width = 200
        '
        'ColumnHeader47
        '
        Me.ColumnHeader47.Text = "Date Added"
        Me.ColumnHeader47.Width = 80
        '
        'ColumnHeader48
        '
        Me.ColumnHeader48.Text = "Add Method"
        Me.ColumnHeader48.Width = 80
        '
        'TabPage16
        '
        Me.TabPage16.Controls.Add(Me.ListView9)
        Me.TabPage16.Location = New System.Drawing.Point(4, 22)
        Me.TabPage16.Name = "TabPage16"
        Me.TabPage16.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage16.Size = New System.Drawing.Size(739, 589)
        Me.TabPage16.TabIndex = 15
        Me.TabPage16.Text = "User Search"
        Me.TabPage16.UseVisualStyleBackColor = True
        '
        'ListView9
        '
        Me.ListView9.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader49, Me.ColumnHeader50, Me.ColumnHeader51, Me.ColumnHeader52, Me.ColumnHeader53, Me.ColumnHeader54})
        Me.ListView9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView9.FullRowSelect = True
        Me.ListView9.GridLines = True
        Me.ListView9.HideSelection = False
        Me.ListView9.Location = New System.Drawing.Point(3, 3)
        Me.ListView9.Name = "ListView9"
        Me.ListView9.Size = New System.Drawing.Size(733, 583)
        Me.ListView9.TabIndex = 0
        Me.ListView9.UseCompatibleStateImageBehavior = False
        Me.ListView9.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader49
        '
        Me.ColumnHeader49.Text = "User Name"
        Me.ColumnHeader49.Width = 110
        '
        'ColumnHeader50
        '
        Me.ColumnHeader50.Text = "Full Name"
        Me.ColumnHeader50.Width = 150
        '
        'ColumnHeader51
        '
        Me.ColumnHeader51.Text = "Last Logon"
        Me.ColumnHeader51.Width = 130
        '
        'ColumnHeader52
        '
        Me.ColumnHeader52.Text = "AD Path"
        Me.ColumnHeader52.Width = 250
        '
        'ColumnHeader53
        '
        Me.ColumnHeader53.Text = "GUID"
        Me.ColumnHeader53.Width = 250
        '
        'ColumnHeader54
        '
        Me.ColumnHeader54.Text = "Date Added"
        Me.ColumnHeader54.Width = 80
        '
        'TabPage17
        '
        Me.TabPage17.Controls.Add(Me.ListView10)
        Me.TabPage17.Location = New System.Drawing.Point(4, 22)
        Me.TabPage17.Name = "TabPage17"
        Me.TabPage17.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage17.Size = New System.Drawing.Size(739, 589)
        Me.TabPage17.TabIndex = 16
        Me.TabPage17.Text = "Profile Search"
        Me.TabPage17.UseVisualStyleBackColor = True
        '
        'ListView10
        '
        Me.ListView10.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader55, Me.ColumnHeader56, Me.ColumnHeader57, Me.ColumnHeader58, Me.ColumnHeader59, Me.ColumnHeader60, Me.ColumnHeader61, Me.ColumnHeader62, Me.ColumnHeader63, Me.ColumnHeader64, Me.ColumnHeader65})
        Me.ListView10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView10.FullRowSelect = True
        Me.ListView10.GridLines = True
        Me.ListView10.HideSelection = False
        Me.ListView10.Location = New System.Drawing.Point(3, 3)
        Me.ListView10.Name = "ListView10"
        Me.ListView10.Size = New System.Drawing.Size(733, 583)
        Me.ListView10.TabIndex = 0
        Me.ListView10.UseCompatibleStateImageBehavior = False
        Me.ListView10.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader55
        '
        Me.ColumnHeader55.Text = "Computer Name"
        Me.ColumnHeader55.Width = 110
        '
        'ColumnHeader56
        '
        Me.ColumnHeader56.Text = "Profile Type"
        Me.ColumnHeader56.Width = 100
        '
        'ColumnHeader57
        '
        Me.ColumnHeader57.Text = "Profile Name"
        Me.ColumnHeader57.Width = 110
        '
        'ColumnHeader58
        '
        Me.ColumnHeader58.Text = "Profile Path"
        Me.ColumnHeader58.Width = 220
        '
        'ColumnHeader59
        '
        Me.ColumnHeader59.Text = "Size (MB)"
        Me.ColumnHeader59.Width = 70
        '
        'ColumnHeader60
        '
        Me.ColumnHeader60.Text = "User Type"
        Me.ColumnHeader60.Width = 80
        '
        'ColumnHeader61
        '
        Me.ColumnHeader61.Text = "User Name"
        Me.ColumnHeader61.Width = 100
        '
        'ColumnHeader62
        '
        Me.ColumnHeader62.Text = "Full Name"
        Me.ColumnHeader62.Width = 130
        '
        'ColumnHeader63
        '
        Me.ColumnHeader63.Text = "Last Access"
        Me.ColumnHeader63.Width = 80
        '
        'ColumnHeader64
        '
        Me.ColumnHeader64.Text = "Comments"
        Me.ColumnHeader64.Width = 200
        '
        'ColumnHeader65
        '
        Me.ColumnHeader65.Text = "Scanned"
        Me.ColumnHeader65.Width = 80
        '
        'TabPage18
        '
        Me.TabPage18.Controls.Add(Me.ListView11)
        Me.TabPage18.Location = New System.Drawing.Point(4, 22)
        Me.TabPage18.Name = "TabPage18"
        Me.TabPage18.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage18.Size = New System.Drawing.Size(739, 589)
        Me.TabPage18.TabIndex = 17
        Me.TabPage18.Text = "Backup"
        Me.TabPage18.UseVisualStyleBackColor = True
        '
        'ListView11
        '
        Me.ListView11.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader66, Me.ColumnHeader67, Me.ColumnHeader68, Me.ColumnHeader69, Me.ColumnHeader70, Me.ColumnHeader71, Me.ColumnHeader72})
        Me.ListView11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView11.FullRowSelect = True
        Me.ListView11.GridLines = True
        Me.ListView11.HideSelection = False
        Me.ListView11.Location = New System.Drawing.Point(3, 3)
        Me.ListView11.Name = "ListView11"
        Me.ListView11.Size = New System.Drawing.Size(733, 583)
        Me.ListView11.TabIndex = 0
        Me.ListView11.UseCompatibleStateImageBehavior = False
        Me.ListView11.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader66
        '
        Me.ColumnHeader66.Text = "Backup Date"
        Me.ColumnHeader66.Width = 80
        '
        'ColumnHeader67
        '
        Me.ColumnHeader67.Text = "Profile Name"
        Me.ColumnHeader67.Width = 110
        '
        'ColumnHeader68
        '
        Me.ColumnHeader68.Text = "Profile Path"
        Me.ColumnHeader68.Width = 220
        '
        'ColumnHeader69
        '
        Me.ColumnHeader69.Text = "Computer Name"
        Me.ColumnHeader69.Width = 110
        '
        'ColumnHeader70
        '
        Me.ColumnHeader70.Text = "Operating System"
        Me.ColumnHeader70.Width = 160
        '
        'ColumnHeader71
        '
        Me.ColumnHeader71.Text = "Status"
        Me.ColumnHeader71.Width = 100
        '
        'ColumnHeader72
        '
        Me.ColumnHeader72.Text = "Backup Location"
        Me.ColumnHeader72.Width = 250
        '
        'TabPage19
        '
        Me.TabPage19.Controls.Add(Me.ListView12)
        Me.TabPage19.Location = New System.Drawing.Point(4, 22)
        Me.TabPage19.Name = "TabPage19"
        Me.TabPage19.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage19.Size = New System.Drawing.Size(739, 589)
        Me.TabPage19.TabIndex = 18
        Me.TabPage19.Text = "Restore"
        Me.TabPage19.UseVisualStyleBackColor = True
        '
        'ListView12
        '
        Me.ListView12.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader73, Me.ColumnHeader74, Me.ColumnHeader75, Me.ColumnHeader76, Me.ColumnHeader77, Me.ColumnHeader78, Me.ColumnHeader79})
        Me.ListView12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView12.FullRowSelect = True
        Me.ListView12.GridLines = True
        Me.ListView12.HideSelection = False
        Me.ListView12.Location = New System.Drawing.Point(3, 3)
        Me.ListView12.Name = "ListView12"
        Me.ListView12.Size = New System.Drawing.Size(733, 583)
        Me.ListView12.TabIndex = 0
        Me.ListView12.UseCompatibleStateImageBehavior = False
        Me.ListView12.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader73
        '
        Me.ColumnHeader73.Text = "Restore Date"
        Me.ColumnHeader73.Width = 80
        '
        'ColumnHeader74
        '
        Me.ColumnHeader74.Text = "Profile Name"
        Me.ColumnHeader74.Width = 110
        '
        'ColumnHeader75
        '
        Me.ColumnHeader75.Text = "Operating System"
        Me.ColumnHeader75.Width = 160
        '
        'ColumnHeader76
        '
        Me.ColumnHeader76.Text = "Profile Path"
        Me.ColumnHeader76.Width = 220
        '
        'ColumnHeader77
        '
        Me.ColumnHeader77.Text = "Target Computer"
        Me.ColumnHeader77.Width = 110
        '
        'ColumnHeader78
        '
        Me.ColumnHeader78.Text = "Status"
        Me.ColumnHeader78.Width = 100
        '
        'ColumnHeader79
        '
        Me.ColumnHeader79.Text = "Backup Location"
        Me.ColumnHeader79.Width = 250
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(250, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 615)
        Me.Splitter1.TabIndex = 1
        Me.Splitter1.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.TreeView1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(250, 615)
        Me.Panel2.TabIndex = 0
        '
        'TreeView1
        '
        Me.TreeView1.ContextMenuStrip = Me.cmsTreeView
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.HideSelection = False
        Me.TreeView1.Location = New System.Drawing.Point(0, 0)
        Me.TreeView1.Name = "TreeView1"
        TreeNode1.Name = "NodeQuickStart"
        TreeNode1.Text = "Quick Start"
        TreeNode2.Name = "NodeAllComputers"
        TreeNode2.Text = "All Computers"
        TreeNode3.Name = "NodeADComputerGroups"
        TreeNode3.Text = "AD Computer Groups"
        TreeNode4.Name = "NodeComputers"
        TreeNode4.Text = "Computers"
        TreeNode5.Name = "NodeADUsers"
        TreeNode5.Text = "Active Directory Users"
        TreeNode6.Name = "NodeUsers"
        TreeNode6.Text = "Users"
        TreeNode7.Name = "NodeAllProfiles"
        TreeNode7.Text = "All Profiles"
        TreeNode8.Name = "NodeADUsersProfiles"
        TreeNode8.Text = "Active Directory Users Profiles"
        TreeNode9.Name = "NodeLocalProfiles"
        TreeNode9.Text = "Local System Profiles"
        TreeNode10.Name = "NodeRoamingProfiles"
        TreeNode10.Text = "Roaming Profiles"
        TreeNode11.Name = "NodeProfiles"
        TreeNode11.Text = "Profiles"
        TreeNode12.Name = "NodeSearchComputers1"
        TreeNode12.Text = "Recently Logged On < 30 Days"
        TreeNode13.Name = "NodeSearchComputers2"
        TreeNode13.Text = "Last Logon 30 Days to 60 Days"
        TreeNode14.Name = "NodeSearchComputers3"
        TreeNode14.Text = "Last Logon 61 Days to 90 Days"
        TreeNode15.Name = "NodeSearchComputers4"
        TreeNode15.Text = "Last Logon > 91 Days"
        TreeNode16.Name = "NodeSearchComputers5"
        TreeNode16.Text = "Never Logged On"
        TreeNode17.Name = "NodeSearchComputers"
        TreeNode17.Text = "Computers"
        TreeNode18.Name = "NodeSearchUsers1"
        TreeNode18.Text = "Recently Logged On < 30 Days"
        TreeNode19.Name = "NodeSearchUsers2"
        TreeNode19.Text = "Last Logon 30 Days to 60 Days"
        TreeNode20.Name = "NodeSearchUsers3"
        TreeNode20.Text = "Last Logon 61 Days to 90 Days"
        TreeNode21.Name = "NodeSearchUsers4"
        TreeNode21.Text = "Last Logon > 91 Days"
        TreeNode22.Name = "NodeSearchUsers5"
        TreeNode22.Text = "Never Logged On"
        TreeNode23.Name = "NodeSearchUsers"
        TreeNode23.Text = "Users"
        TreeNode24.Name = "NodeSearchProfiles1"
        TreeNode24.Text = "Recently Logged On < 30 Days"
        TreeNode25.Name = "NodeSearchProfiles2"
        TreeNode25.Text = "Last Logon 30 Days to 60 Days"
        TreeNode26.Name = "NodeSearchProfiles3"
        TreeNode26.Text = "Last Logon 61 Days to 90 Days"
        TreeNode27.Name = "NodeSearchProfiles4"
        TreeNode27.Text = "Last Logon > 91 Days"
        TreeNode28.Name = "NodeSearchProfiles5"
        TreeNode28.Text = "Invalid Profiles"
        TreeNode29.Name = "NodeSearchProfiles"
        TreeNode29.Text = "Profiles"
        TreeNode30.Name = "NodeSearches"
        TreeNode30.Text = "Searches"
        TreeNode31.Name = "NodeBackup"
        TreeNode31.Text = "Backup"
        TreeNode32.Name = "NodeRestore"
        TreeNode32.Text = "Restore"
        TreeNode33.Name = "NodeRoot"
        TreeNode33.Text = "PC Profile Manager"
        Me.TreeView1.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode33})
        Me.TreeView1.Size = New System.Drawing.Size(250, 615)
        Me.TreeView1.TabIndex = 0
        '
        'cmsTreeView
        '
        Me.cmsTreeView.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsViewRefresh, Me.cmdViewSelectAll, Me.ToolStripMenuItem10, Me.cmsComputers, Me.cmsUsers, Me.cmsProfiles})
        Me.cmsTreeView.Name = "cmsTreeView"
        Me.cmsTreeView.Size = New System.Drawing.Size(180, 104)
        '
        'cmsViewRefresh
        '
        Me.cmsViewRefresh.Name = "cmsViewRefresh"
        Me.cmsViewRefresh.Size = New System.Drawing.Size(179, 22)
        Me.cmsViewRefresh.Text = "&Refresh"
        '
        'cmdViewSelectAll
        '
        Me.cmdViewSelectAll.Name = "cmdViewSelectAll"
        Me.cmdViewSelectAll.Size = New System.Drawing.Size(179, 22)
        Me.cmdViewSelectAll.Text = "Select &All"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(176, 6)
        '
        'cmsComputers
        '
        Me.cmsComputers.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsAddComputers, Me.cmsDeleteComputers, Me.ToolStripMenuItem11, Me.cmsPCLLT, Me.cmsPing, Me.cmsPCInfo, Me.cmsScanProfiles, Me.cmsRestore, Me.ToolStripMenuItem12, Me.cmsRefresh, Me.cmsSelectAll})
        Me.cmsComputers.Name = "cmsComputers"
        Me.cmsComputers.Size = New System.Drawing.Size(179, 22)
        Me.cmsComputers.Text = "&Computers"
        '
        'cmsUsers
        '
        Me.cmsUsers.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsUserAdd, Me.cmsUserDelete, Me.cmsUserLLT, Me.ToolStripMenuItem13, Me.cmsUserRefresh, Me.cmsUserSelectAll})
        Me.cmsUsers.Name = "cmsUsers"
        Me.cmsUsers.Size = New System.Drawing.Size(179, 22)
        Me.cmsUsers.Text = "&Users"
        '
        'cmsProfiles
        '
        Me.cmsProfiles.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsDeleteProfile, Me.cmdBackup, Me.ToolStripMenuItem14, Me.cmsProfileRefresh, Me.cmsProfileSelectAll})
        Me.cmsProfiles.Name = "cmsProfiles"
        Me.cmsProfiles.Size = New System.Drawing.Size(179, 22)
        Me.cmsProfiles.Text = "&Profiles"
        '
        'cmsAddComputers
        '
        Me.cmsAddComputers.Name = "cmsAddComputers"
        Me.cmsAddComputers.Size = New System.Drawing.Size(300, 22)
        Me.cmsAddComputers.Text = "&Add Computers"
        '
        'cmsDeleteComputers
        '
        Me.cmsDeleteComputers.Name = "cmsDeleteComputers"
        Me.cmsDeleteComputers.Size = New System.Drawing.Size(300, 22)
        Me.cmsDeleteComputers.Text = "&Delete Computers"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(297, 6)
        '
        'cmsPCLLT
        '
        Me.cmsPCLLT.Name = "cmsPCLLT"
        Me.cmsPCLLT.Size = New System.Drawing.Size(300, 22)
        Me.cmsPCLLT.Text = "Computer &Last Logon Time"
        '
        'cmsPing
        '
        Me.cmsPing.Name = "cmsPing"
        Me.cmsPing.Size = New System.Drawing.Size(300, 22)
        Me.cmsPing.Text = "&Ping Computers"
        '
        'cmsPCInfo
        '
        Me.cmsPCInfo.Name = "cmsPCInfo"
        Me.cmsPCInfo.Size = New System.Drawing.Size(300, 22)
        Me.cmsPCInfo.Text = "&Get Computer OS and SN"
        '
        'cmsScanProfiles
        '
        Me.cmsScanProfiles.Name = "cmsScanProfiles"
        Me.cmsScanProfiles.Size = New System.Drawing.Size(300, 22)
        Me.cmsScanProfiles.Text = "&Scan Computer Profiles"
        '
        'cmsRestore
        '
        Me.cmsRestore.Name = "cmsRestore"
        Me.cmsRestore.Size = New System.Drawing.Size(300, 22)
        Me.cmsRestore.Text = "R&estore Profiles"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(297, 6)
        '
        'cmsRefresh
        '
        Me.cmsRefresh.Name = "cmsRefresh"
        Me.cmsRefresh.Size = New System.Drawing.Size(300, 22)
        Me.cmsRefresh.Text = "&Refresh"
        '
        'cmsSelectAll
        '
        Me.cmsSelectAll.Name = "cmsSelectAll"
        Me.cmsSelectAll.Size = New System.Drawing.Size(300, 22)
        Me.cmsSelectAll.Text = "Select A&ll"
        '
        'cmsUserAdd
        '
        Me.cmsUserAdd.Name = "cmsUserAdd"
        Me.cmsUserAdd.Size = New System.Drawing.Size(300, 22)
        Me.cmsUserAdd.Text = "&Add AD Users"
        '
        'cmsUserDelete
        '
        Me.cmsUserDelete.Name = "cmsUserDelete"
        Me.cmsUserDelete.Size = New System.Drawing.Size(300, 22)
        Me.cmsUserDelete.Text = "&Delete Users"
        '
        'cmsUserLLT
        '
        Me.cmsUserLLT.Name = "cmsUserLLT"
        Me.cmsUserLLT.Size = New System.Drawing.Size(300, 22)
        Me.cmsUserLLT.Text = "User &Last Logon Time"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(297, 6)
        '
        'cmsUserRefresh
        '
        Me.cmsUserRefresh.Name = "cmsUserRefresh"
        Me.cmsUserRefresh.Size = New System.Drawing.Size(300, 22)
        Me.cmsUserRefresh.Text = "&Refresh"
        '
        'cmsUserSelectAll
        '
        Me.cmsUserSelectAll.Name = "cmsUserSelectAll"
        Me.cmsUserSelectAll.Size = New System.Drawing.Size(300, 22)
        Me.cmsUserSelectAll.Text = "Select A&ll"
        '
        'cmsDeleteProfile
        '
        Me.cmsDeleteProfile.Name = "cmsDeleteProfile"
        Me.cmsDeleteProfile.Size = New System.Drawing.Size(300, 22)
        Me.cmsDeleteProfile.Text = "&Delete Profiles"
        '
        'cmdBackup
        '
        Me.cmdBackup.Name = "cmdBackup"
        Me.cmdBackup.Size = New System.Drawing.Size(300, 22)
        Me.cmdBackup.Text = "&Backup Profiles"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(297, 6)
        '
        'cmsProfileRefresh
        '
        Me.cmsProfileRefresh.Name = "cmsProfileRefresh"
        Me.cmsProfileRefresh.Size = New System.Drawing.Size(300, 22)
        Me.cmsProfileRefresh.Text = "&Refresh"
        '
        'cmsProfileSelectAll
        '
        Me.cmsProfileSelectAll.Name = "cmsProfileSelectAll"
        Me.cmsProfileSelectAll.Size = New System.Drawing.Size(300, 22)
        Me.cmsProfileSelectAll.Text = "Select A&ll"
        '
        'ilTreeView1
        '
        Me.ilTreeView1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ilTreeView1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ilTreeView1.TransparentColor = System.Drawing.Color.Transparent
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.mnuMain)
        Me.MainMenuStrip = Me.mnuMain
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PC Profile Manager"
        Me.cmsTreeView.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.TabPage19.ResumeLayout(False)
        Me.TabPage18.ResumeLayout(False)
        Me.TabPage17.ResumeLayout(False)
        Me.TabPage16.ResumeLayout(False)
        Me.TabPage15.ResumeLayout(False)
        Me.TabPage13.ResumeLayout(False)
        Me.TabPage12.ResumeLayout(False)
        Me.TabPage11.ResumeLayout(False)
        Me.TabPage10.ResumeLayout(False)
        Me.TabPage8.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents AddComputers As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents AddADUsers As System.Windows.Forms.ToolStripButton
    Friend WithEvents ilTreeView1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuComputers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddComputersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteComputers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUsers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddADUsers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteUsersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOperations As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuADOperations As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuComputerLastLogonTime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUserLastLogonTime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuComputerOperations As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPingComputers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GetComputerOSAndSNToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScanComputerProfilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuProfileOperations As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBackup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteProfile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents COMPUTER As System.Windows.Forms.ColumnHeader
    Friend WithEvents ADGROUP As System.Windows.Forms.ColumnHeader
    Friend WithEvents LASTADLOGON As System.Windows.Forms.ColumnHeader
    Friend WithEvents OPERATINGSYSTEM As System.Windows.Forms.ColumnHeader
    Friend WithEvents SERVICEPACK As System.Windows.Forms.ColumnHeader
    Friend WithEvents SERIALNUMBER As System.Windows.Forms.ColumnHeader
    Friend WithEvents TOTALPROFILES As System.Windows.Forms.ColumnHeader
    Friend WithEvents LASTSCAN As System.Windows.Forms.ColumnHeader
    Friend WithEvents ALIVE As System.Windows.Forms.ColumnHeader
    Friend WithEvents DATEADDED As System.Windows.Forms.ColumnHeader
    Friend WithEvents ADDMETHOD As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents mnuRemoteDesktop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuManage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemoteRegistry As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemoteReboot As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBackupRestoreOperations As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteBackup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuRestoreLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRestoreDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddLicenseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SynchPC As System.Windows.Forms.ToolStripButton
    Friend WithEvents SynchUsers As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteProfiles As System.Windows.Forms.ToolStripButton
    Friend WithEvents BackUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ColumnHeader18 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader19 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader20 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader21 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader22 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader23 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader24 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader25 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader26 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader27 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader28 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader29 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader30 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader31 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader32 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader33 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader34 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader35 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader36 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader37 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPage14 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage15 As System.Windows.Forms.TabPage
    Friend WithEvents ColumnHeader38 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader39 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader40 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader41 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader42 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader43 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader44 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader45 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader46 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader47 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader48 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPage16 As System.Windows.Forms.TabPage
    Friend WithEvents ColumnHeader49 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader50 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader51 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader52 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader53 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader54 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPage17 As System.Windows.Forms.TabPage
    Friend WithEvents ColumnHeader55 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader56 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader57 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader58 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader59 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader60 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader61 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader62 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader63 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader64 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader65 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPage18 As System.Windows.Forms.TabPage
    Friend WithEvents ColumnHeader66 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader67 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader68 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader69 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader70 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader71 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader72 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPage19 As System.Windows.Forms.TabPage
    Friend WithEvents ColumnHeader73 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader74 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader75 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader76 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader77 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader78 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader79 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmsTreeView As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsViewRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdViewSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsComputers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsAddComputers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsDeleteComputers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsPCLLT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsPing As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsPCInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsScanProfiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsRestore As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsUsers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsUserAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsUserDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsUserLLT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsUserRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsUserSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsProfiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsDeleteProfile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdBackup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsProfileRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsProfileSelectAll As System.Windows.Forms.ToolStripMenuItem

End Class
