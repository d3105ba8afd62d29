' The shipping-address dialog opened from the main window as a customer screen opens it.
Imports CustomClass
Imports CustomClass.CustomModule

''' <summary>
''' The zones are inserted before each test and deleted after it, as xUnit builds a new instance per
''' test.
''' </summary>
Public Class ShipAddressTests
    Implements IDisposable

    ' Zones of their own: two active ones sharing "T9-Z", one inactive.
    Sub New()
        ' Clears zones left by an interrupted run before inserting the same ids.
        Dispose()
        UI.Sql("INSERT INTO ame_mt_del_zone VALUES ('T9-Z1', 'T9 North', 0), ('T9-Z2', 'T9 South', 0), ('T9-Z3', 'T9 Old', 1)")
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        ' LIKE 'T9-%' removes all three zones.
        UI.Delete("T9-%", "ame_mt_del_zone")
    End Sub

    Private Shared Sub Enter(box As TextBox)
        ' ChrW(13) is the Enter key; calling OnKeyPress runs the KeyPress handlers the dialog
        ' wired.
        UI.Raise(box, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
    End Sub

    ' Runs the steps on the next address dialog; a dialog the steps left open is cancelled.
    Private Shared Sub Drive(steps As Action(Of MT.MT_SHIP_ADDR))
        ' Only queues; the dialog opens later through Open() or ShowDialog, and cancelling one
        ' left open ends its modal loop.
        UI.OnDialog(Of MT.MT_SHIP_ADDR)(Sub(d)
            Try
                steps(d)
            Finally
                If d.DialogResult = DialogResult.None Then d.B_CANCEL.PerformClick()
            End Try
        End Sub)
    End Sub

    Private Shared Sub Open()
        UI.Click(F, "M_SHIP_ADDR")
    End Sub

    Private Shared ReadOnly Property Ship As DataTable
        Get
            ' The main window's table where accepted addresses go; tests read it and seed rows
            ' into it.
            Return CType(F, MAIN_MENU).DT_SHIP
        End Get
    End Property

    <Fact>
    Sub TypedAddressIsKeptAndItsNameThenRefused()
        UI.Run(Sub()
            UI.Start()
            Drive(Sub(d)
                Dim parts = {d.T_ADDR_1, d.T_ADDR_2, d.T_ADDR_3, d.T_ADDR_4, d.T_ADDR_5, d.T_ADDR_6, d.T_ADDR_7}
                Dim words = {"12", "Main St", "Green", "Riverside", "Lakeview", "North", "Land"}
                For i = 0 To 6
                    parts(i).Text = words(i)
                    UI.Raise(parts(i), "OnKeyUp", New KeyEventArgs(Keys.D))
                    ' Each key-up rebuilds T_ADDR from all seven parts joined by spaces, empty
                    ' parts included: after i = 1 it is "12 Main St" followed by five spaces.
                    Assert.Equal(String.Join(" ", words.Take(i + 1).Concat(Enumerable.Repeat("", 6 - i))), d.T_ADDR.Text)
                Next
                d.T_ADDR_NAME.Text = "T9 Home"
                UI.Ctl(Of TextBox)(d, "T_DEL_ZONE").Text = "t9-z1"
                ' Enter in the name box accepts the dialog as OK does; the lower-case zone "t9-z1"
                ' is accepted and kept as typed.
                Enter(d.T_ADDR_NAME)
                Assert.Equal(DialogResult.OK, d.DialogResult)
            End Sub)
            Open()
            Assert.Empty(UI.Messages)
            Assert.Equal({"T9 Home", "12 Main St Green Riverside Lakeview North Land", "t9-z1"}, Ship.Rows(0).ItemArray.Skip(1))

            ' The next address may not take the same name, in any case.
            Drive(Sub(d)
                ' The name is refused despite the spaces and case; the message shows it trimmed.
                d.T_ADDR_NAME.Text = " t9 HOME "
                d.B_OK.PerformClick()
            End Sub)
            Open()
            Assert.Equal({"The shipping address t9 HOME is already used."}, UI.Messages)
            Assert.Equal(1, Ship.Rows.Count)
        End Sub)
    End Sub

    <Fact>
    Sub OkRefusesBlankOrUsedNamesAndUnknownOrInactiveZones()
        UI.Run(Sub()
            UI.Start()
            ' Columns: id, name, address, zone.
            Ship.Rows.Add(1, "T9 Office", "1 First St", "")
            Drive(Sub(d)
                ' Enter with a blank name gives the first refusal.
                Enter(d.T_ADDR_3)
                d.T_ADDR_NAME.Text = "T9 OFFICE"
                d.B_OK.PerformClick()
                d.T_ADDR_NAME.Text = "T9 Depot"
                ' T9-Q does not exist and T9-Z3 is inactive; both get the same message.
                For Each zone In {"T9-Q", "T9-Z3"}
                    UI.Ctl(Of TextBox)(d, "T_DEL_ZONE").Text = zone
                    d.B_OK.PerformClick()
                Next
                Assert.Equal(DialogResult.None, d.DialogResult)
            End Sub)
            Open()
            Assert.Equal({"The Shipping Address Name is blank. Operation not allowed!",
                          "The shipping address T9 OFFICE is already used.",
                          "The Delivery Zone T9-Q does not exist.",
                          "The Delivery Zone T9-Z3 does not exist."}, UI.Messages)
            Assert.Equal(1, Ship.Rows.Count)

            ' Editing an address: its own name is not counted, another's is.
            Ship.Rows.Add(2, "T9 Home", "", "")
            For Each name In {"t9 home", "T9 Office"}
                Dim result As DialogResult
                ' In edit mode the dialog checks names against DT_SHIP, and T_ADDR_NAME starts as
                ' the edited address's own name.
                Using frm As New MT.MT_SHIP_ADDR With {.AddedMode = False, .DT_SHIP = Ship}
                    frm.T_ADDR_NAME.Text = "T9 Home"
                    Drive(Sub(d)
                        d.T_ADDR_NAME.Text = name
                        d.B_OK.PerformClick()
                    End Sub)
                    result = frm.ShowDialog()
                End Using
                ' "t9 home" differs from its own name only in case and is accepted; "T9 Office"
                ' belongs to row 1, so it is refused and Drive cancels.
                Assert.Equal(If(name = "t9 home", DialogResult.OK, DialogResult.Cancel), result)
            Next
            Assert.Equal("The shipping address T9 Office is already used.", UI.Messages.Last())
            ' No dialog handler threw.
            Assert.Null(UI.Failure)
        End Sub)
    End Sub

    <Fact>
    Sub ZoneLookUpFillsTheBox()
        UI.Run(Sub()
            UI.Start()
            Dim listed As String() = Nothing, found As New List(Of String)
            Drive(Sub(d)
                Dim zone = UI.Ctl(Of TextBox)(d, "T_DEL_ZONE")
                ' The look-up dialog lists the active zones matching the box; a double-click takes one.
                zone.Text = "T9-Z"
                UI.OnDialog(Of DIALOG)(Sub(g)
                    listed = UI.Col(g.dgv)
                    ' Double-clicks T9-Z2 wherever the look-up lists it.
                    Dim row = Array.IndexOf(listed, "T9-Z2")
                    UI.DoubleClick(g.dgv, row)
                End Sub)
                UI.Click(d, "B_DEL_ZONE")
                found.Add(zone.Text)

                ' Enter in the box: no match warns, one match is taken at once, several wait for a pick.
                zone.Text = "T9-NONE"
                Enter(zone)
                found.Add(zone.Text)
                zone.Text = "T9-Z1"
                Enter(zone)
                found.Add(zone.Text)
                Assert.Null(d.Controls("SHOW"))
                ' Two zones match, so a SHOW pop-up lists both; double-clicking row 1 takes T9-Z2
                ' and removes the pop-up.
                zone.Text = "T9-Z"
                Enter(zone)
                Dim pop = CType(d.Controls("SHOW"), SHOW)
                Assert.Equal({"T9-Z1", "T9-Z2"}, UI.Col(pop.DGV))
                UI.DoubleClick(pop.DGV, 1)
                found.Add(zone.Text)
                Assert.Null(d.Controls("SHOW"))
            End Sub)
            Open()
            Assert.Equal({"T9-Z1", "T9-Z2"}, listed)
            Assert.Equal({"T9-Z2", "T9-NONE", "T9-Z1", "T9-Z2"}, found)
            Assert.Equal({"No record found."}, UI.Messages)
        End Sub)
    End Sub

End Class
