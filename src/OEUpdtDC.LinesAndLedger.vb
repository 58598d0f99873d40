Partial Public Class OEUpdtDC
    Inherits System.Windows.Forms.Form

    Dim ActiInit As VariantType

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Fills the grid with the shown document's lines (none for a new one). The item code is held as
    ''' text, so that "?" can be typed in it to open the lookup; a new line's quantities start at 0.
    ''' Lines are added with Add-Row only.
    ''' </summary>
    Private Sub PopDataGridView1()
        Dim dt As DataTable = GetLines(vochtype.Text, vochno.Text)
        Dim dtLines As DataTable = dt.Clone()
        dtLines.Columns("itemcode").DataType = GetType(String)
        For Each dc As DataColumn In dtLines.Columns
            If dc.DataType IsNot GetType(String) Then dc.DefaultValue = 0
        Next
        For Each dr As DataRow In dt.Rows
            dtLines.ImportRow(dr)
        Next
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.DataSource = dtLines
        If DataGridView1.Columns("h_itemcode") Is Nothing Then
            DataGridView1.Columns.Add(New DataGridViewButtonColumn With {.Name = "h_itemcode", .HeaderText = "", .Text = ">", .UseColumnTextForButtonValue = True, .Width = 25})
        End If
        DataGridView1.Columns("h_itemcode").DisplayIndex = DataGridView1.Columns("itemcode").DisplayIndex + 1
    End Sub

    ' The lines of a document of this branch, each with its item's packing.
    Private Function GetLines(ByVal mvochtype As String, ByVal mvochno As String) As DataTable
        mQuery = "select b.tranno,b.itemcode,c.itemdesc,c.packsize,c.pkngunit,c.measunit,b.sqtno,b.sqtqty,b.qtyc,b.qtyp,b.qty,b.itemremarks "
        mQuery = mQuery & "from ictran" & sYearTag & " b left join icitems" & sYearTag & " c on c.itemcode=b.itemcode "
        mQuery = mQuery & "where b.brancode=@p0 and b.vochtype=@p1 and b.vochno=@p2 order by b.tranno"
        Return getdata(dsnCompType, dsnCompStr, mQuery, Val(brancode.Text), mvochtype, mvochno)
    End Function

    Private Sub BAdd1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAdd1.Click
        Dim dt As DataTable = DataGridView1.DataSource
        dt.Rows.Add(dt.NewRow())
        DataGridView1.CurrentCell = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells("itemcode")
        DataGridView1.Focus()
    End Sub

    Private Sub BDel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BDel1.Click
        If DataGridView1.CurrentRow IsNot Nothing Then CType(DataGridView1.CurrentRow.DataBoundItem, DataRowView).Delete()
        RefrTotal()
    End Sub

    ''' <summary>
    ''' Writes the document's ledger rows in place of earlier ones: the cost of its lines is debited
    ''' and credited to the DC accounts of adsetup. A failure is left in mErrMessage.
    ''' </summary>
    Private Sub GenrGLLink(ByVal mbrancode As String, ByVal mvochtype As String, ByVal mvochno As String)
        RemoveGLLink(mbrancode, mvochtype, mvochno)
        If Len(Trim(mErrMessage)) > 0 Then Exit Sub
        Dim dtAcct As DataTable = getdata(dsnCompType, dsnCompStr, "select dcdebitacct,dccreditacct from adsetup")
        If dtAcct.Rows.Count <= 0 OrElse IsDBNull(dtAcct.Rows(0).Item("dcdebitacct")) OrElse IsDBNull(dtAcct.Rows(0).Item("dccreditacct")) Then
            mErrMessage = "The DC ledger accounts are not set in the setup!"
            Exit Sub
        End If
        mQuery = ""
        For Each sSide As String In {"1,@p3,sum(costamnt),0", "2,@p4,0,sum(costamnt)"}
            mQuery = mQuery & "insert into gltran" & sYearTag & "(brancode,vochtype,vochno,vochdate,tranno,acctcode,dramount,cramount,iscancel) "
            mQuery = mQuery & "select brancode,vochtype,vochno,max(vochdate)," & sSide & ",0 from ictran" & sYearTag & " "
            mQuery = mQuery & "where brancode=@p0 and vochtype=@p1 and vochno=@p2 and (iscancel is null or iscancel<=0) group by brancode,vochtype,vochno;"
        Next
        mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery, Val(mbrancode), mvochtype, mvochno, dtAcct.Rows(0).Item("dcdebitacct"), dtAcct.Rows(0).Item("dccreditacct"))
    End Sub

    ''' <summary>Deletes the document's ledger rows. Only a failure is written to mErrMessage.</summary>
    Private Sub RemoveGLLink(ByVal mbrancode As String, ByVal mvochtype As String, ByVal mvochno As String)
        Dim sError As String = exec_sql(dsnCompType, dsnCompStr, "delete from gltran" & sYearTag & " where brancode=@p0 and vochtype=@p1 and vochno=@p2", Val(mbrancode), mvochtype, mvochno)
        If Len(sError) > 0 Then mErrMessage = sError
    End Sub
End Class
