Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports MySql.Data.MySqlClient
Imports CrystalDecisions.ReportSource
Partial Public Class OEUpdtDC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the shown document in stages and stops at the first failing stage, showing the failed
    ''' query and its error. The stages are: refresh codes and party details, validate, number a new
    ''' document, write the glmast header, replace the ictran lines, re-allocate batches, and
    ''' rebuild the ledger rows through GenrGLLink. There is no enclosing transaction, so each
    ''' stage's statements are already stored when a later stage fails.
    ''' </summary>
    Private Sub cmdSav_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSav.Click
        Dim dtc As DataTable
        Dim mvochnopref As String
        Dim mlinetranno As Double
        Dim dtg As DataTable

        '*********************************************************
        '*********************************************************
        spercode.Text = CStr(sperdesc.SelectedValue)
        ' Location and sales unit codes come from the combo boxes' selected values. Each prefix is
        ' looked up by code and is empty when no uncancelled row matches. An empty prefix is
        ' caught by the prefix checks below and blocks the save.
        locacode.Text = CStr(locadesc.SelectedValue)
        locaprefix.Text = getitem(dsnCompType, dsnCompStr, "select top 1 isnull(locaprefix,'') as locaprefix from icloca where isnull(iscancel,0)<=0 and locacode=" & Val(locacode.Text) & "")
        sunitcode.Text = CStr(sunitdesc.SelectedValue)
        sunitprefix.Text = getitem(dsnCompType, dsnCompStr, "select top 1 isnull(sunitprefix,'') as sunitprefix from glsalesunits where isnull(iscancel,0)<=0 and sunitcode=" & Val(sunitcode.Text) & "")

        '*********************************************************
        '*********************************************************
        mQuery = "Select * from glaccts" & sYearTag & " where brancode=" & Val(brancode.Text) & " and acctcode='" & Replace(corrcode.Text, "'", "''") & "' "
        ' Party name and phone are refreshed from glaccts for the typed corrcode. A null field, or
        ' a code with no account row, leaves the text already on screen.
        dtc = getdata(dsnCompType, dsnCompStr, mQuery)

        If dtc.Rows.Count >= 1 Then
            If IsDBNull(dtc.Rows(0).Item("acctdesc")) Then
            Else
                prtyname.Text = dtc.Rows(0).Item("acctdesc")
            End If
            If IsDBNull(dtc.Rows(0).Item("telno")) Then
            Else
                telno.Text = dtc.Rows(0).Item("telno")
            End If
        End If
        ' RefrTotal runs before the checks, and the quantity check below reads tqty.
        RefrTotal()
        '*********************************************************
        '*** NO Zero qty's should exist in the child Grid ******** 
        misErrors = 0
        ' Each check runs only while misErrors is still 0, so the user sees only the first failing
        ' check's message. The rest are skipped until the next Save click.
        If misErrors <= 0 And IsDBNull(vochdate.Value) Then
            MsgBox("Date not properly entered!", vbOKOnly, "WARNING")
            misErrors = misErrors + 1
        End If
        If misErrors <= 0 And Val(tqty.Text) = 0 Then
            MsgBox("Quantity not exist, Document cannot be Saved!", vbOKOnly, "WARNING")
            misErrors = misErrors + 1
        End If
        '*********************************************************
        '*** NO deleted item blank item Details should be saved ***   
        If misErrors <= 0 And DataGridView1.Rows.Count <= 0 Then '          To find no child exists
            MsgBox("No Child Transactions exist, save will not process further", vbOKOnly, "WARNING")
            misErrors = misErrors + 1
        End If
        If misErrors <= 0 And Len(Trim(corrcode.Text)) <= 0 Then
            MsgBox("Invalid Party Code, Document cannot be Saved!", vbOKOnly, "WARNING")
            misErrors = misErrors + 1
        End If
        If misErrors <= 0 And Len(Trim(sunitprefix.Text)) <= 0 Then
            MsgBox("Invalid Sales Unit Prefix, Document cannot be Saved!", vbOKOnly, "WARNING")
            misErrors = misErrors + 1
        End If
        If misErrors <= 0 And Len(Trim(locaprefix.Text)) <= 0 Then
            MsgBox("Invalid Location Prefix, Document cannot be Saved!", vbOKOnly, "WARNING")
            misErrors = misErrors + 1
        End If
        '***********************************************************
        '***********************************************************
        If misErrors > 0 Then
            vochdate.Focus()
            Exit Sub
        End If
        ' systchck from adsetup is compared as text with the document date formatted through
        ' sdtqueryiso. When systchck is set and the date sorts at or after it, the save is
        ' refused. When systchck is empty, the check is skipped.
        Dim mtranid As String = getitem(dsnCompType, dsnCompStr, "select isnull(systchck,'') as systchck from adsetup ")
        If Len(Trim(mtranid)) > 0 And Format(vochdate.Value, sdtqueryiso) >= mtranid Then
            MsgBox("Contact System Administrator, there is a technical issue!", vbOKOnly, "WARNING")
            misErrors = misErrors + 1
        End If
        If misErrors > 0 Then
            vochdate.Focus()
            Exit Sub
        End If
        '******************************************************************************************
        '******************************************************************************************
        For kk = 0 To DataGridView1.Rows.Count - 1
            If Val(DataGridView1.Rows(kk).Cells("qty").Value) > 0 Then
                '***********************************************************************************
                '***********************************************************************************
                '***********************************************************************************
                Dim xitmcde, xloccde, bstk As Double
                xitmcde = Val(DataGridView1.Rows(kk).Cells("itemcode").Value)
                xloccde = Val(locacode.Text)
                bstk = GetStock(xitmcde, xloccde)
                If bstk <= 0 Or Val(DataGridView1.Rows(kk).Cells("qty").Value) > bstk Then
                    DataGridView1.Rows(kk).DefaultCellStyle.BackColor = Color.Pink
                Else
                    DataGridView1.Rows(kk).DefaultCellStyle.BackColor = Color.White
                End If
            End If
        Next kk
        '****check the stock at location wise
        If misErrors > 0 Then
            vochdate.Focus()
            Exit Sub
        End If

        txtMessage.Text = ""
        misErrors = 0
        mErrMessage = ""
        '*** Transaction Date should be greater than Last Posting date.
        spercode.Text = CStr(sperdesc.SelectedValue)
        ' The document date as yyyyMMdd is compared as text with the latest postdate in adposting.
        ' A date equal to or earlier than it is refused. An empty result skips the check.
        Dim xdate As String = Format(vochdate.Value, "yyyyMMdd")
        Dim xlastpostdate As String = ""
        xlastpostdate = getitem(dsnCompType, dsnCompStr, "select max(postdate) as postdate from adposting ")
        If IsDBNull(xlastpostdate) Then
        ElseIf Len(Trim(xlastpostdate)) <= 0 Then
        ElseIf xdate <= Trim(xlastpostdate) Then
            MsgBox("Cannot enter transactions in Posted Period", vbOKOnly, "WARNING")
            misErrors = misErrors + 1
        End If
        If misErrors > 0 Then
            Exit Sub
        End If
        '******************************************************************************************
        '******************************************************************************************
        txtMessage.Text = ""
        misErrors = 0
        mErrMessage = ""
        '*******************************************************
        If Len(Trim(vochno.Text)) <= 0 Or vochno.Text = "**NEW**" Then
            mvochnopref = "22"
            If Month(vochdate.Value) <= 6 Then
                mvochnopref = Trim(Str((Val(Mid(Format(vochdate.Value, sdtqueryiso), 3, 2))) - 1))
            Else
                mvochnopref = Mid(Format(vochdate.Value, sdtqueryiso), 3, 2)
            End If
            vochno.Text = ChckDCVno(Val(brancode.Text), vochtype.Text, mvochnopref, Trim(sunitprefix.Text) & "-" & Trim(locaprefix.Text))
        End If
        mQuery = "brancode=" & Val(brancode.Text) & " and  vochtype='" & Replace(Trim(vochtype.Text), "'", "''") & "' "
        mQuery = mQuery & "and vochno='" & Replace(Trim(vochno.Text), "'", "''") & "' "
        ' The header row is inserted only when none exists for branch, type and number. It carries
        ' only keys, cancel fields and the entering user and time. Every other field comes from
        ' the update below, so new and existing documents share one path. A successful insert sets
        ' CurRec to 1, which marks a saved document as loaded.
        If check_tranexist(dsnCompType, dsnCompStr, "glmast" & sYearTag, mQuery) = True Then
        Else
            mQuery = "Insert Into glmast" & sYearTag & "(brancode,vochtype,vochno,"
            mQuery = mQuery & "iscancel,cancuser,cancdate,entruser,entrdate) "
            mQuery = mQuery & "Values(" & Val(brancode.Text) & ",'" & Replace(vochtype.Text, "'", "''") & "',"
            mQuery = mQuery & "'" & Replace(Trim(vochno.Text), "'", "''") & "',"
            mQuery = mQuery & "0,'','','" & Replace(sUserId, "'", "''") & "','" & Format(Now, "yyyyMMdd HH:mm") & "'"
            mQuery = mQuery & ")"
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(mErrMessage)) <= 0 Then
                CurRec = vbNull
            Else
                MsgBox(mQuery & " - " & mErrMessage)
                Exit Sub
            End If
        End If
        '**************************************************************************
        '**************************************************************************
        If Len(Trim(mErrMessage)) <= 0 Then
            ' This update rewrites every header field and clears any cancel state. squoteno, party
            ' name, phone and remarks have apostrophes removed rather than doubled, so those
            ' values are stored without them. refno is written afterwards by a separate
            ' parameterised update.
            mQuery = "Update glmast" & sYearTag & " Set "
            mQuery = mQuery & "vochdate='" & Format(vochdate.Value, "yyyy/MM/dd") & "',"
            mQuery = mQuery & "locacode=" & Val(locacode.Text) & ","
            mQuery = mQuery & "locadesc='" & Trim(Replace(locadesc.Text, "'", "''")) & "',"
            mQuery = mQuery & "locaprefix='" & Replace(locaprefix.Text, "'", "''") & "',"
            mQuery = mQuery & "sunitcode=" & Val(sunitcode.Text) & ","
            mQuery = mQuery & "sunitdesc='" & Trim(Replace(sunitdesc.Text, "'", "''")) & "',"
            mQuery = mQuery & "sunitprefix='" & Replace(sunitprefix.Text, "'", "''") & "',"
            mQuery = mQuery & "squoteno='" & Trim(Replace(squoteno.Text, "'", "")) & "',"
            mQuery = mQuery & "corrcode='" & Replace(corrcode.Text, "'", "''") & "',"
            mQuery = mQuery & "corrdesc='" & Trim(Replace(prtyname.Text, "'", "")) & "',"
            mQuery = mQuery & "prtyname='" & Trim(Replace(prtyname.Text, "'", "")) & "',"
            mQuery = mQuery & "telno='" & Trim(Replace(telno.Text, "'", "")) & "',"
            mQuery = mQuery & "spercode='" & Replace(spercode.Text, "'", "''") & "',"
            mQuery = mQuery & "sperdesc='" & Replace(sperdesc.Text, "'", "''") & "',"
            mQuery = mQuery & "remarks='" & Trim(Replace(remarks.Text, "'", "")) & "',"
            mQuery = mQuery & "iscancel=0,cancuser='',cancdate=null,"
            mQuery = mQuery & "updtuser='" & Replace(sUserId, "'", "''") & "',"
            mQuery = mQuery & "updtdate='" & Format(Now, "yyyy/MM/dd HH:mm") & "' "
            mQuery = mQuery & "where vochtype='" & Replace(vochtype.Text, "'", "''") & "' and vochno='" & Replace(vochno.Text, "'", "''") & "' and brancode=" & Val(brancode.Text) & " "
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(mErrMessage)) <= 0 Then mErrMessage = exec_sql(dsnCompType, dsnCompStr, "update glmast" & sYearTag & " set refno=@p0 where brancode=@p1 and vochtype=@p2 and vochno=@p3", Trim(refno.Text), Val(brancode.Text), vochtype.Text, vochno.Text)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mQuery & " - " & mErrMessage)
                Exit Sub
            End If
        End If
        '******************************************************
        '******************************************************
        '
        '******************************************************
        '******************************************************
        If Len(Trim(mErrMessage)) <= 0 Then
            ' The old lines are marked cancelled before the new ones go in, not deleted. If
            ' inserting the new lines fails, they can be restored. Only after the inserts succeed
            ' are the marked rows deleted further down.
            mQuery = "update ictran" & sYearTag & " set iscancel=1 Where vochtype='" & Replace(vochtype.Text, "'", "''") & "' and vochno='" & Replace(vochno.Text, "'", "''") & "' and brancode=" & Val(brancode.Text) & " "
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mQuery & " - " & mErrMessage)
                Exit Sub
            End If
        End If
        '******************************************************
        '******************************************************
        Dim sTranQuery As String = ""
        Dim sbatch As String = ""
        If Len(Trim(mErrMessage)) <= 0 Then
            ' mtranno renumbers the lines from 1 in grid order and skips rows with a null item
            ' code. For example, grid rows A, null, B are stored as tranno 1 and 2. The batch rows
            ' later reuse these numbers.
            mtranno = 0
            For p = 0 To DataGridView1.Rows.Count - 1
                If IsDBNull(DataGridView1.Rows(p).Cells("itemcode").Value) Then
                Else
                    '***********************************************************************************
                    '***********************************************************************************
                    Dim vitemcode, mcostrate As Double
                    vitemcode = Val(DataGridView1.Rows(p).Cells("itemcode").Value)
                    ' The cost rate comes from GetCostRate for this item and document. costamnt
                    ' and cramount are qty times that rate rounded to 2 places. For example, qty 3
                    ' at rate 12.347 gives 37.04.
                    mcostrate = GetCostRate(Val(brancode.Text), vitemcode, vochtype.Text, vochno.Text)
                    '***********************************************************************************
                    '***********************************************************************************
                    sbatch = ""
                    '***********************************************************************************
                    '***********************************************************************************
                    mtranno = mtranno + 1
                    sTranQuery = sTranQuery & "Insert Into ictran" & sYearTag & "(brancode,vochtype,vochno,tranno,"
                    sTranQuery = sTranQuery & "vochdate,locacode,itemcode,itemdesc,"
                    sTranQuery = sTranQuery & "sqtqty,qty,qtyc,qtyp,rate,amount,"
                    sTranQuery = sTranQuery & "discpct,discamnt,staxpct,staxamnt,netamnt,"
                    sTranQuery = sTranQuery & "calccost,costqty,costrate,costamnt,"
                    sTranQuery = sTranQuery & "stcktran,drcrtype,drcrsign,"
                    sTranQuery = sTranQuery & "drqty,dramount,crqty,cramount,"
                    sTranQuery = sTranQuery & "sqtno,itemremarks,batchid,"
                    sTranQuery = sTranQuery & "iscancel) "
                    sTranQuery = sTranQuery & "Values(" & Val(brancode.Text) & ",'" & Replace(vochtype.Text, "'", "''") & "','" & Replace(vochno.Text, "'", "''") & "',"
                    sTranQuery = sTranQuery & mtranno & ","
                    sTranQuery = sTranQuery & "'" & Format(vochdate.Value, "yyyy/MM/dd") & "',"
                    sTranQuery = sTranQuery & "" & Val(locacode.Text) & ","
                    If IsDBNull(DataGridView1.Rows(p).Cells("itemcode").Value) Then
                        sTranQuery = sTranQuery & "0,"
                    Else
                        sTranQuery = sTranQuery & "" & Val(DataGridView1.Rows(p).Cells("itemcode").Value) & ","
                    End If
                    If IsDBNull(DataGridView1.Rows(p).Cells("itemdesc").Value) Then
                        sTranQuery = sTranQuery & "'',"
                    Else
                        sTranQuery = sTranQuery & "'" & Trim(Replace(CStr(DataGridView1.Rows(p).Cells("itemdesc").Value), "'", "''")) & "',"  'itemdesc
                    End If
                    If IsDBNull(DataGridView1.Rows(p).Cells("sqtqty").Value) Then
                        sTranQuery = sTranQuery & "0,"
                    Else
                        sTranQuery = sTranQuery & "" & Val(DataGridView1.Rows(p).Cells("sqtqty").Value) & ","
                    End If
                    If IsDBNull(DataGridView1.Rows(p).Cells("qty").Value) Then
                        sTranQuery = sTranQuery & "0,"
                    Else
                        sTranQuery = sTranQuery & "" & Val(DataGridView1.Rows(p).Cells("qty").Value) & ","
                    End If
                    If IsDBNull(DataGridView1.Rows(p).Cells("qtyc").Value) Then
                        sTranQuery = sTranQuery & "0,"
                    Else
                        sTranQuery = sTranQuery & "" & Val(DataGridView1.Rows(p).Cells("qtyc").Value) & ","
                    End If
                    If IsDBNull(DataGridView1.Rows(p).Cells("qtyp").Value) Then
                        sTranQuery = sTranQuery & "0,"
                    Else
                        sTranQuery = sTranQuery & "" & Val(DataGridView1.Rows(p).Cells("qtyp").Value) & ","
                    End If
                    ' Rate, amount, discount and tax are stored as 0, so the netamnt update
                    ' further down also yields 0 for these lines.
                    sTranQuery = sTranQuery & "0,"   'rate
                    sTranQuery = sTranQuery & "0,"   'amount
                    sTranQuery = sTranQuery & "0,"  'discpct
                    sTranQuery = sTranQuery & "0,"  'discamnt
                    sTranQuery = sTranQuery & "0,"  'staxpct
                    sTranQuery = sTranQuery & "0,"  'staxamnt
                    sTranQuery = sTranQuery & "0,"  'netamnt
                    ' Each line is written as a stock issue: costqty is minus qty, drcrtype is C
                    ' and drcrsign is -1, with the quantity and cost on the credit side. For
                    ' example, qty 5 stores costqty -5 and crqty 5. cmdDel uses qty*drcrsign to
                    ' rebuild icitemstock. GenrGLLink sums costamnt of uncancelled lines for the
                    ' ledger.
                    sTranQuery = sTranQuery & "1,"
                    sTranQuery = sTranQuery & "" & Val(DataGridView1.Rows(p).Cells("qty").Value) * -1 & ","
                    sTranQuery = sTranQuery & "" & mcostrate & ","
                    sTranQuery = sTranQuery & "" & Math.Round(Val(DataGridView1.Rows(p).Cells("qty").Value) * mcostrate, 2) & ","
                    sTranQuery = sTranQuery & "1,"
                    sTranQuery = sTranQuery & "'C',-1,"
                    sTranQuery = sTranQuery & "0,"
                    sTranQuery = sTranQuery & "0,"
                    sTranQuery = sTranQuery & "" & Val(DataGridView1.Rows(p).Cells("qty").Value) & ","
                    sTranQuery = sTranQuery & "" & Math.Round(Val(DataGridView1.Rows(p).Cells("qty").Value) * mcostrate, 2) & ","
                    If IsDBNull(DataGridView1.Rows(p).Cells("sqtno").Value) Then
                        sTranQuery = sTranQuery & "'',"
                    Else
                        sTranQuery = sTranQuery & "'" & Trim(Replace(CStr(DataGridView1.Rows(p).Cells("sqtno").Value), "'", "''")) & "',"
                    End If
                    If IsDBNull(DataGridView1.Rows(p).Cells("itemremarks").Value) Then
                        sTranQuery = sTranQuery & "'',"
                    Else
                        sTranQuery = sTranQuery & "'" & Trim(Replace(CStr(DataGridView1.Rows(p).Cells("itemremarks").Value), "'", "''")) & "',"  'itemremarks
                    End If
                    sTranQuery = sTranQuery & "'" & Trim(sbatch) & "',"
                    sTranQuery = sTranQuery & "0);"
                End If
            Next p
        End If
        ' All line inserts are sent in one exec_sql call as a single semicolon-separated script. A
        ' failure at any insert triggers the rollback-style cleanup below.
        If Len(Trim(mErrMessage)) <= 0 And Len(Trim(sTranQuery)) > 0 Then
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, sTranQuery)
            If Len(Trim(mErrMessage)) > 0 Then
                ' The lines that did go in are taken out again and the old ones made live again.
                exec_sql(dsnCompType, dsnCompStr, "delete from ictran" & sYearTag & " where iscancel<=0 and brancode=@p0 and vochtype=@p1 and vochno=@p2; update ictran" & sYearTag & " set iscancel=0 where brancode=@p0 and vochtype=@p1 and vochno=@p2", Val(brancode.Text), vochtype.Text, vochno.Text)
                MsgBox(sTranQuery & " - " & mErrMessage)
                Exit Sub
            End If
        End If
        '**************************************************************************
        '**************************************************************************
        '**************************************************************************
        '**************************************************************************
        If Len(Trim(mErrMessage)) <= 0 Then
            ' Only the rows marked cancelled earlier are deleted here, which leaves the newly
            ' inserted lines, whose iscancel is 0.
            mQuery = "Delete From ictran" & sYearTag & " Where iscancel=1 and vochtype='" & Replace(vochtype.Text, "'", "''") & "' and vochno='" & Replace(vochno.Text, "'", "''") & "' and brancode=" & Val(brancode.Text) & " "
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mQuery & " - " & mErrMessage)
                Exit Sub
            End If
        End If
        '****************************************************************************
        '****************************************************************************
        '****************************************************************************
        '****************************************************************************
        If Len(Trim(mErrMessage)) <= 0 Then
            ' netamnt is recomputed as amount minus discount plus tax, with nulls counted as 0,
            ' for every line of the document.
            mQuery = "update ictran" & sYearTag & " set netamnt=(amount-isnull(discamnt,0))+isnull(staxamnt,0) Where vochtype='" & Replace(vochtype.Text, "'", "''") & "' and vochno='" & Replace(vochno.Text, "'", "''") & "' and brancode=" & Val(brancode.Text) & " "
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mQuery & " - " & mErrMessage)
                Exit Sub
            End If
        End If
        If Len(Trim(mErrMessage)) <= 0 Then
            '**************************************************************************
            '**************************************************************************
            '**************************************************************************
            '**************************************************************************
            If Len(Trim(mErrMessage)) <= 0 Then
                '*** Mark previous batch entries as cancelled ***
                mQuery = "Update ICBatchMast" & sYearTag & " set "
                ' The document's earlier batch rows are marked cancelled before allocation. This
                ' drops them out of the availability sums, which only count rows with iscancel
                ' null or 0 and below. The stock they held is therefore offered again to the new
                ' lines.
                mQuery = mQuery & "iscancel=1 Where vochtype='" & Replace(vochtype.Text, "'", "''") & "' and vochno='" & Replace(vochno.Text, "'", "''") & "' and brancode=" & Val(brancode.Text) & " "
                mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
                If Len(Trim(mErrMessage)) > 0 Then
                    MsgBox(mQuery & " - " & mErrMessage)
                    Exit Sub
                End If
            End If
            If Len(Trim(mErrMessage)) <= 0 Then
                '*** Mark previous batch entries as cancelled ***
                mQuery = "Update ICBatchTran" & sYearTag & " set "
                mQuery = mQuery & "iscancel=1 Where vochtype='" & Replace(vochtype.Text, "'", "''") & "' and vochno='" & Replace(vochno.Text, "'", "''") & "' and brancode=" & Val(brancode.Text) & " "
                mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
                If Len(Trim(mErrMessage)) > 0 Then
                    MsgBox(mQuery & " - " & mErrMessage)
                    Exit Sub
                End If
            End If
            ' The lines are read back from ictran in tranno order. Only itemcode, qty and tranno
            ' are used from them.
            mQuery = "Select b.tranno,b.itemcode,c.itemdesc,c.packsize,c.pkngunit,c.measunit,"
            mQuery = mQuery & "b.porqty,b.qty,b.qtyc,b.qtyp,b.rate,b.amount,b.discpct,b.discamnt,"
            mQuery = mQuery & "b.staxpct,b.staxamnt,b.netamnt,b.porno,b.itemremarks "
            mQuery = mQuery & "From (ictran" & sYearTag & " b "
            mQuery = mQuery & "left join icitems" & sYearTag & " c on c.itemcode=b.itemcode) "
            mQuery = mQuery & "where b.brancode=" & Val(brancode.Text) & " "
            mQuery = mQuery & "and b.vochtype='" & Replace(vochtype.Text, "'", "''") & "' and b.vochno='" & Replace(vochno.Text, "'", "''") & "' "
            mQuery = mQuery & "order by b.tranno "
            dtg = getdata(dsnCompType, dsnCompStr, mQuery)
            For r = 0 To dtg.Rows.Count - 1
                If Not IsDBNull(dtg.Rows(r).Item("itemcode")) Then
                    Dim myitem, myqty As Double
                    Dim sbatchid As String
                    myitem = 0
                    myqty = 0
                    sbatchid = ""

                    If IsDBNull(dtg.Rows(r).Item("itemcode")) Then
                    Else
                        myitem = Val(dtg.Rows(r).Item("itemcode"))
                    End If
                    If IsDBNull(dtg.Rows(r).Item("QTY")) Then
                    Else
                        myqty = Val(dtg.Rows(r).Item("QTY"))
                    End If
                    mlinetranno = 0
                    If IsDBNull(dtg.Rows(r).Item("tranno")) Then
                    Else
                        mlinetranno = Val(dtg.Rows(r).Item("tranno"))
                    End If

                    '*** (1) Find GRN Stock masters.*****************************************
                    '*** (2) cancel records should not exists

                    sbatchid = ""
                    ' For one item, this query gives each batch's remaining quantity. That is its
                    ' icbatchmast quantity plus its icbatchtran movements times drcrsign, summed
                    ' over all documents and locations. Only batches with a positive balance are
                    ' returned, ordered by batch id and then rate.
                    mQuery = ""
                    mQuery = mQuery & "select dt.batchid,x.batchrate,sum(isnull(dt.batchqty,0)) as batchqty "
                    mQuery = mQuery & "from ("
                    mQuery = mQuery & "select a.batchid,sum(isnull(a.batchqty,0)) as batchqty "
                    mQuery = mQuery & "from icbatchmast" & sYearTag & " a where (a.iscancel is null or a.iscancel<=0) and a.itemcode=" & myitem & " "
                    mQuery = mQuery & "group by a.batchid "
                    mQuery = mQuery & "union all "
                    mQuery = mQuery & "select a.batchid,sum(isnull(a.batchqty,0)*isnull(a.drcrsign,0)) "
                    mQuery = mQuery & "from icbatchtran" & sYearTag & " a where (a.iscancel is null or a.iscancel<=0) and a.itemcode=" & myitem & " "
                    mQuery = mQuery & "group by a.batchid "
                    mQuery = mQuery & ") dt "
                    mQuery = mQuery & "left join icbatchmast" & sYearTag & " x on x.itemcode=" & myitem & " and x.batchid=dt.batchid "
                    mQuery = mQuery & "group by dt.batchid,x.batchrate "
                    mQuery = mQuery & "having sum(isnull(dt.batchqty,0))>0 "
                    mQuery = mQuery & "order by 1,2 "
                    Dim mbatchdetl As DataTable = getdata(dsnCompType, dsnCompStr, mQuery)
                    ' The line quantity is taken from the batches in the order returned until it
                    ' is covered. For example, qty 10 against batches holding 4 and 9 writes rows
                    ' of 4 and 6, each with drcrsign -1 and the line's tranno.
                    For z = 0 To mbatchdetl.Rows.Count - 1
                        '*** Once insufficient batch qty is filled in the batch no and go to next
                        '*** for each itemcode get the batch information only for insuff qty ***

                        sbatchid = ""
                        Dim mbtchqty As Double
                        mbtchqty = 0
                        If IsDBNull(mbatchdetl.Rows(z).Item("batchid")) Then
                        Else
                            sbatchid = CStr(mbatchdetl.Rows(z).Item("batchid"))
                        End If
                        If IsDBNull(mbatchdetl.Rows(z).Item("batchqty")) Then
                        Else
                            mbtchqty = Val(mbatchdetl.Rows(z).Item("batchqty"))
                        End If
                        If mbtchqty > 0 And myqty > 0 Then
                            If mbtchqty > myqty Then
                                mbtchqty = myqty
                            End If
                            myqty = myqty - mbtchqty
                            '**************************************************************************
                            '**************************************************************************
                            '**************************************************************************
                            mQuery = "Insert Into icbatchtran" & sYearTag & "(brancode,vochtype,vochno,vochdate,"
                            mQuery = mQuery & "tranno,locacode,itemcode,batchid,batchqty,drcrsign,iscancel) "
                            mQuery = mQuery & "Values(" & Val(brancode.Text) & ",'" & Replace(vochtype.Text, "'", "''") & "','" & Replace(vochno.Text, "'", "''") & "',"
                            mQuery = mQuery & "'" & Format(vochdate.Value, "yyyy/MM/dd") & "',"
                            mQuery = mQuery & "" & mlinetranno & "," & Val(locacode.Text) & "," & myitem & ",'" & Replace(sbatchid, "'", "''") & "',"
                            mQuery = mQuery & "" & mbtchqty & ",-1,"
                            mQuery = mQuery & "0)"
                            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
                            If Len(Trim(mErrMessage)) > 0 Then
                                MsgBox(mQuery & " - " & mErrMessage)
                                Exit Sub
                            End If
                        End If
                    Next z
                    '***********************************************************************
                    '***********************************************************************
                    If myqty > 0 Then
                        If sStockCheck >= 1 Then
                            MsgBox("Item : " & myitem & " -- has InSufficient Stock in balance -- cannot proceed!")
                            Exit Sub
                        End If
                        '*** no batch in GRN new batch entry to be made.
                        mQuery = "Insert Into icbatchtran" & sYearTag & "(brancode,vochtype,vochno,vochdate,"
                        mQuery = mQuery & "tranno,locacode,itemcode,batchid,batchqty,drcrsign,iscancel) "
                        mQuery = mQuery & "Values(" & Val(brancode.Text) & ",'" & Replace(vochtype.Text, "'", "''") & "','" & Replace(vochno.Text, "'", "''") & "',"
                        mQuery = mQuery & "'" & Format(vochdate.Value, "yyyy/MM/dd") & "',"
                        mQuery = mQuery & "" & mlinetranno & "," & Val(locacode.Text) & "," & myitem & ",'no-batch',"
                        mQuery = mQuery & "" & myqty & ",-1,"
                        mQuery = mQuery & "0)"
                        mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
                        If Len(Trim(mErrMessage)) > 0 Then
                            MsgBox(mQuery & " - " & mErrMessage)
                            Exit Sub
                        End If
                    End If
                End If
            Next r
            '**************************************************************************
            '**************************************************************************
            '**************************************************************************
            '**************************************************************************
            mQuery = "delete from ICBatchMast" & sYearTag & " where iscancel>=1 and "
            mQuery = mQuery & "brancode=" & Val(brancode.Text) & " and vochtype='" & Replace(vochtype.Text, "'", "''") & "' and vochno='" & Replace(vochno.Text, "'", "''") & "' "
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mQuery & " - " & mErrMessage)
                Exit Sub
            End If
            '**************************************************************
            '**************************************************************
            mQuery = "delete from ICBatchTran" & sYearTag & " where iscancel>=1 and "
            mQuery = mQuery & "brancode=" & Val(brancode.Text) & " and vochtype='" & Replace(vochtype.Text, "'", "''") & "' and vochno='" & Replace(vochno.Text, "'", "''") & "' "
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mQuery & " - " & mErrMessage)
                Exit Sub
            End If
        End If
        '********************************************************************
        '********************************************************************
        GenrGLLink(brancode.Text, vochtype.Text, vochno.Text)
        If Len(Trim(mErrMessage)) > 0 Then
            misErrors = misErrors + 1
            txtMessage.Text = mErrMessage
            MsgBox("Saving Failed ...... " & Trim(mErrMessage))
        Else
            mCurrDate = vochdate.Value
            AddMode = vbEmpty
            CurRec = vbNull
            RefrForm()
            ActiForm()
        End If
    End Sub

    ''' <summary>
    ''' The preview button prints the ORIGINAL copy straight to the printer; it does not open an
    ''' on-screen preview.
    ''' </summary>
    Private Sub cmdPrvw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrvw.Click
        PrintDC("ORIGINAL")
    End Sub

    ''' <summary>
    ''' The print button prints the same report marked as the DUPLICATE copy.
    ''' </summary>
    Private Sub cmdPrnt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrnt.Click
        PrintDC("DUPLICATE")
    End Sub

    ''' <summary>
    ''' Prints the shown DC, its header from glmast with each of its lines, marked as the original or
    ''' the duplicate copy.
    ''' </summary>
    Private Sub PrintDC(ByVal sCopyType As String)
        ' glmast is inner-joined to ictran, so a document with no lines gives the report no rows.
        ' Item packing fields come from icitems through a left join and may be null.
        mQuery = "select a.vochno,a.vochdate,a.locadesc,a.sunitdesc,a.squoteno,a.corrcode,a.prtyname,a.telno,a.sperdesc,a.refno,a.remarks,"
        mQuery = mQuery & "b.tranno,b.itemcode,b.itemdesc,c.pkngunit,c.packsize,c.measunit,b.qtyc,b.qtyp,b.qty,b.itemremarks "
        mQuery = mQuery & "from glmast" & sYearTag & " a inner join ictran" & sYearTag & " b on b.brancode=a.brancode and b.vochtype=a.vochtype and b.vochno=a.vochno "
        mQuery = mQuery & "left join icitems" & sYearTag & " c on c.itemcode=b.itemcode "
        mQuery = mQuery & "where a.brancode=@p0 and a.vochtype=@p1 and a.vochno=@p2 order by b.tranno"
        Dim rptDoc As New ReportDocument
        ' The report file is loaded from the application's startup folder. CompName and CopyType
        ' are report parameters that must exist in that file.
        rptDoc.Load(IO.Path.Combine(Application.StartupPath, "OEUpdtDC.rpt"))
        rptDoc.SetDataSource(getdata(dsnCompType, dsnCompStr, mQuery, Val(brancode.Text), vochtype.Text, vochno.Text))
        rptDoc.SetParameterValue("CompName", sCompName)
        rptDoc.SetParameterValue("CopyType", sCopyType)
        rptDoc.PrintOptions.PaperOrientation = PaperOrientation.Portrait
        ' One copy is printed, not collated; start and end page 0 print all pages.
        rptDoc.PrintToPrinter(1, False, 0, 0)
    End Sub
End Class
