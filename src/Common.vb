Imports MySql.Data.MySqlClient
Imports System.Text.RegularExpressions

''' <summary>
''' The part of the ERP shell that a screen uses: the session values that the shell sets before it
''' opens a screen, the data calls and the lookup list.
''' </summary>
Public Module Common
    Public dsnCompType As String
    Public dsnCompStr As String
    Public sYearTag As String = ""
    Public sUserId As String
    Public sCompName As String
    Public sMenudesc As String
    Public sAccess As String
    Public sFormpara As String
    Public sQuoteType As String
    Public sLinkDoc As String = ""
    Public sBranCode As String
    Public snoofbranches As Integer
    Public sComponentPath As String = ""
    Public sStockCheck As Integer
    Public sDTDefaultFMT As String
    Public sDtQuery As String
    Public sdtqueryiso As String
    Public mCurrDate As Date

    ''' <summary>
    ''' The only database type served is MariaDB (MySQL). The screens' SQL is SQL Server's, so its
    ''' "select top N" and two-argument isnull are turned into MariaDB's limit and ifnull here.
    ''' New SQL passes its values as @p0, @p1, ...
    ''' </summary>
    Private Function NewCommand(ByVal cn As MySqlConnection, ByVal sQuery As String, ByVal args() As Object) As MySqlCommand
        Dim mTop As Match = Regex.Match(sQuery, "^\s*select\s+top\s+(\d+)\s+(.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If mTop.Success Then sQuery = "select " & mTop.Groups(2).Value & " limit " & mTop.Groups(1).Value
        sQuery = Regex.Replace(sQuery, "\bisnull\s*\(", "ifnull(", RegexOptions.IgnoreCase)
        Dim cmd As New MySqlCommand(sQuery, cn)
        For i = 0 To args.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, args(i))
        Next
        cn.Open()
        Return cmd
    End Function

    Public Function getdata(ByVal sType As String, ByVal sConn As String, ByVal sQuery As String, ByVal ParamArray args() As Object) As DataTable
        Dim dt As New DataTable
        Using cn As New MySqlConnection(sConn)
            Dim da As New MySqlDataAdapter(NewCommand(cn, sQuery, args))
            da.Fill(dt)
        End Using
        Return dt
    End Function

    ''' <summary>The first column of the first row as text; "" when there is no row or it is NULL.</summary>
    Public Function getitem(ByVal sType As String, ByVal sConn As String, ByVal sQuery As String, ByVal ParamArray args() As Object) As String
        Using cn As New MySqlConnection(sConn)
            Dim oValue As Object = NewCommand(cn, sQuery, args).ExecuteScalar()
            If oValue Is Nothing OrElse IsDBNull(oValue) Then Return ""
            Return CStr(oValue)
        End Using
    End Function

    ''' <summary>Runs one or more ;-separated statements; returns the error text, or "" when all ran.</summary>
    Public Function exec_sql(ByVal sType As String, ByVal sConn As String, ByVal sQuery As String, ByVal ParamArray args() As Object) As String
        Try
            Using cn As New MySqlConnection(sConn)
                NewCommand(cn, sQuery, args).ExecuteNonQuery()
            End Using
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    Public Function check_tranexist(ByVal sType As String, ByVal sConn As String, ByVal sTable As String, ByVal sWhere As String) As Boolean
        Return Val(getitem(sType, sConn, "select count(*) from " & sTable & " where " & sWhere)) > 0
    End Function

    ''' <summary>
    ''' The lookup list: a modal dialog over the rows for sField. It returns the chosen row's
    ''' sReturn column, or "" when it is closed without a choice. The row whose first column is
    ''' sValue is shown first. sFilter adds a condition whose values come in args as @p0, @p1, ...
    ''' </summary>
    Public Function HelpShow(ByVal sField As String, ByVal sFormName As String, ByVal sValue As String, ByVal sReturn As String, ByVal sFilter As String, ByVal ParamArray args() As Object) As String
        Dim sQuery As String
        Select Case LCase(sField)
            Case "itemcode"
                sQuery = "select itemcode,itemdesc,pkngunit,packsize,measunit from icitems" & sYearTag & " where (iscancel is null or iscancel<=0) and (inactive is null or inactive<=0)"
            Case "brancode"
                sQuery = "select brancode,branname from adbranch where (iscancel is null or iscancel<=0)"
            Case "corrcode"
                sQuery = "select acctcode as corrcode,acctdesc,telno from glaccts" & sYearTag & " where iscust=1 and (iscancel is null or iscancel<=0)"
            Case "vochno", "squoteno"
                sQuery = "select vochno as " & LCase(sField) & ",vochdate,corrcode,prtyname,iscancel from glmast" & sYearTag
            Case Else
                Return ""
        End Select
        If Len(Trim(sFilter)) > 0 Then sQuery = sQuery & IIf(InStr(sQuery, " where ") > 0, " and ", " where ") & sFilter
        Dim dt As DataTable = getdata(dsnCompType, dsnCompStr, sQuery & " order by 1", args)

        Using frmHelp As New Form, grdHelp As New DataGridView, cmdOk As New Button
            frmHelp.Text = "Select " & sField
            frmHelp.Size = New Size(640, 420)
            frmHelp.StartPosition = FormStartPosition.CenterParent
            cmdOk.Text = "&OK"
            cmdOk.Dock = DockStyle.Bottom
            cmdOk.DialogResult = DialogResult.OK
            grdHelp.Dock = DockStyle.Fill
            grdHelp.ReadOnly = True
            grdHelp.AllowUserToAddRows = False
            grdHelp.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            grdHelp.DataSource = dt
            frmHelp.Controls.Add(grdHelp)
            frmHelp.Controls.Add(cmdOk)
            frmHelp.AcceptButton = cmdOk
            AddHandler grdHelp.CellDoubleClick, Sub() frmHelp.DialogResult = DialogResult.OK
            AddHandler frmHelp.Shown, Sub()
                                          For Each dgRow As DataGridViewRow In grdHelp.Rows
                                              If CStr(dgRow.Cells(0).Value) = sValue Then grdHelp.CurrentCell = dgRow.Cells(0)
                                          Next
                                      End Sub
            If frmHelp.ShowDialog() = DialogResult.OK And grdHelp.CurrentRow IsNot Nothing Then
                Return CStr(grdHelp.CurrentRow.Cells(sReturn).Value)
            End If
        End Using
        Return ""
    End Function
End Module
