' Export and Import on the Item Master (IE.SYS_IE), on items of its own ('T7-' ids).
Imports System.IO
Imports CustomClass.CustomModule

Public Class ImportExportTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh GUID in "N" format (32 hex digits, no hyphens) gives each test instance its own
    ''' folder, so two runs never read or overwrite each other's CSV files.
    ''' </summary>
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "t7-" & Guid.NewGuid().ToString("N"))

    Sub New()
        ' The cleanup runs before the folder is made as well as in Dispose, so T7 items left by an
        ' interrupted run cannot enter the exported row count or the final Items() comparison.
        Clean()
        Directory.CreateDirectory(Folder)
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        Clean()
        ' The delete is recursive (True) because the export writes items.csv inside the folder.
        Directory.Delete(Folder, True)
    End Sub

    Private Shared Sub Clean()
        UI.Delete("T7-%", "sm_ite")
    End Sub

    ' Clicks the menu and works its dialog as a user: "..." opens Mono's file dialog (a managed form), where the
    ' file name is typed and Save/Open pressed; then Export/Import, then Close.
    Private Shared Sub Through(menu As ToolStripMenuItem, file As String, button As String)
        ' The handler is queued before the menu click because the click shows SYS_IE modally and
        ' only returns when it closes; Finally closes it even when the path assertion fails, so
        ' the click can return.
        UI.OnDialog(Of IE.SYS_IE)(Sub(d)
            Try
                UI.Click(d, "B_PATH")
                Assert.Equal(file, d.T_PATH.Text)
                d.B_OK.PerformClick()
            Finally
                d.Close()
            End Try
        End Sub)
        UI.OnFileDialog(file, button)
        menu.PerformClick()
    End Sub

    Private Shared Function Items() As String()
        ' COALESCE turns each NULL into '-' because CONCAT_WS skips NULL arguments, which would
        ' shift the fields; the untouched T7-I2 would read "T7-I2|Nut|-|-|1|-|-".
        Return UI.Col("SELECT CONCAT_WS('|', var_id, var_name, COALESCE(var_groupid, '-'), COALESCE(var_uomid, '-'), tin_inactive, COALESCE(var_prefix, '-'), COALESCE(int_typ_det, '-')) FROM sm_ite WHERE var_id LIKE 'T7-%' ORDER BY var_id")
    End Function

    <Fact>
    Sub ExportedItemsComeBackChangedAndAdded()
        UI.Sql("INSERT INTO sm_ite (var_id, var_name, var_groupid, var_uomid, tin_inactive, var_prefix, int_typ_det) VALUES " &
               "('T7-I1', 'Bolt, M6 ""zinc""', 'GRO-01', 'PCS', 0, 'MT-ITE-MAIN', 11), ('T7-I2', 'Nut', NULL, NULL, 1, NULL, NULL)")
        Dim file = Path.Combine(Folder, "items.csv")
        UI.Run(Sub()
            Dim ite = UI.ItemMaster()
            Through(ite.M_EXPORT, file, "Save")
            ' The count covers the whole table, not only T7 rows, because every sm_ite row is
            ' expected in the export.
            Dim count = CInt(UI.Scalar("SELECT COUNT(*) FROM sm_ite"))
            Assert.Equal({count & " row(s) exported."}, UI.Messages)

            Dim lines = IO.File.ReadAllLines(file).ToList()
            Assert.Equal("var_id,var_name,var_groupid,var_uomid,tin_inactive,var_prefix,int_typ_det", lines(0))
            Dim i = lines.IndexOf("T7-I2,Nut,,,1,,")
            ' A name holding a comma and quotes is quoted, with its inner quotes doubled: Bolt, M6
            ' "zinc" becomes "Bolt, M6 ""zinc""".
            Assert.Contains("T7-I1,""Bolt, M6 """"zinc"""""",GRO-01,PCS,0,MT-ITE-MAIN,11", lines)
            ' The edited line changes the name, group, unit, inactive flag and type, and the added
            ' line is a new item, so the import reports every exported row plus one.
            lines(i) = "T7-I2,""Nut, M6"",GRO-01,PCS,0,,12"
            lines.Add("T7-I3,Washer,,BOX,0,,")
            IO.File.WriteAllLines(file, lines)

            Through(ite.M_IMPORT, file, "Open")
            Assert.Equal(count + 1 & " row(s) imported.", UI.Messages.Last())
        End Sub)
        Assert.Equal({"T7-I1|Bolt, M6 ""zinc""|GRO-01|PCS|0|MT-ITE-MAIN|11", "T7-I2|Nut, M6|GRO-01|PCS|0|-|12", "T7-I3|Washer|-|BOX|0|-|-"}, Items())
    End Sub

    <Fact>
    Sub WrongFileOrMissingRightIsRefused()
        Dim file = Path.Combine(Folder, "other.csv")
        IO.File.WriteAllLines(file, {"id,name", "T7-X1,Bad"})
        ' The user id is kept here and restored in Finally, so a failing assertion cannot leave
        ' later tests running as T7-NOBODY.
        Dim own = UID
        UI.Run(Sub()
            Dim ite = UI.ItemMaster()
            Through(ite.M_IMPORT, file, "Open")
            Assert.Equal({"The file does not hold the columns var_id, var_name, var_groupid, var_uomid, tin_inactive, var_prefix, int_typ_det."}, UI.Messages)

            ' A user without the rights is told, and no dialog opens.
            Dim opened = False
            UI.OnDialog(Of IE.SYS_IE)(Sub(d)
                opened = True
                d.Close()
            End Sub)
            UID = "T7-NOBODY"
            Try
                ite.M_IMPORT.PerformClick()
                ite.M_EXPORT.PerformClick()
            Finally
                UID = own
            End Try
            ' Skip(1) passes over the column message above; the two refusals follow in click
            ' order, import before export.
            Assert.Equal({"You do not have the SYS_IMPORT permission on MT_ITE_MAIN.", "You do not have the SYS_EXPORT permission on MT_ITE_MAIN."}, UI.Messages.Skip(1))
            Assert.False(opened)
        End Sub)
        ' No T7 row exists afterwards, so the refused file wrote nothing.
        Assert.Empty(Items())
    End Sub

End Class
