' Drives a voucher entry screen: on load it titles the form, reads the user's add, edit, delete
' and print rights, fills the sales unit, location and sales person lists, then either opens a
' linked voucher or starts blank. InitReco checks whether the shown voucher type, number and
' branch exist in the year-specific glmast table, and RefrForm then either clears the header and
' sets new-voucher defaults or copies the stored row into the controls. Mode lives in the shared
' AddMode and CurRec values, where Nothing means browse or no record and vbNull marks add mode or
' a found record, so both must be set before InitReco or RefrForm runs.
Option Explicit On
Imports MySql.Data.MySqlClient
Imports System.Math
Imports System.IO

Partial Public Class OEUpdtDC
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtmeasunit As System.Windows.Forms.Label
    Friend WithEvents measunit As System.Windows.Forms.TextBox
    Friend WithEvents txtpkngunit As System.Windows.Forms.Label
    Friend WithEvents txtpacksize As System.Windows.Forms.Label
    Friend WithEvents packsize As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tqty As System.Windows.Forms.TextBox
    Friend WithEvents locaprefix As System.Windows.Forms.TextBox
    Friend WithEvents txtsunitdesc As System.Windows.Forms.Label
    Friend WithEvents locadesc As System.Windows.Forms.ComboBox
    Friend WithEvents spercode As System.Windows.Forms.TextBox
    Friend WithEvents sperdesc As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmdPrvw As System.Windows.Forms.ToolStripButton
    Friend WithEvents sunitprefix As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents sunitdesc As System.Windows.Forms.ComboBox
    Friend WithEvents sunitcode As System.Windows.Forms.TextBox
    Friend WithEvents stockqty As System.Windows.Forms.TextBox
    Friend WithEvents txtstockqty As System.Windows.Forms.Label
    Friend WithEvents cmdPrnt As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' Runs before the focused control sees the key. Enter is read from the message's WParam, and
    ''' the focused control's runtime type name is uppercased before comparing, so a CheckBox
    ''' matches the "Checkbox" literal because both become CHECKBOX.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim charPressed As Keys = CType(msg.WParam.ToInt32(), Keys)
        Dim Result As Boolean
        Select Case charPressed

            Case Keys.Enter
                ' The runtime class name is used, so a control derived from TextBox under another
                ' class name does not match here and falls through to the base handler.
                Dim strActiveCtrlName As String = Me.ActiveControl.GetType().Name.Trim().ToUpper()
                If strActiveCtrlName = "NumericUpDown".ToUpper Then
                    ' Sending Tab moves focus to the next control in tab order, and returning True
                    ' keeps the Enter from also reaching the focused control.
                    SendKeys.Send("{tab}")
                    Result = True
                ElseIf strActiveCtrlName = "TextBox".ToUpper Then
                    SendKeys.Send("{tab}")
                    Result = True
                ElseIf strActiveCtrlName = "RadioButton".ToUpper Then
                    SendKeys.Send("{tab}")
                    Result = True
                ElseIf strActiveCtrlName = "DateTimePicker".ToUpper Then
                    SendKeys.Send("{tab}")
                    Result = True
                ElseIf strActiveCtrlName = "ComboBox".ToUpper Then
                    SendKeys.Send("{tab}")
                    Result = True
                ElseIf strActiveCtrlName = "Checkbox".ToUpper Then
                    SendKeys.Send("{tab}")
                    Result = True
                ElseIf strActiveCtrlName = "TabControl".ToUpper Then
                    SendKeys.Send("{tab}")
                    Result = True
                ElseIf strActiveCtrlName = "Splitcontainer".ToUpper Then
                Else
                    ' Any other control type gets normal Enter handling; a SplitContainer is
                    ' matched just before this and gets neither a Tab nor the base call, so Result
                    ' stays False.
                    Result = MyBase.ProcessCmdKey(msg, keyData)
                End If

            Case Else
                ' Keys other than Enter are processed normally.
                Result = MyBase.ProcessCmdKey(msg, keyData)

        End Select
        Return Result
    End Function
    Private Sub OEUpdtDC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sFileName As String
        Dim sFileDetails As String = ""
        Dim sFullName As String
        ' The release text in the title is the last write time of the .dll named after this
        ' assembly in sComponentPath; if that file is absent the text after "Rel." is empty.
        sFileName = Me.GetType().Assembly.GetName().Name
        sFullName = sFileName + ".dll"
        If File.Exists(sComponentPath + "\" + sFullName) Then
            sFileDetails = CStr(File.GetLastWriteTime(sComponentPath + "\" + sFullName))
        End If
        Me.Text = sMenudesc + " @ " + sCompName + " (" + sUserId + ") " + "Rel. " + sFileDetails
        ' sAccess is read by position: 1 add, 2 edit, 3 delete, 4 print. For example "1101" allows
        ' add, edit and print but not delete.
        AlowAdd = Mid$(sAccess, 1, 1) = "1"
        AlowEdt = Mid$(sAccess, 2, 1) = "1"
        AlowDel = Mid$(sAccess, 3, 1) = "1"
        AlowPrnt = Mid$(sAccess, 4, 1) = "1"
        ActiInit = Nothing
        CurRec = Nothing
        AddMode = Nothing
        ' The voucher type comes from the menu parameter and is part of every glmast lookup below.
        vochtype.Text = sFormpara
        mCurrDate = Format(Date.Now, sDTDefaultFMT)
        Me.KeyPreview = True
        ' The branch switch button only appears when there is more than one branch.
        Me.cmdSwBranch.Visible = snoofbranches > 1
        Me.brancode.Text = sBranCode
        CurRec = Nothing
        AddMode = Nothing
        ' The lists are filled before any voucher is read, because RefrForm copies their selected
        ' values as new-voucher defaults and reselects them from stored codes.
        BindSalesUnits()
        BindLocations()
        BindSalePersons()
        CurRec = Nothing
        AddMode = Nothing
        ' A linked document number opens that voucher on the first tab, and InitReco then finds
        ' and loads it; without one, RefrRows blanks the number so the form starts empty.
        If Len(Trim(sLinkDoc)) <> 0 Then
            TabControl1.SelectedTab = TabPage1
            Me.brancode.Text = sBranCode
            Me.vochno.Text = sLinkDoc
        Else
            Me.brancode.Text = sBranCode
            RefrRows()
        End If
        ' AddMode is reset to Nothing just before InitReco because InitReco only looks up a record
        ' in browse mode.
        AddMode = Nothing
        InitReco()
    End Sub
    Private Sub BindSalePersons()
        ' The list shows acctdesc while SelectedValue yields acctcode; the first row is selected
        ' only when rows exist, so an empty table leaves no selection.
        Dim dtsaleper As DataTable = ICModule.GetSalePersons()
        sperdesc.DisplayMember = "acctdesc"
        sperdesc.ValueMember = "acctcode"
        sperdesc.DataSource = dtsaleper.DefaultView
        If dtsaleper.Rows.Count >= 1 Then
            sperdesc.SelectedIndex = 0
        End If
    End Sub
    Private Sub BindLocations()
        Dim dtLocations As DataTable = ICModule.GetLocations()
        locadesc.DisplayMember = "locadesc"
        locadesc.ValueMember = "locacode"
        locadesc.DataSource = dtLocations.DefaultView
        If dtLocations.Rows.Count >= 1 Then
            locadesc.SelectedIndex = 0
        End If
        ' Errors are ignored only for this read of the selected code, so if reading it fails,
        ' locacode is left unchanged.
        On Error Resume Next
        locacode.Text = CStr(locadesc.SelectedValue)
        On Error GoTo 0
    End Sub
    Private Sub BindSalesUnits()
        ' Same pattern as the location list: sunitdesc shows names, and sunitcode receives the
        ' code of the first unit when any exist.
        Dim dtSalesUnits As DataTable = GLModule.GetSalesUnits()
        sunitdesc.DisplayMember = "sunitdesc"
        sunitdesc.ValueMember = "sunitcode"
        sunitdesc.DataSource = dtSalesUnits.DefaultView
        If dtSalesUnits.Rows.Count >= 1 Then
            sunitdesc.SelectedIndex = 0
        End If
        On Error Resume Next
        sunitcode.Text = CStr(sunitdesc.SelectedValue)
        On Error GoTo 0
    End Sub
    Private Sub RefrRows()
        ' Only the voucher number is cleared, so InitReco finds no record for the blank number.
        vochno.Text = ""
    End Sub
    Private Sub InitReco()
        Dim dtTemp As DataTable
        ' The existence check runs only in browse mode. Quotes in the type and number are doubled
        ' for the SQL literal, so AB'1 becomes AB''1, and the branch goes through Val, so "02"
        ' becomes 2 and a blank becomes 0.
        If AddMode = Nothing Then
            CurRec = Nothing
            AddMode = Nothing
            If Len(Trim(vochno.Text)) <> 0 Then
                mQuery = "Select vochtype,vochno,vochdate" & _
                " From glmast" & sYearTag & " where vochtype='" & Replace(vochtype.Text, "'", "''") & "'" & _
                " and vochno='" & Replace(vochno.Text, "'", "''") & "' and brancode=" & Val(brancode.Text) & " "
                dtTemp = getdata(dsnCompType, dsnCompStr, mQuery)
                If dtTemp.Rows.Count >= 1 Then
                    ' CurRec gets the vbNull constant as a found-record flag; with no match it
                    ' stays Nothing, and RefrForm treats the form as having no record.
                    CurRec = vbNull
                End If
            End If
        End If
        ' RefrForm and ActiForm run on every path, whether or not a record was found.
        RefrForm()
        ActiForm()
    End Sub
    Private Sub RefrForm()
        Dim dtTemp As DataTable
        ' Header fields are reset in browse mode, or in add mode with no current record; Or
        ' evaluates both sides. In any other state the header is left as it is, and only the
        ' account lookup and grid refresh below run.
        If AddMode = Nothing Or (AddMode = vbNull And CurRec = Nothing) Then
            isCancel.Visible = False
            txtMessage.Text = ""
            squoteno.Text = ""
            corrcode.Text = ""
            prtyname.Text = ""
            telno.Text = ""
            remarks.Text = ""
            refno.Text = ""
            ' With no record, add mode gets new-voucher defaults, while browse mode leaves the
            ' fields blank.
            If CurRec <= 0 Then
                If AddMode = vbNull Then
                    ' **NEW** marks an unsaved voucher. The location and sales unit codes come
                    ' from the current list selections, and each prefix is read from the first row
                    ' for that code whose iscancel is null or at most 0, with a null prefix
                    ' returned as empty.
                    Me.vochno.Text = "**NEW**"
                    Me.vochdate.Value = Format(mCurrDate, sDTDefaultFMT)
                    Me.locacode.Text = CStr(locadesc.SelectedValue)
                    Me.locaprefix.Text = getitem(dsnCompType, dsnCompStr, "select top 1 isnull(locaprefix,'') as locaprefix from icloca where isnull(iscancel,0)<=0 and locacode=" & Val(Me.locacode.Text) & "")
                    Me.sunitcode.Text = CStr(sunitdesc.SelectedValue)
                    Me.sunitprefix.Text = getitem(dsnCompType, dsnCompStr, "select top 1 isnull(sunitprefix,'') as sunitprefix from glsalesunits where isnull(iscancel,0)<=0 and sunitcode=" & Val(Me.sunitcode.Text) & "")
                End If
            Else
                If Len(Trim(vochno.Text)) <> 0 Then
                    mQuery = "Select * from glmast" & sYearTag & " where vochtype='" & Replace(vochtype.Text, "'", "''") & "'" & _
                    " and vochno='" & Replace(vochno.Text, "'", "''") & "' and brancode=" & Val(brancode.Text) & " "
                    dtTemp = getdata(dsnCompType, dsnCompStr, mQuery)
                    If dtTemp.Rows.Count >= 1 Then
                        ' The cancelled marker shows only when iscancel is present and above zero;
                        ' null or zero hides it.
                        isCancel.Visible = If(IsDBNull(dtTemp.Rows(0).Item("iscancel")), False, If(dtTemp.Rows(0).Item("iscancel") <= 0, False, True))
                        vochno.Text = IIf(IsDBNull(dtTemp.Rows(0).Item("vochno")) = True, "", dtTemp.Rows(0).Item("vochno"))
                        vochdate.Value = Format(dtTemp.Rows(0).Item("vochdate"), sDTDefaultFMT)
                        squoteno.Text = IIf(IsDBNull(dtTemp.Rows(0).Item("squoteno")) = True, "", dtTemp.Rows(0).Item("squoteno"))
                        corrcode.Text = IIf(IsDBNull(dtTemp.Rows(0).Item("corrcode")) = True, "", dtTemp.Rows(0).Item("corrcode"))
                        prtyname.Text = IIf(IsDBNull(dtTemp.Rows(0).Item("prtyname")) = True, "", dtTemp.Rows(0).Item("prtyname"))
                        telno.Text = IIf(IsDBNull(dtTemp.Rows(0).Item("telno")) = True, "", dtTemp.Rows(0).Item("telno"))
                        spercode.Text = IIf(IsDBNull(dtTemp.Rows(0).Item("spercode")) = True, "", dtTemp.Rows(0).Item("spercode"))
                        sperdesc.Text = IIf(IsDBNull(dtTemp.Rows(0).Item("sperdesc")) = True, "", dtTemp.Rows(0).Item("sperdesc"))
                        If IsDBNull(dtTemp.Rows(0).Item("remarks")) Then
                            remarks.Text = ""
                        Else
                            remarks.Text = dtTemp.Rows(0).Item("remarks")
                        End If
                        ' A null location code becomes 0, and the list is moved to the stored code
                        ' only when it is positive, so an unset code leaves the list on its
                        ' current entry.
                        If IsDBNull(dtTemp.Rows(0).Item("locacode")) Then
                            locacode.Text = 0
                        Else
                            locacode.Text = dtTemp.Rows(0).Item("locacode")
                        End If
                        If IsDBNull(dtTemp.Rows(0).Item("locaprefix")) Then
                            locaprefix.Text = ""
                        Else
                            locaprefix.Text = dtTemp.Rows(0).Item("locaprefix")
                        End If
                        If Val(locacode.Text) > 0 Then
                            Me.locadesc.SelectedValue = Val(Me.locacode.Text)
                        End If
                        If IsDBNull(dtTemp.Rows(0).Item("refno")) Then
                            refno.Text = ""
                        Else
                            refno.Text = dtTemp.Rows(0).Item("refno")
                        End If
                        ' The sales unit follows the same rule as the location: null becomes 0,
                        ' and only a positive code reselects sunitdesc.
                        If IsDBNull(dtTemp.Rows(0).Item("sunitcode")) Then
                            sunitcode.Text = 0
                        Else
                            sunitcode.Text = dtTemp.Rows(0).Item("sunitcode")
                        End If
                        If IsDBNull(dtTemp.Rows(0).Item("sunitprefix")) Then
                            sunitprefix.Text = ""
                        Else
                            sunitprefix.Text = dtTemp.Rows(0).Item("sunitprefix")
                        End If
                        If Val(sunitcode.Text) > 0 Then
                            Me.sunitdesc.SelectedValue = Val(Me.sunitcode.Text)
                        End If
                    End If
                End If
            End If
        End If
        ' In every mode, the party name and telephone are then replaced from the account in the
        ' year-specific glaccts table that matches corrcode in this branch; null columns keep the
        ' values already shown, and when no account matches both are left untouched.
        mQuery = "Select * from glaccts" & sYearTag & " where brancode=" & Val(brancode.Text) & " and acctcode='" & Replace(corrcode.Text, "'", "''") & "' "
        dtTemp = getdata(dsnCompType, dsnCompStr, mQuery)
        If dtTemp.Rows.Count >= 1 Then
            If IsDBNull(dtTemp.Rows(0).Item("acctdesc")) Then
            Else
                prtyname.Text = dtTemp.Rows(0).Item("acctdesc")
            End If
            If IsDBNull(dtTemp.Rows(0).Item("telno")) Then
            Else
                telno.Text = dtTemp.Rows(0).Item("telno")
            End If
        End If
        ' The grid and totals are refreshed last, after the header fields are filled.
        PopDataGridView1()
        RefrTotal()
    End Sub
End Class
