#Region " Option Statements "

Option Strict On
Option Explicit On

#End Region

#Region " Imports "

Imports ZALNEBEX.SharedClass
Imports ZALNEBEX.CProfileRs
Imports ZALNEBEX.CDBKeyWordsRS
Imports ZALNEBEX.CProfileBackUPRS

Imports ADODB.CursorTypeEnum
Imports ADODB.LockTypeEnum

#End Region

#Region " Main Form "

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Controls "

    ''' <summary>
    ''' Declaring ListView2 WithEvents lets any method in this partial class that names it in a
    ''' Handles clause receive its events. Assigning a different ListView to the field moves those
    ''' subscriptions to the new control, and setting it to Nothing detaches them. Friend access
    ''' lets other code in the same assembly reach the control directly.
    ''' </summary>
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    ''' <summary>
    ''' Each column header has its own field so code can refer to a specific column by name. A
    ''' ColumnHeader's position in its ListView comes from the order it is added to that view's
    ''' Columns collection, not from the order of these declarations.
    ''' </summary>
    Friend WithEvents COMPUTERNAME As System.Windows.Forms.ColumnHeader
    Friend WithEvents LASTPCLOGON As System.Windows.Forms.ColumnHeader
    Friend WithEvents OS As System.Windows.Forms.ColumnHeader
    Friend WithEvents SP As System.Windows.Forms.ColumnHeader
    Friend WithEvents SN As System.Windows.Forms.ColumnHeader
    Friend WithEvents PROFILECOUNT As System.Windows.Forms.ColumnHeader
    Friend WithEvents LASTPCSCAN As System.Windows.Forms.ColumnHeader
    Friend WithEvents ACCESSIBLE As System.Windows.Forms.ColumnHeader
    Friend WithEvents DATEPCADDED As System.Windows.Forms.ColumnHeader
    Friend WithEvents METHOD As System.Windows.Forms.ColumnHeader
    Friend WithEvents ADLOCATION As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' Each ToolStripButton is declared WithEvents so a Click handler bound through Handles follows
    ''' whatever button the field holds. While the field is Nothing, no such handler can fire.
    ''' </summary>
    Friend WithEvents DeleteComputers As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteADUsers As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ComputerLastLogon As System.Windows.Forms.ToolStripButton
    Friend WithEvents UserLastLogon As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' TabPage numbers do not follow display order, since TabPage7 and TabPage8 come before
    ''' TabPage9 through TabPage13. A page appears at the index where it is added to its
    ''' TabControl's TabPages.
    ''' </summary>
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents ListView4 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PingComputers As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' These menu items are declared WithEvents like the toolbar buttons, so Click handlers attach
    ''' through Handles clauses on these field names.
    ''' </summary>
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectAll As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Despite its name, ToolStripMenuItem6 is typed as a ToolStripSeparator, so it is a divider
    ''' and not a selectable menu command.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PCInfo As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ScanProfiles As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage11 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage12 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage13 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage10 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' The headers declared after ListView3 have upper-case descriptive names, while those near
    ''' ListView4 and ListView5 are numbered ColumnHeaderN.
    ''' </summary>
    Friend WithEvents ListView3 As System.Windows.Forms.ListView
    Friend WithEvents PCNAME As System.Windows.Forms.ColumnHeader
    Friend WithEvents PROFILENAME As System.Windows.Forms.ColumnHeader
    Friend WithEvents PROFILEPATH As System.Windows.Forms.ColumnHeader
    Friend WithEvents PROFILETYPE As System.Windows.Forms.ColumnHeader
    Friend WithEvents USERTYPE As System.Windows.Forms.ColumnHeader
    Friend WithEvents USERNAME As System.Windows.Forms.ColumnHeader
    Friend WithEvents FULLNAME As System.Windows.Forms.ColumnHeader
    Friend WithEvents LASTACCESS As System.Windows.Forms.ColumnHeader
    Friend WithEvents COMMENTS As System.Windows.Forms.ColumnHeader
    Friend WithEvents SCANNED As System.Windows.Forms.ColumnHeader
    Friend WithEvents PROFILESIZE As System.Windows.Forms.ColumnHeader
    Friend WithEvents ListView5 As System.Windows.Forms.ListView
    ''' <summary>
    ''' The numbering skips 12, so there is no ColumnHeader12 field, and any reference to that name
    ''' will not compile.
    ''' </summary>
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader17 As System.Windows.Forms.ColumnHeader

#End Region

End Class

#End Region
