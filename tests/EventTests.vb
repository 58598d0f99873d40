''' <summary>The toolbar and lookup handlers: Close, Undo, Find, Previous/Next, customer, Pick-Quote, grid click.</summary>
Public Class EventTests
    ''' <summary>
    ''' A DC number the tests expect to be stored already; several of them open it directly or look
    ''' it up with Find.
    ''' </summary>
    Const StoredDc As String = "25/RT-MS/0001"

    <Fact>
    Public Sub CloseClosesTheScreen()
        Using s As New Screen()
            s.Click("cmdExt")
            Assert.False(s.Form.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub UndoLeavesANewOrAnEditedDocumentUnsaved()
        ' Undo after editing a stored DC drops the typed quantity of 5, so the total stays at 30,
        ' and it brings Edit back while Save is turned off.
        Using s As New Screen(StoredDc)
            s.Click("cmdEdt")
            s.Type(0, "qtyc", "5")
            s.Click("cmdRev")
            Assert.Equal(StoredDc, s.Text("vochno"))
            Assert.Equal("30", s.Text("tqty"))
            Assert.True(s.Enabled("cmdEdt") And Not s.Enabled("cmdSav"))

            ' A new DC that was never saved is undone to an empty screen with no lines. The single
            ' DC row left in glmast shows that Undo wrote nothing.
            ScreenTests.NewDc(s, "C002", {"102", "1", "0"})
            s.Click("cmdRev")
            Assert.Equal("", s.Text("vochno"))
            Assert.Equal("", s.Text("corrcode"))
            Assert.Equal(0, s.Grid.Rows.Count)
            Assert.True(s.Enabled("cmdNew") And Not s.Enabled("cmdSav") And Not s.Enabled("cmdEdt"))
            Assert.Equal(1, s.Query("select * from glmast where vochtype='DC'").Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub FindShowsTheChosenDocument()
        Using s As New Screen()
            s.Pick("vochno", StoredDc)
            s.Click("cmdFind")
            Assert.Equal(StoredDc, s.Text("vochno"))
            Assert.Equal("Alpha Stores", s.Text("prtyname"))
            ' Finding with an empty pick keeps the document that is already shown.
            s.Pick("vochno", "")
            s.Click("cmdFind")
            Assert.Equal(StoredDc, s.Text("vochno"))
            ' Once iscancel is cleared on every glmast row, the next Find of the stored DC is
            ' expected to leave Edit enabled.
            s.Exec("update glmast set iscancel=null")
            s.Pick("vochno", StoredDc)
            s.Click("cmdFind")
            Assert.True(s.Enabled("cmdEdt"))
        End Using
    End Sub

    <Fact>
    Public Sub PreviousAndNextStopAtTheEnds()
        Using s As New Screen()
            ' Adds two more branch-1 DCs, one branch-2 DC and one SQ. In the expected steps, 0004
            ' and 0005 never appear.
            s.Exec("insert into glmast (brancode,vochtype,vochno,vochdate) values (1,'DC','25/RT-MS/0002','2025-08-06'),(1,'DC','25/RT-MS/0003','2025-08-07'),(2,'DC','25/RT-MS/0004','2025-08-07'),(1,'SQ','25/RT-MS/0005','2025-08-07')")
            Dim steps As New List(Of String)
            For Each button In {"cmdPrev", "cmdNext", "cmdNew", "cmdRev", "cmdNext", "cmdNext", "cmdPrev", "cmdPrev"}
                s.Click(button)
                steps.Add(s.Text("vochno"))
            Next
            ' Previous from an empty screen goes to the last DC (0003), and Next at the end stays
            ' there. New shows **NEW** and Undo clears it. Next from empty then goes to 0001 and
            ' on to 0002. Previous returns to 0001 and stops there.
            Assert.Equal({"25/RT-MS/0003", "25/RT-MS/0003", "**NEW**", "", "25/RT-MS/0001", "25/RT-MS/0002", "25/RT-MS/0001", "25/RT-MS/0001"}, steps)
        End Using
    End Sub

    <Fact>
    Public Sub CustomerIsPickedByButtonAndByF2()
        Using s As New Screen()
            ScreenTests.NewDc(s, "")
            s.Pick("corrcode", "C002")
            s.Ctl(Of Button)("h_corrcode").PerformClick()
            Assert.Equal("C002 Beta Traders 0300-2222222", s.Text("corrcode") & " " & s.Text("prtyname") & " " & s.Text("telno"))
            ' Focus has to be on corrcode for the F2 key to open the customer lookup.
            s.Ctl(Of TextBox)("corrcode").Focus()
            s.Pick("corrcode", "C003")
            s.XInput("key F2")
            Assert.Equal("C003 Gamma Mart", s.Text("corrcode") & " " & s.Text("prtyname"))
        End Using
    End Sub

    <Fact>
    Public Sub QuoteBasedDcIsSavedWithTheQuoteAndTheCustomerLocked()
        Using s As New Screen()
            ScreenTests.NewDc(s, "")
            s.Pick("squoteno", "SQ-0001")
            ' Picking the quote fills in its customer and salesperson, and then the customer field
            ' and its buttons and the salesperson list are locked.
            s.Ctl(Of Button)("pickQuote").PerformClick()
            Assert.Equal("SQ-0001 C003 Gamma Mart Bina Rao", s.Text("squoteno") & " " & s.Text("corrcode") & " " & s.Text("prtyname") & " " & s.Text("sperdesc"))
            Assert.True(s.Ctl(Of TextBox)("corrcode").ReadOnly)
            Assert.False(s.Ctl(Of Button)("h_corrcode").Enabled Or s.Ctl(Of Button)("BAdd1").Enabled Or s.Ctl(Of ComboBox)("sperdesc").Enabled)
            s.Type(0, "qtyc", "2")
            s.Type(1, "qtyp", "4")
            ' Seen is emptied so that the empty check covers only what Save adds to it.
            s.Seen.Clear()
            s.Click("cmdSav")
            Assert.Empty(s.Seen)
            Dim dc = "vochtype='DC' and vochno='" & s.Text("vochno") & "'"
            Assert.Equal("SQ-0001:C003:S02", s.Rows("select squoteno,corrcode,spercode from glmast where " & dc))
            Assert.Equal("101:SQ-0001:60:24|102:SQ-0001:20:4", s.Rows("select itemcode,sqtno,sqtqty,qty from ictran where " & dc & " order by tranno"))
        End Using
    End Sub

    <Fact>
    Public Sub ClickingALineShowsItsItemAndStock()
        Using s As New Screen()
            ScreenTests.NewDc(s, "C001", {"101", "1", "0"}, {"103", "1", "0"})
            Dim g = s.Grid
            ' The itemdesc cell of row 0 is turned into screen coordinates. The click lands 5
            ' pixels inside that cell and is sent as mouse input through XInput.
            Dim p = g.PointToScreen(g.GetCellDisplayRectangle(g.Columns("itemdesc").Index, 0, False).Location)
            s.XInput("mousemove " & (p.X + 5) & " " & (p.Y + 5) & " click 1")
            Assert.Equal("101 Tea 200g 210", s.Text("itemcode") & " " & s.Text("itemdesc") & " " & s.Text("stockqty"))
            Assert.Equal("Main Store", s.Ctl(Of DataGridView)("GridStock").Rows(0).Cells("StoreName").Value)
        End Using
    End Sub
End Class
