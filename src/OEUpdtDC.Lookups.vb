Partial Public Class OEUpdtDC
    Inherits System.Windows.Forms.Form

    Private Sub cmdExt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExt.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Leaves add or edit mode without saving: a saved document is shown again as stored, a new
    ''' one goes back to a blank document.
    ''' </summary>
    Private Sub cmdRev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRev.Click
        TabControl1.SelectedTab = TabPage1
        If AddMode = VariantType.Empty Then Exit Sub
        If CurRec <= 0 Then vochno.Text = ""
        AddMode = VariantType.Empty
        InitReco()
    End Sub

    Private Sub cmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFind.Click
        TabControl1.SelectedTab = TabPage1
        If AddMode <> VariantType.Empty Then Exit Sub
        Dim res As String = HelpShow("vochno", Me.Name, vochno.Text, "vochno", "brancode=@p0 and vochtype=@p1", Val(brancode.Text), vochtype.Text)
        If Len(Trim(res)) > 0 Then
            vochno.Text = res
            InitReco()
        End If
    End Sub

    Private Sub cmdPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrev.Click
        MoveReco("<", "desc")
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        MoveReco(">", "asc")
    End Sub

    ''' <summary>
    ''' Shows the document of this type and branch that comes next in document-number order; from a
    ''' blank screen the first one in that order. At the end the shown document stays.
    ''' </summary>
    Private Sub MoveReco(ByVal sCompare As String, ByVal sOrder As String)
        TabControl1.SelectedTab = TabPage1
        If AddMode <> VariantType.Empty Then Exit Sub
        mQuery = "select top 1 vochno from glmast" & sYearTag & " where brancode=@p0 and vochtype=@p1 "
        If CurRec > 0 Then mQuery = mQuery & "and vochno" & sCompare & "@p2 "
        Dim res As String = getitem(dsnCompType, dsnCompStr, mQuery & "order by vochno " & sOrder, Val(brancode.Text), vochtype.Text, vochno.Text)
        If Len(Trim(res)) > 0 Then
            vochno.Text = res
            InitReco()
        End If
    End Sub

    Private Sub h_corrcode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles h_corrcode.Click
        PickCustomer()
    End Sub

    Private Sub corrcode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles corrcode.KeyDown
        If e.KeyCode = Keys.F2 And AddMode >= 1 And Not corrcode.ReadOnly Then PickCustomer()
    End Sub

    ''' <summary>The customer lookup: the chosen code, with its name and phone from glaccts.</summary>
    Private Sub PickCustomer()
        Dim res As String = HelpShow("corrcode", Me.Name, corrcode.Text, "corrcode", "brancode=@p0", Val(brancode.Text))
        If Len(Trim(res)) <= 0 Then Exit Sub
        corrcode.Text = res
        Dim dtTemp As DataTable = getdata(dsnCompType, dsnCompStr, "select acctdesc,telno from glaccts" & sYearTag & " where brancode=@p0 and acctcode=@p1", Val(brancode.Text), res)
        If dtTemp.Rows.Count >= 1 Then
            prtyname.Text = dtTemp.Rows(0).Item("acctdesc") & ""
            telno.Text = dtTemp.Rows(0).Item("telno") & ""
        End If
    End Sub

    ''' <summary>
    ''' A sales quotation of this branch gives the document its customer, salesperson and lines,
    ''' each line with the quotation number and the quoted quantity.
    ''' </summary>
    Private Sub pickQuote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pickQuote.Click
        If AddMode < 1 Then Exit Sub
        Dim res As String = HelpShow("squoteno", Me.Name, squoteno.Text, "squoteno", "brancode=@p0 and vochtype=@p1 and (iscancel is null or iscancel<=0)", Val(brancode.Text), sQuoteType)
        If Len(Trim(res)) <= 0 Then Exit Sub
        Dim dtTemp As DataTable = getdata(dsnCompType, dsnCompStr, "select corrcode,prtyname,telno,spercode from glmast" & sYearTag & " where brancode=@p0 and vochtype=@p1 and vochno=@p2", Val(brancode.Text), sQuoteType, res)
        squoteno.Text = res
        corrcode.Text = dtTemp.Rows(0).Item("corrcode") & ""
        prtyname.Text = dtTemp.Rows(0).Item("prtyname") & ""
        telno.Text = dtTemp.Rows(0).Item("telno") & ""
        sperdesc.SelectedValue = dtTemp.Rows(0).Item("spercode") & ""
        spercode.Text = dtTemp.Rows(0).Item("spercode") & ""

        Dim dtQuote As DataTable = GetLines(sQuoteType, res)
        Dim dtLines As DataTable = DataGridView1.DataSource
        dtLines.Rows.Clear()
        For Each dr As DataRow In dtQuote.Rows
            Dim drLine As DataRow = dtLines.NewRow()
            For Each sColumn As String In {"itemcode", "itemdesc", "packsize", "pkngunit", "measunit"}
                drLine(sColumn) = dr(sColumn)
            Next
            drLine("sqtno") = res
            drLine("sqtqty") = dr("qty")
            dtLines.Rows.Add(drLine)
        Next
        RefrTotal()
        ActiForm()
    End Sub

    ''' <summary>In add or edit mode the item panel follows the clicked line.</summary>
    Private Sub DataGridView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.Click
        If AddMode < 1 Or DataGridView1.CurrentRow Is Nothing Then Exit Sub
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
    End Sub
End Class
