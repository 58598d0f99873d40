' Manages the item-entry grid of a stock document form, looking up each item code in the item
' master and showing the stock available for it. When a code is picked or edited, the grid row and
' the header fields are filled from `icitems`. `ShowStock` then loads per-store stock into
' `GridStock` and sets `stockqty`, and the row turns pink when its quantity is more than that
' stock. Quantity edits rebuild `qty` from cases, pack size and pieces, and `RefrTotal` re-sums
' the grid into `tqty`. Every grid handler checks `AddMode` first, and all of them share `mQuery`,
' the message fields and `stockqty`, so `ShowStock` must run before each colour test.
Partial Public Class OEUpdtDC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by `RefrTotal` to the number of grid rows, counted on each recalculation.
    ''' </summary>
    Private mtranno As Integer

    ''' <summary>
    ''' Runs only in add mode, and only when the clicked column is named `H_ITEMCODE`. It opens item
    ''' help and then repeats the lookup, stock display and colour test that `CellEndEdit` performs
    ''' for the `itemcode` column. Unlike that handler, its query does not exclude inactive items,
    ''' and it leaves `qty`, `qtyc` and `qtyp` as they are.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If AddMode >= 1 Then
            With DataGridView1
                If .Rows.Count >= 1 Then
                    If UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "H_ITEMCODE" Then
                        Dim res As String = HelpShow("itemcode", Me.Name, "", "itemcode", "")
                        ' A blank help result keeps the cell's current code. Appending `""` turns
                        ' a `Nothing` value into an empty string.
                        DataGridView1.CurrentRow.Cells("itemcode").Value = If(Len(Trim(res)) > 0, res, DataGridView1.CurrentRow.Cells("itemcode").Value & "")
                        mQuery = "Select * from icitems" & sYearTag & " "
                        mQuery = mQuery & "where (iscancel is null or iscancel<=0) "
                        ' `Val` turns non-numeric text into 0, so a code such as `abc` is looked
                        ' up as item 0.
                        mQuery = mQuery & "and itemcode=" & Val(DataGridView1.CurrentRow.Cells("itemcode").Value) & " "

                        Dim dt As DataTable = getdata(dsnCompType, dsnCompStr, mQuery)
                        ' The message is reset to a single space before each lookup, so an earlier
                        ' error does not linger after a valid code.
                        mErrMessage = " "
                        If dt.Rows.Count <= 0 Then
                            ' An empty code cell finds no item but raises no error; only a
                            ' non-blank unmatched code beeps.
                            If Len(Trim(DataGridView1.CurrentRow.Cells("itemcode").Value)) > 0 Then
                                mErrMessage = "Invalid Code, please enter a valid one!"
                                .CurrentCell.Selected = True
                                Beep()
                            End If
                        Else
                            If IsDBNull(dt.Rows(0).Item("itemcode")) Then
                                ' A null code in the last grid row is not reported, so the row
                                ' still being started gives no error.
                                If Len(Trim(DataGridView1.CurrentRow.Cells("itemcode").Value)) > 0 And Not e.RowIndex = .Rows.Count - 1 Then
                                    mErrMessage = "Invalid Code, please enter a valid one!"
                                    .CurrentCell.Selected = True
                                    Beep()
                                End If
                            Else
                                If IsDBNull(dt.Rows(0).Item("itemdesc")) Then
                                Else
                                    itemdesc.Text = Trim(dt.Rows(0).Item("itemdesc"))
                                    DataGridView1.CurrentRow.Cells("itemdesc").Value = Trim(dt.Rows(0).Item("itemdesc"))
                                End If

                                If IsDBNull(dt.Rows(0).Item("packsize")) Then
                                Else
                                    packsize.Text = Val(dt.Rows(0).Item("packsize"))
                                    DataGridView1.CurrentRow.Cells("packsize").Value = Val(dt.Rows(0).Item("packsize"))
                                End If

                                If IsDBNull(dt.Rows(0).Item("pkngunit")) Then
                                Else
                                    pkngunit.Text = Trim(dt.Rows(0).Item("pkngunit"))
                                    DataGridView1.CurrentRow.Cells("pkngunit").Value = Trim(dt.Rows(0).Item("pkngunit"))
                                End If

                                If IsDBNull(dt.Rows(0).Item("measunit")) Then
                                Else
                                    measunit.Text = Trim(dt.Rows(0).Item("measunit"))
                                    DataGridView1.CurrentRow.Cells("measunit").Value = Trim(dt.Rows(0).Item("measunit"))
                                End If

                            End If

                        End If

                        ' The row's code and description are copied into the header fields because
                        ' `ShowStock` reads `itemcode.Text`. It must run here so that `stockqty`
                        ' belongs to this item before the colour test below.
                        If AddMode >= 1 Then

                            If IsDBNull(DataGridView1.CurrentRow.Cells("itemcode").Value) Then
                                itemcode.Text = 0
                            Else
                                itemcode.Text = Val(DataGridView1.CurrentRow.Cells("itemcode").Value)
                            End If

                            If IsDBNull(DataGridView1.CurrentRow.Cells("itemdesc").Value) Then
                                itemdesc.Text = ""
                            Else
                                itemdesc.Text = Trim(DataGridView1.CurrentRow.Cells("itemdesc").Value)
                            End If

                            ShowStock()
                        End If

                        ' Pink marks a positive quantity that is more than the stock, or any
                        ' positive quantity when stock is zero or less. For example, qty 41 with
                        ' stock 30 is pink, while qty 41 with stock 50 is white. A qty of 0 stays
                        ' white whatever the stock.
                        If Val(DataGridView1.CurrentRow.Cells("qty").Value) > 0 Then
                            If Val(DataGridView1.CurrentRow.Cells("qty").Value) > Val(stockqty.Text) Or Val(stockqty.Text) <= 0 Then
                                DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.Pink
                            Else
                                DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.White
                            End If
                        Else
                            DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.White
                        End If

                    End If
                End If
            End With
        End If

    End Sub

    ''' <summary>
    ''' F2 on the `itemcode` column opens item help and writes the chosen code into the cell; a
    ''' blank result keeps the old value. It does not look up the item or refresh stock itself.
    ''' </summary>
    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        If AddMode < 1 Then Exit Sub
        Select Case e.KeyCode
            Case Keys.F2
                With DataGridView1
                    If .Rows.Count < 1 Then Exit Sub

                    If UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "ITEMCODE" Then
                        Dim res As String = HelpShow("itemcode", Me.Name, "", "itemcode", "")
                        DataGridView1.CurrentRow.Cells("itemcode").Value = If(Len(Trim(res)) > 0, res, DataGridView1.CurrentRow.Cells("itemcode").Value & "")
                    End If
                    ' Focus is returned to the grid after the help window closes.
                    .Focus()
                End With
        End Select
    End Sub

    ''' <summary>
    ''' After an edit in add mode, the handler acts by column. For `itemcode` it looks up the item
    ''' and refreshes stock; for `qtyc` and `qtyp` it rebuilds `qty` and re-tests the colour. After
    ''' any of these it refreshes the total.
    ''' </summary>
    Private Sub DataGridView1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        If AddMode >= 1 Then
            If DataGridView1.ReadOnly = False And DataGridView1.RowCount > 0 Then
                txtMessage.Text = " "
                With DataGridView1
                    If UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "ITEMCODE" Then
                        ' Typing `?` as the code opens item help. Its result replaces the cell
                        ' even when blank.
                        If DataGridView1.CurrentRow.Cells("itemcode").Value = "?" Then
                            DataGridView1.CurrentRow.Cells("itemcode").Value = HelpShow("itemcode", Me.Name, "", "itemcode", "")
                        End If
                        ' Copies the selected value of `sperdesc` into `spercode` each time an
                        ' item code is edited.
                        spercode.Text = sperdesc.SelectedValue
                        mQuery = "Select a.* "
                        mQuery = mQuery & "from icitems" & sYearTag & " a "
                        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "
                        mQuery = mQuery & "and (a.inactive is null or a.inactive<=0) "
                        ' This lookup also skips items whose `inactive` flag is above 0, which the
                        ' click handler does not.
                        mQuery = mQuery & "and a.itemcode=" & Val(DataGridView1.CurrentRow.Cells("itemcode").Value) & " "

                        Dim dt As DataTable = getdata(dsnCompType, dsnCompStr, mQuery)
                        txtMessage.Text = " "
                        ' The description and quantities are cleared before the new item is looked
                        ' up. This way an invalid code leaves no trace of the previous item, and
                        ' the highlight below resets to white.
                        DataGridView1.CurrentRow.Cells("itemdesc").Value = " "
                        DataGridView1.CurrentRow.Cells("qty").Value = 0
                        DataGridView1.CurrentRow.Cells("qtyc").Value = 0
                        DataGridView1.CurrentRow.Cells("qtyp").Value = 0
                        ' No matching row with a non-blank code gives the invalid-code message.
                        ' The row keeps its cleared description and zero quantities.
                        If dt.Rows.Count <= 0 Then
                            If Len(Trim(DataGridView1.CurrentRow.Cells("itemcode").Value)) > 0 Then
                                txtMessage.Text = "Invalid Code, please enter a valid one!"
                                .CurrentCell.Selected = True
                                Beep()
                            End If
                        Else
                            If IsDBNull(dt.Rows(0).Item("itemcode")) Then
                                ' As in the click handler, a null code on the last row is not
                                ' reported.
                                If Len(Trim(DataGridView1.CurrentRow.Cells("itemcode").Value)) > 0 And Not e.RowIndex = .Rows.Count - 1 Then
                                    txtMessage.Text = "Invalid Code, please enter a valid one!"
                                    .CurrentCell.Selected = True
                                    Beep()
                                End If
                            Else
                                If IsDBNull(dt.Rows(0).Item("itemdesc")) Then
                                Else
                                    itemdesc.Text = Trim(dt.Rows(0).Item("itemdesc"))
                                    DataGridView1.CurrentRow.Cells("itemdesc").Value = Trim(dt.Rows(0).Item("itemdesc"))
                                End If

                                If IsDBNull(dt.Rows(0).Item("packsize")) Then
                                Else
                                    packsize.Text = Val(dt.Rows(0).Item("packsize"))
                                    DataGridView1.CurrentRow.Cells("packsize").Value = Val(dt.Rows(0).Item("packsize"))
                                End If

                                If IsDBNull(dt.Rows(0).Item("pkngunit")) Then
                                Else
                                    pkngunit.Text = Trim(dt.Rows(0).Item("pkngunit"))
                                    DataGridView1.CurrentRow.Cells("pkngunit").Value = Trim(dt.Rows(0).Item("pkngunit"))
                                End If

                                If IsDBNull(dt.Rows(0).Item("measunit")) Then
                                Else
                                    measunit.Text = Trim(dt.Rows(0).Item("measunit"))
                                    DataGridView1.CurrentRow.Cells("measunit").Value = Trim(dt.Rows(0).Item("measunit"))
                                End If

                            End If

                        End If

                        ' Loads the header fields and calls `ShowStock` so the pink test uses this
                        ' item's stock. Because qty was zeroed above, the row normally ends white
                        ' here.
                        If AddMode >= 1 Then

                            If IsDBNull(DataGridView1.CurrentRow.Cells("itemcode").Value) Then
                                itemcode.Text = 0
                            Else
                                itemcode.Text = Val(DataGridView1.CurrentRow.Cells("itemcode").Value)
                            End If

                            If IsDBNull(DataGridView1.CurrentRow.Cells("itemdesc").Value) Then
                                itemdesc.Text = ""
                            Else
                                itemdesc.Text = Trim(DataGridView1.CurrentRow.Cells("itemdesc").Value)
                            End If

                            ShowStock()
                        End If

                        If Val(DataGridView1.CurrentRow.Cells("qty").Value) > 0 Then
                            If Val(DataGridView1.CurrentRow.Cells("qty").Value) > Val(stockqty.Text) Or Val(stockqty.Text) <= 0 Then
                                DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.Pink
                            Else
                                DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.White
                            End If
                        Else
                            DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.White
                        End If

                    ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "QTYC" Then
                        ' An empty case count becomes 0 so the product below works on a number.
                        If IsDBNull(DataGridView1.CurrentRow.Cells("QTYC").Value) Then
                            DataGridView1.CurrentRow.Cells("QTYC").Value = 0
                        Else
                            If Val(DataGridView1.CurrentRow.Cells("QTYC").Value) < 0 Then
                                mErrMessage = "Negative Quantity is not allowed!"
                                .CurrentCell.Selected = True
                                Beep()
                                ' `Exit Sub` leaves the whole handler, so a negative count skips
                                ' the qty rebuild and the `RefrTotal` call at its end.
                                Exit Sub
                            End If
                        End If
                        ' qty = cases × pack size + loose pieces. For example, qtyc 3, packsize 12
                        ' and qtyp 5 give 3×12+5 = 41.
                        DataGridView1.CurrentRow.Cells("qty").Value = Val(DataGridView1.CurrentRow.Cells("qtyc").Value) * Val(DataGridView1.CurrentRow.Cells("packsize").Value) + Val(DataGridView1.CurrentRow.Cells("qtyp").Value)
                        If Val(DataGridView1.CurrentRow.Cells("qty").Value) > 0 Then
                            If Val(DataGridView1.CurrentRow.Cells("qty").Value) > Val(stockqty.Text) Or Val(stockqty.Text) <= 0 Then
                                DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.Pink
                            Else
                                DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.White
                            End If
                        Else
                            DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.White
                        End If
                    ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "QTYP" Then
                        ' Unlike `qtyc`, a null piece count is not replaced with 0 first.
                        If Val(DataGridView1.CurrentRow.Cells("QTYP").Value) < 0 Then
                            mErrMessage = "Negative Quantity is not allowed!"
                            .CurrentCell.Selected = True
                            Beep()
                            Exit Sub
                        End If
                        DataGridView1.CurrentRow.Cells("qty").Value = Val(DataGridView1.CurrentRow.Cells("qtyc").Value) * Val(DataGridView1.CurrentRow.Cells("packsize").Value) + Val(DataGridView1.CurrentRow.Cells("qtyp").Value)
                        If Val(DataGridView1.CurrentRow.Cells("qty").Value) > 0 Then
                            If Val(DataGridView1.CurrentRow.Cells("qty").Value) > Val(stockqty.Text) Or Val(stockqty.Text) <= 0 Then
                                DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.Pink
                            Else
                                DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.White
                            End If
                        Else
                            DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.White
                        End If
                    End If

                End With
            End If

            ' Runs after every edit in add mode, unless a negative quantity exited early.
            RefrTotal()
        End If
    End Sub

    ''' <summary>
    ''' A deleted row's qty is removed from the total by recomputing it from the rows that remain.
    ''' </summary>
    Private Sub DataGridView1_UserDeletedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles DataGridView1.UserDeletedRow
        RefrTotal()
    End Sub

    ''' <summary>
    ''' Rebuilds `tqty` and `mtranno` from scratch. For example, rows with qty 41 and 6 give `tqty`
    ''' 47 and `mtranno` 2.
    ''' </summary>
    Private Sub RefrTotal()
        ' Under `On Error Resume Next`, an error while adding a row's qty skips that addition, so
        ' that row adds nothing to `tqty`.
        On Error Resume Next
        tqty.Text = 0
        mtranno = 0
        For mRow = 0 To DataGridView1.Rows.Count - 1
            mtranno = mtranno + 1
            tqty.Text = Val(tqty.Text) + Val(DataGridView1.Rows.Item(mRow).Cells("qty").Value)
        Next
        On Error GoTo 0
    End Sub

    Private Sub ExitToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem2.Click
        Me.Close()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns the net stock of one item at one location up to the voucher date, as the sum of qty
    ''' × `drcrsign` over stock transactions that are not cancelled. For example, rows of 10×1 and
    ''' 4×(−1) give 6. It returns 0 when no row matches or the sum is null.
    ''' </summary>
    Private Function GetStock(ByVal mitemcode As Decimal, ByVal mlocacode As Decimal) As Double
        GetStock = 0
        mQuery = "select sum(isnull(a.qty,0)*isnull(a.drcrsign,0)) as costqty "
        mQuery = mQuery & "from ictran" & sYearTag & " a "
        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.stcktran=1 and a.itemcode=" & mitemcode & " "
        mQuery = mQuery & "and a.locacode=" & mlocacode & " "
        ' `<=` includes transactions dated on the voucher date itself.
        mQuery = mQuery & "and a.vochdate<='" & Format(vochdate.Value, sDtQuery) & "' "
        ' Lines of the voucher being edited, matched by branch, voucher type and voucher number,
        ' are left out of the sum, so its own quantities are not counted in the stock. Single
        ' quotes in the text values are doubled inside the SQL literals.
        mQuery = mQuery & "and not(a.brancode=" & Val(brancode.Text) & " and a.vochtype='" & Replace(vochtype.Text, "'", "''") & "' and a.vochno='" & Replace(vochno.Text, "'", "''") & "') "

        Dim dt As DataTable = getdata(dsnCompType, dsnCompStr, mQuery)
        For mRow = 0 To dt.Rows.Count - 1
            If IsDBNull(dt.Rows(mRow).Item("costqty")) Then
            Else
                ' The aggregate has no `GROUP BY`, so it yields one row and this loop keeps that
                ' single value.
                GetStock = Val(dt.Rows(mRow).Item("costqty"))
            End If
        Next

        Return GetStock

    End Function

    ''' <summary>
    ''' Shows the current item's net stock per branch and store in `GridStock`, using the same
    ''' filters as `GetStock` but grouped. It then sets `stockqty` from the row for this form's
    ''' branch and location, and refreshes the pack and unit fields from the item master.
    ''' </summary>
    Private Sub ShowStock()
        Dim mRow As Integer = 0

        mQuery = "select a.brancode,a.locacode,b.LocaDesc as StoreName,sum(isnull(a.qty,0)*isnull(a.drcrsign,0)) as Stock "
        ' The left join keeps transactions whose location has no `icloca` row; their `StoreName`
        ' is null.
        mQuery = mQuery & "from (ictran" & sYearTag & " a left join icloca b on b.locacode=a.locacode) "
        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.stcktran=1 and a.itemcode=" & Val(itemcode.Text) & " "
        mQuery = mQuery & "and a.vochdate<='" & Format(vochdate.Value, sDtQuery) & "' "
        mQuery = mQuery & "and not(a.brancode=" & Val(brancode.Text) & " and a.vochtype='" & Replace(vochtype.Text, "'", "''") & "' and a.vochno='" & Replace(vochno.Text, "'", "''") & "') "
        mQuery = mQuery & "group by a.brancode,a.locacode,b.locadesc order by a.brancode,a.locacode "
        Dim dstock As DataTable = getdata(dsnCompType, dsnCompStr, mQuery)
        With GridStock
            .DataSource = dstock
            .Refresh()
            ' The code columns are hidden but still needed for the branch and location match
            ' below.
            .Columns("brancode").Visible = False
            .Columns("locacode").Visible = False
            .Columns("StoreName").Width = 150
            .Columns("Stock").Width = 100
        End With

        ' `stockqty` stays 0 when no group matches this branch and location, so any positive
        ' quantity is then shown in pink.
        stockqty.Text = 0
        For mRow = 0 To dstock.Rows.Count - 1
            If dstock.Rows(mRow).Item("brancode") = brancode.Text And Val(dstock.Rows(mRow).Item("locacode")) = Val(locacode.Text) Then
                If IsDBNull(dstock.Rows(mRow).Item("Stock")) Then
                Else
                    stockqty.Text = Val(dstock.Rows(mRow).Item("Stock"))
                End If
            End If
        Next


        mQuery = "Select a.* "
        mQuery = mQuery & "from icitems" & sYearTag & " a "
        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "
        mQuery = mQuery & "and (a.inactive is null or a.inactive<=0) "
        ' The item is read again for its pack size and units. Only non-null fields overwrite the
        ' header boxes, and the grid cells are not changed here.
        mQuery = mQuery & "and a.itemcode=" & Val(itemcode.Text) & " "

        Dim dt As DataTable = getdata(dsnCompType, dsnCompStr, mQuery)
        If dt.Rows.Count > 0 Then
            If IsDBNull(dt.Rows(0).Item("itemcode")) Then
            Else
                If IsDBNull(dt.Rows(0).Item("packsize")) Then
                Else
                    packsize.Text = Val(dt.Rows(0).Item("packsize"))
                End If

                If IsDBNull(dt.Rows(0).Item("measunit")) Then
                Else
                    measunit.Text = Trim(dt.Rows(0).Item("measunit"))
                End If

                ' Any error while reading `pkngunit` is ignored, so it cannot stop the rest of the
                ' refresh.
                On Error Resume Next
                If IsDBNull(dt.Rows(0).Item("pkngunit")) Then
                Else
                    pkngunit.Text = Trim(dt.Rows(0).Item("pkngunit"))
                End If
                On Error GoTo 0

            End If
        End If

    End Sub

    ''' <summary>
    ''' Branch switching is blocked while `AddMode` is above 0. Help opens with the current branch
    ''' passed in, and only a non-blank choice changes `brancode` and calls `InitReco`.
    ''' </summary>
    Private Sub cmdSwBranch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSwBranch.Click
        Dim res As String = ""
        If AddMode > 0 Then Exit Sub
        res = HelpShow("brancode", Me.Name, brancode.Text, "brancode", "")
        If Len(Trim(res)) > 0 Then
            brancode.Text = res
            InitReco()
        End If

    End Sub

End Class
