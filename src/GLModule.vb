''' <summary>The ledger lists and document numbers that the screens share.</summary>
Public Module GLModule
    Public Function GetSalesUnits() As DataTable
        Return getdata(dsnCompType, dsnCompStr, "select sunitcode,sunitdesc from glsalesunits where (iscancel is null or iscancel<=0) order by sunitcode")
    End Function

    ''' <summary>
    ''' The next free DC number for the year and "unitprefix-locaprefix": one past the highest in
    ''' glmast for the branch and type, as year/unit-store/serial, e.g. 26/SU1-ST1/0001.
    ''' </summary>
    Public Function ChckDCVno(ByVal mbrancode As Double, ByVal mvochtype As String, ByVal myearpref As String, ByVal mprefix As String) As String
        Dim sPrefix As String = myearpref & "/" & mprefix & "/"
        Dim sLast As String = getitem(dsnCompType, dsnCompStr, "select max(vochno) from glmast" & sYearTag & " where brancode=@p0 and vochtype=@p1 and vochno like @p2", mbrancode, mvochtype, sPrefix & "%")
        Return sPrefix & Format(Val(Mid(sLast, Len(sPrefix) + 1)) + 1, "0000")
    End Function
End Module
