''' <summary>The DC screen's main jobs: open, show, enter, save, edit, cancel, switch branch.</summary>
Public Class ScreenTests
    ''' <summary>
    ''' This is the seeded document that tests open through the link-document argument; its one line
    ''' is item 101 with quantity 30 for Alpha Stores.
    ''' </summary>
    Const StoredDc As String = "25/RT-MS/0001"

    ''' <summary>New, with the document date set and each line as item, cartons, loose.</summary>
    Friend Shared Sub NewDc(ByVal s As Screen, ByVal customer As String, ParamArray lines()() As String)
        s.Click("cmdNew")
        ' A fixed date keeps the expected "26" number prefix, and the posted-period case in
        ' SaveIsRefused, independent of the clock.
        s.Ctl(Of DateTimePicker)("vochdate").Value = #8/10/2026#
        s.Ctl(Of TextBox)("corrcode").Text = customer
        For Each line In lines
            s.Ctl(Of Button)("BAdd1").PerformClick()
            ' BAdd1 appends the new row at the end, hence Rows.Count - 1. The item goes in first
            ' because changing the item resets cartons and loose to zero.
            s.Type(s.Grid.Rows.Count - 1, "itemcode", line(0))
            s.Type(s.Grid.Rows.Count - 1, "qtyc", line(1))
            s.Type(s.Grid.Rows.Count - 1, "qtyp", line(2))
        Next
    End Sub

    <Fact>
    Public Sub OpensWithItsLists()
        ' With no link document the screen opens empty, and Edit stays off until a document is
        ' loaded.
        Using s As New Screen()
            Assert.Equal("Main Store", s.Ctl(Of ComboBox)("locadesc").Text)
            Assert.Equal(2, s.Ctl(Of ComboBox)("sunitdesc").Items.Count)
            Assert.Equal(2, s.Ctl(Of ComboBox)("sperdesc").Items.Count)
            Assert.Equal("", s.Text("vochno"))
            Assert.True(s.Enabled("cmdNew"))
            Assert.False(s.Enabled("cmdEdt"))
        End Using
    End Sub

    <Fact>
    Public Sub StoredDcOpensByLinkDoc()
        Using s As New Screen(StoredDc)
            Assert.Equal(StoredDc, s.Text("vochno"))
            Assert.Equal("Alpha Stores", s.Text("prtyname"))
            Assert.Equal("PO-77", s.Text("refno"))
            Assert.Equal("101", CStr(s.Grid.Rows(0).Cells("itemcode").Value))
            Assert.Equal("30", s.Text("tqty"))
            Assert.True(s.Enabled("cmdEdt"))
        End Using
    End Sub

    <Fact>
    Public Sub NewDcIsNumberedAndSaved()
        Using s As New Screen()
            ' Item 101 packs 12 to a carton and 102 packs 10, so 2x12+6=30 plus 1x10=10 gives 40.
            NewDc(s, "C002", {"101", "2", "6"}, {"102", "1", "0"})
            s.Ctl(Of TextBox)("refno").Text = "PO-9"
            Assert.Equal("40", s.Text("tqty"))
            s.Click("cmdSav")
            ' The timer records every dialog it answers or closes, so an empty list means the save
            ' raised no prompt or error.
            Assert.Empty(s.Seen)
            ' The 2026 date starts a new 26-prefixed series at 0001, separate from the seeded 25
            ' series.
            Assert.Equal("26/RT-MS/0001", s.Text("vochno"))
            Assert.Equal("Beta Traders", s.Text("prtyname"))
            Dim dc = "vochtype='DC' and vochno='26/RT-MS/0001'"
            Assert.Equal("PO-9", s.Query("select refno from glmast where " & dc).Rows(0)(0))
            ' Unit costs of 50 and 80 give 1500 and 800. The voucher posts their 2300 total as a
            ' debit to 5101 and a matching credit to 1301.
            Assert.Equal("101:30:1500|102:10:800", s.Rows("select itemcode,qty,costamnt from ictran where " & dc & " order by tranno"))
            Assert.Equal("1:B-T01:30|2:B-S01:10", s.Rows("select tranno,batchid,batchqty from icbatchtran where " & dc & " order by itemcode"))
            Assert.Equal("5101:2300:0|1301:0:2300", s.Rows("select acctcode,dramount,cramount from gltran where " & dc & " order by tranno"))
            Assert.True(s.Enabled("cmdEdt"))
        End Using
    End Sub

    <Fact>
    Public Sub EditKeepsTheNumberAndReplacesTheLines()
        Using s As New Screen(StoredDc)
            s.Click("cmdEdt")
            ' Only the cartons change, so 101 becomes 1x12 plus the stored 6 loose, which is 18.
            s.Type(0, "qtyc", "1")
            s.Ctl(Of Button)("BAdd1").PerformClick()
            s.Type(1, "itemcode", "103")
            s.Type(1, "qtyp", "3")
            s.Click("cmdSav")
            Assert.Empty(s.Seen)
            Assert.Equal(StoredDc, s.Text("vochno"))
            Dim dc = "vochtype='DC' and vochno='" & StoredDc & "'"
            Assert.Equal("101:18|103:3", s.Rows("select itemcode,qty from ictran where " & dc & " order by tranno"))
            Assert.Equal(2, s.Query("select * from icbatchtran where " & dc).Rows.Count)
            ' Editing rewrites the same header instead of adding a second DC voucher.
            Assert.Equal(1, s.Query("select * from glmast where vochtype='DC'").Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub DeletedLineStaysOutAfterAddRowAndSave()
        Using s As New Screen(StoredDc)
            s.Click("cmdEdt")
            s.Ctl(Of Button)("BAdd1").PerformClick()
            s.Type(1, "itemcode", "103")
            s.Type(1, "qtyp", "3")
            s.Click("cmdSav")
            s.Click("cmdEdt")
            ' Selecting row 1 makes BDel1 remove the 103 line that the previous save stored.
            s.Grid.CurrentCell = s.Grid.Rows(1).Cells("itemcode")
            s.Ctl(Of Button)("BDel1").PerformClick()
            Assert.Equal("30", s.Text("tqty"))
            s.Ctl(Of Button)("BAdd1").PerformClick()
            ' The fresh row must come up blank rather than refilled with the deleted line;
            ' appending "" turns a null cell into an empty string.
            Assert.Equal("", CStr(s.Grid.Rows(1).Cells("itemcode").Value & ""))
            s.Click("cmdSav")
            Assert.Empty(s.Seen)
            Assert.Equal("101:30", s.Rows("select itemcode,qty from ictran where vochtype='DC' and vochno='" & StoredDc & "' order by tranno"))
        End Using
    End Sub

    <Fact>
    Public Sub DeleteCancelsAndRebuildsItemStock()
        Using s As New Screen(StoredDc)
            ' The answers are queued before the click because both boxes are modal and are
            ' answered by the timer while the click runs. Their order matches the order in which
            ' the boxes appear.
            s.Reply("Yes") : s.Reply("OK")
            s.Click("cmdDel")
            Assert.Equal({"Are You Sure, Cancel this document ?", "Document Cancelled Seccessfully!"}, s.Seen)
            Dim dc = "vochtype='DC' and vochno='" & StoredDc & "'"
            Assert.Equal(1, s.Query("select iscancel from glmast where " & dc).Rows(0)(0))
            Assert.Equal(1, s.Query("select iscancel from ictran where " & dc).Rows(0)(0))
            ' Cancelling leaves a stock row for the document holding the reversed quantity, and
            ' removes its ledger lines.
            Assert.Equal(-30.0, s.Query("select stockqty from icitemstock where " & dc).Rows(0)(0))
            Assert.Equal(0, s.Query("select * from gltran where " & dc).Rows.Count)
            Assert.Equal("", s.Text("vochno"))
        End Using
    End Sub

    <Fact>
    Public Sub SaveAndCancelUseTheYearsTables()
        Using s As New Screen()
            ' Once the tables are renamed to their tagged names, the untagged names no longer
            ' exist. Setting sYearTag means the save and cancel pass only if they reach the tagged
            ' tables; icitemstock stays untagged.
            s.Exec("rename table glmast to glmast26, ictran to ictran26, icitems to icitems26, glaccts to glaccts26, gltran to gltran26, icbatchmast to icbatchmast26, icbatchtran to icbatchtran26")
            sYearTag = "26"
            NewDc(s, "C002", {"102", "1", "0"})
            s.Click("cmdSav")
            Assert.Empty(s.Seen)
            Dim dc = "vochtype='DC' and vochno='26/RT-MS/0001'"
            Assert.Equal("C002:Beta Traders", s.Rows("select corrcode,prtyname from glmast26 where " & dc))
            Assert.Equal("B-S01:10", s.Rows("select batchid,batchqty from icbatchtran26 where " & dc))
            s.Reply("Yes") : s.Reply("OK")
            s.Click("cmdDel")
            Assert.Equal("102:-10", s.Rows("select itemcode,stockqty from icitemstock where " & dc))
        End Using
    End Sub

    <Fact>
    Public Sub ItemCodeIsCheckedAndCartonsMakeTheQuantity()
        Using s As New Screen()
            NewDc(s, "C001")
            s.Ctl(Of Button)("BAdd1").PerformClick()
            s.Type(0, "itemcode", "104")
            ' An unknown code is reported in the status bar rather than in a dialog.
            Assert.Equal("Invalid Code, please enter a valid one!", s.Message)
            s.Type(0, "itemcode", "101")
            Assert.Equal("Tea 200g", s.Grid.Rows(0).Cells("itemdesc").Value)
            Assert.Equal("210", s.Text("stockqty"))
            s.Type(0, "qtyc", "3")
            s.Type(0, "qtyp", "5")
            ' 3 cartons of 12 plus 5 loose make 41.
            Assert.Equal(41.0, CDbl(s.Grid.Rows(0).Cells("qty").Value))
            Assert.Equal("41", s.Text("tqty"))
            ' Changing the item clears cartons, loose, the line quantity and the total.
            s.Type(0, "itemcode", "102")
            Assert.Equal("0:0:0:0", String.Join(":", s.Grid.Rows(0).Cells("qtyc").Value, s.Grid.Rows(0).Cells("qtyp").Value, s.Grid.Rows(0).Cells("qty").Value, s.Text("tqty")))
            s.Type(0, "itemcode", "101")
            s.Type(0, "qtyc", "3")
            s.Type(0, "qtyp", "5")
            s.Ctl(Of Button)("BDel1").PerformClick()
            Assert.Equal("0", s.Text("tqty"))

            s.Ctl(Of Button)("BAdd1").PerformClick()
            ' A "?" in the item cell opens the modal lookup list, so the answer is queued first.
            s.Pick("itemcode", "102")
            s.Type(0, "itemcode", "?")
            Assert.Equal("102 Sugar 1kg", s.Grid.Rows(0).Cells("itemcode").Value & " " & s.Grid.Rows(0).Cells("itemdesc").Value)
            ' This is the screen point of the h_itemcode cell in row 0. The click lands 5 pixels
            ' inside it, so a real mouse press opens the lookup.
            Dim p = s.Grid.PointToScreen(s.Grid.GetCellDisplayRectangle(s.Grid.Columns("h_itemcode").Index, 0, False).Location)
            s.Pick("itemcode", "103")
            s.XInput("mousemove " & (p.X + 5) & " " & (p.Y + 5) & " click 1")
            Assert.Equal("103 Rice 5kg", s.Grid.Rows(0).Cells("itemcode").Value & " " & s.Grid.Rows(0).Cells("itemdesc").Value)
        End Using
    End Sub

    <Fact>
    Public Sub SwitchBranchReloadsUnderTheChosenBranch()
        Using s As New Screen(StoredDc)
            ' The branch choice is queued ahead of the click, which opens a modal branch list.
            s.Pick("brancode", "2")
            s.Click("cmdSwBranch")
            Assert.Equal("2", s.Text("brancode"))
            Assert.Equal("", s.Text("prtyname"))
            Assert.Equal(0, s.Grid.Rows.Count)
            Assert.False(s.Enabled("cmdEdt"))
        End Using
    End Sub

    ''' <summary>
    ''' Each row sets up one reason for refusal: zero quantity, no party, a posted period covering
    ''' the document date, a system check date, or 30 cartons (360 units of 101) against 210 in
    ''' stock with stock checking on.
    ''' </summary>
    <Theory>
    <InlineData("", "C001", "0", "", "Quantity not exist, Document cannot be Saved!")>
    <InlineData("", "", "2", "", "Invalid Party Code, Document cannot be Saved!")>
    <InlineData("update adposting set postdate='20260810'", "C001", "2", "", "Cannot enter transactions in Posted Period")>
    <InlineData("update adsetup set systchck='20260810'", "C001", "2", "", "Contact System Administrator, there is a technical issue!")>
    <InlineData("", "C001", "30", "1", "Item : 101 -- has InSufficient Stock in balance -- cannot proceed!")>
    Public Sub SaveIsRefused(ByVal setup As String, ByVal customer As String, ByVal cartons As String, ByVal stockCheck As String, ByVal message As String)
        Using s As New Screen()
            If setup <> "" Then s.Exec(setup)
            ' This is set after the Screen is built, because its constructor resets sStockCheck to
            ' 0.
            sStockCheck = Val(stockCheck)
            NewDc(s, customer, {"101", cartons, "0"})
            s.Click("cmdSav")
            ' Exactly one dialog, the refusal, must appear.
            Assert.Equal({message}, s.Seen)
        End Using
    End Sub
End Class
