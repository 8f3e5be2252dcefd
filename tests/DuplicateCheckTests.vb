Imports System.IO
Imports Xunit

Public Class DuplicateCheckTests
    Inherits ProgramFolder

    <Fact>
    Public Sub Computers_already_in_MACHINES_are_dropped_from_Load_cfg()
        AddRow("MACHINES", "PC1")
        File.WriteAllLines(Path.Combine(Dir, "Load.cfg"), {"PC1;PCPM.TEST/Sales/PC1;SALES;1/1/2026", "PC2;PCPM.TEST/Sales/PC2;SALES;1/1/2026"})
        Dim shown As WPMDBDup.Outputform = Nothing
        Using New Dialogs().On(Of WPMDBDup.Outputform)(Sub(f)
                                                         shown = f
                                                         f.Close()
                                                     End Sub)
            Call New WPMDBDup.WMPDBChkDup().Check_For_Duplicates("MACHINES")
        End Using
        Assert.Equal({"PC2;PCPM.TEST/SALES/PC2;SALES;1/1/2026"}, File.ReadAllLines(Path.Combine(Dir, "Load.cfg")))
        Assert.Equal({"PC1"}, shown.ListBox2.Items.Cast(Of String))
        Assert.True(File.Exists(Path.Combine(Dir, "complete.flg")))
    End Sub

End Class
