' Drives the browse, add and edit modes of a voucher form and cancels a saved voucher. AddMode and
' CurRec are VariantType values used as flags: Empty (0) means browse mode or no loaded record,
' and an AddMode of Null (1) or above means editing. cmdNew_Click and cmdEdt_Click switch into
' editing, and ActiForm unlocks fields to suit the mode before ButtRefr sets the toolbar.
' cmdDel_Click runs a chain of SQL statements through exec_sql and returns the form to browse mode
' when all of them succeed.
Imports VB = Microsoft.VisualBasic

Partial Public Class OEUpdtDC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Above zero means a saved record is loaded. ButtRefr enables edit, delete and print only in
    ''' that case.
    ''' </summary>
    Dim CurRec As VariantType
    Dim AddMode As VariantType
    ''' <summary>
    ''' Counts failed cancellations. While it is above zero, cmdDel_Click returns without asking.
    ''' </summary>
    Dim misErrors As Integer

    Dim mQuery As String
    Dim mErrMessage As String

    ''' <summary>
    ''' Read only by ButtRefr, which uses them to gate New, Edit, Delete and the two print buttons
    ''' in browse mode.
    ''' </summary>
    Dim AlowAdd As Boolean
    Dim AlowEdt As Boolean
    Dim AlowDel As Boolean
    Dim AlowPrnt As Boolean

    ''' <summary>
    ''' A non-blank squoteno overrides the earlier corrcode, h_corrcode and sperdesc settings and
    ''' locks grid row editing.
    ''' </summary>
    Private Sub ActiForm()
        TabControl1.SelectedTab = TabPage1
        If AddMode >= 1 Then vochdate.Enabled = True Else vochdate.Enabled = False
        squoteno.ReadOnly = True
        corrcode.ReadOnly = AddMode < 1
        h_corrcode.Enabled = AddMode >= 1
        sperdesc.Enabled = AddMode >= 1

        ' Location is pickable only for a new document, where AddMode is 1 or more and CurRec is 0
        ' or less. Its code and prefix boxes stay read-only in every case.
        If AddMode >= 1 And CurRec <= 0 Then
            locadesc.Enabled = True : locacode.ReadOnly = True : locaprefix.ReadOnly = True
        Else
            locadesc.Enabled = False : locacode.ReadOnly = True : locaprefix.ReadOnly = True
        End If

        If AddMode >= 1 And CurRec <= 0 Then
            sunitdesc.Enabled = True : sunitcode.ReadOnly = True : sunitprefix.ReadOnly = True
        Else
            sunitdesc.Enabled = False : sunitcode.ReadOnly = True : sunitprefix.ReadOnly = True
        End If

        refno.ReadOnly = AddMode < 1
        If AddMode >= 1 And Len(Trim(squoteno.Text)) > 0 Then
            corrcode.ReadOnly = True
            h_corrcode.Enabled = False
            sperdesc.Enabled = False
        End If


        ' For example, editing record 5 with a quote number leaves the picker off, while a new
        ' document (CurRec 0) or a blank squoteno turns it on.
        pickQuote.Enabled = AddMode >= 1 And (CurRec <= 0 Or Len(Trim(squoteno.Text)) <= 0)

        itemdesc.Visible = AddMode >= 1
        itemcode.Visible = AddMode >= 1
        GridStock.Visible = AddMode >= 1
        txtstockqty.Visible = AddMode >= 1
        stockqty.Visible = AddMode >= 1
        remarks.ReadOnly = AddMode < 1

        txtpkngunit.Visible = AddMode >= 1 : txtpacksize.Visible = AddMode >= 1 : txtmeasunit.Visible = AddMode >= 1
        pkngunit.Visible = AddMode >= 1 : packsize.Visible = AddMode >= 1 : measunit.Visible = AddMode >= 1

        ' Outside edit mode BAdd1 and BDel1 stay disabled. Inside it, the block below sets them
        ' from squoteno.
        DataGridView1.ReadOnly = AddMode < 1
        BAdd1.Enabled = AddMode >= 1
        BDel1.Enabled = AddMode >= 1

        If AddMode >= 1 Then
            If Len(Trim(squoteno.Text)) <= 0 Then
                BAdd1.Enabled = True
                BDel1.Enabled = True
                DataGridView1.Columns("itemcode").ReadOnly = False
                DataGridView1.Columns("itemcode").DefaultCellStyle.BackColor = Color.White
                DataGridView1.Columns("h_itemcode").Visible = True
            Else
                BAdd1.Enabled = False
                BDel1.Enabled = False
                DataGridView1.Columns("itemcode").ReadOnly = True
                DataGridView1.Columns("itemcode").DefaultCellStyle.BackColor = Color.WhiteSmoke
                DataGridView1.Columns("h_itemcode").Visible = False
            End If
        End If
        ' Reading CurrentRow can fail, such as when the grid has no current row. Resume Next lets
        ' the method reach ButtRefr, and GoTo 0 restores normal handling.
        On Error Resume Next
        If AddMode >= 1 Then
            If IsDBNull(DataGridView1.CurrentRow.Cells("itemcode").Value) Then
                itemcode.Text = 0
            Else
                ' Val reduces the cell value to a number, so "0042" becomes 42.
                itemcode.Text = Val(DataGridView1.CurrentRow.Cells("itemcode").Value)
            End If

            If IsDBNull(DataGridView1.CurrentRow.Cells("itemdesc").Value) Then
                itemdesc.Text = ""
            Else
                itemdesc.Text = Trim(DataGridView1.CurrentRow.Cells("itemdesc").Value)
            End If

            ShowStock()
        End If
        On Error GoTo 0


        ButtRefr()
        ' vochdate is enabled whenever AddMode is 1 or more, so every editing session starts
        ' focused on the date.
        If AddMode = VariantType.Empty Then Exit Sub
        If vochdate.Enabled = True Then vochdate.Focus()

    End Sub

    ''' <summary>
    ''' Disables every button except Exit first. In browse mode each button then needs its
    ''' permission flag, CurRec above 0 and a hidden isCancel, so a cancelled voucher can't be
    ''' edited, deleted or printed. In edit mode only Save, Revert and Exit are usable.
    ''' </summary>
    Private Sub ButtRefr()
        cmdNew.Enabled = False
        cmdEdt.Enabled = False
        cmdDel.Enabled = False
        cmdSav.Enabled = False
        cmdRev.Enabled = False
        cmdExt.Enabled = True
        cmdPrvw.Enabled = False
        cmdPrnt.Enabled = False
        cmdPrev.Enabled = False
        cmdNext.Enabled = False

        If AddMode = VariantType.Empty Then
            cmdNew.Enabled = AlowAdd
            cmdEdt.Enabled = AlowEdt And CurRec > 0 And isCancel.Visible = False
            cmdDel.Enabled = AlowDel And CurRec > 0 And isCancel.Visible = False
            cmdPrvw.Enabled = AlowPrnt And (CurRec > 0 And isCancel.Visible = False)
            cmdPrnt.Enabled = AlowPrnt And (CurRec > 0 And isCancel.Visible = False)
            cmdSav.Enabled = False
            cmdRev.Enabled = False
            cmdExt.Enabled = True
            cmdPrev.Enabled = True
            cmdNext.Enabled = True
        Else
            cmdSav.Enabled = True
            cmdRev.Enabled = True
        End If

    End Sub

    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        TabControl1.SelectedTab = TabPage1
        If AddMode = VariantType.Empty Then
            AddMode = VariantType.Null
            ' Null (1) with CurRec Empty (0) is the combination that ActiForm treats as a new
            ' document.
            CurRec = VariantType.Empty

            InitReco()
        End If
    End Sub

    Private Sub cmdEdt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdt.Click
        TabControl1.SelectedTab = TabPage1

        ' CurRec is kept, so ActiForm leaves location and unit locked and keeps the quote picker
        ' closed when a quote exists.
        If AddMode = VariantType.Empty Then AddMode = VariantType.Null
        ActiForm()
    End Sub

    Private Sub cmdDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDel.Click
        TabControl1.SelectedTab = TabPage1

        If AddMode = VariantType.Empty Then
            If misErrors > 0 Then Exit Sub
            Dim mMessage As Object = MsgBox("Are You Sure, Cancel this document ?", vbYesNo, "Question")

            If mMessage = vbYes Then
                misErrors = 0
                mErrMessage = ""
                '-----------------------------------------------------------
                mQuery = "Update ictran" & sYearTag & " set "
                mQuery += "iscancel=1 "
                mQuery += "Where vochtype='" & Replace(vochtype.Text, "'", "''") & "' and " &
                       "vochno='" & Replace(vochno.Text, "'", "''") & "' and brancode=" & Val(brancode.Text) & " "
                mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)

                ' Each later step runs only while mErrMessage is blank, so the first failure skips
                ' the rest and its message is the one reported.
                If Len(Trim(mErrMessage)) <= 0 Then
                    '-----------------------------------------------------------
                    mQuery = "Update gltran" & sYearTag & " set "
                    mQuery += "iscancel=1 "
                    mQuery += "Where vochtype='" & Replace(vochtype.Text, "'", "''") & "' and " &
                           "vochno='" & Replace(vochno.Text, "'", "''") & "' and brancode=" & Val(brancode.Text) & " "
                    mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
                End If


                If Len(Trim(mErrMessage)) <= 0 Then
                    '-----------------------------------------------------------
                    mQuery = "Update glmast" & sYearTag & " set "
                    mQuery += "iscancel=1,"
                    mQuery += "cancuser='" & Replace(sUserId, "'", "''") & "',"
                    ' glmast also records the cancelling user and the time, formatted as
                    ' yyyy/MM/dd HH:mm.
                    mQuery += "cancdate='" & Format(Now, "yyyy/MM/dd HH:mm") & "' "
                    mQuery += "Where vochtype='" & Replace(vochtype.Text, "'", "''") & "' and " &
                    "vochno='" & Replace(vochno.Text, "'", "''") & "' and brancode=" & Val(brancode.Text) & " "
                    mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
                End If

                If Len(Trim(mErrMessage)) <= 0 Then
                    '---------------------Batch Unlink-------------------------------------
                    mQuery = "Update ICBatchMast" & sYearTag & " set "
                    mQuery += "iscancel=1 "
                    mQuery += "Where vochtype='" & Replace(vochtype.Text, "'", "''") & "' and " &
                   "vochno='" & Replace(vochno.Text, "'", "''") & "' and brancode=" & Val(brancode.Text) & " "
                    mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
                End If

                If Len(Trim(mErrMessage)) <= 0 Then
                    '---------------------Batch Unlink-------------------------------------
                    mQuery = "Update ICBatchTran" & sYearTag & " set "
                    mQuery += "iscancel=1 "
                    mQuery += "Where vochtype='" & Replace(vochtype.Text, "'", "''") & "' and " &
                    "vochno='" & Replace(vochno.Text, "'", "''") & "' and brancode=" & Val(brancode.Text) & " "
                    mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
                End If

                ' Stock rows are deleted and then rebuilt from ictran with each quantity signed by
                ' drcrsign, so qty 10 with drcrsign -1 gives -10.
                If Len(Trim(mErrMessage)) <= 0 Then
                    '----------------------------------------------
                    mQuery = "delete from icitemstock " &
                             "Where vochtype='" & Replace(vochtype.Text, "'", "''") & "' and " &
                             "vochno='" & Replace(vochno.Text, "'", "''") & "' and brancode=" & Val(brancode.Text) & " "
                    mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
                End If
                If Len(Trim(mErrMessage)) <= 0 Then
                    '-----------------------------------------------------------
                    mQuery = "insert into icitemstock(brancode,vochtype,vochno,locacode,itemcode,stockqty,iscancel) "
                    mQuery += "select brancode,vochtype,vochno,locacode,itemcode,qty*drcrsign,0 from ictran" & sYearTag & " " &
                             "Where vochtype='" & Replace(vochtype.Text, "'", "''") & "' and " &
                             "vochno='" & Replace(vochno.Text, "'", "''") & "' and brancode=" & Val(brancode.Text) & " "
                    mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
                End If
                ' The ledger link is removed only when every step above went through.
                If Len(Trim(mErrMessage)) <= 0 Then RemoveGLLink(brancode.Text, vochtype.Text, vochno.Text)
                ' On failure the form stays in browse mode with its fields intact and shows the
                ' message. On success it clears vochno and resets both flags before calling
                ' InitReco.
                If Len(Trim(mErrMessage)) > 0 Then
                    misErrors = misErrors + 1
                    txtMessage.Text = mErrMessage
                    MsgBox("Cancellation Failed ...... " & Trim(mErrMessage))
                    Exit Sub
                Else
                    MsgBox("Document Cancelled Seccessfully!")
                    vochno.Text = ""
                    AddMode = VariantType.Empty
                    CurRec = VariantType.Empty
                    InitReco()
                End If
            End If
        End If
    End Sub

End Class
