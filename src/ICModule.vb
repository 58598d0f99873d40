''' <summary>The inventory lists and costs that the screens share.</summary>
Public Module ICModule
    Public Function GetSalePersons() As DataTable
        Return getdata(dsnCompType, dsnCompStr, "select acctcode,acctdesc from oesalesper where (iscancel is null or iscancel<=0) order by acctdesc")
    End Function

    Public Function GetLocations() As DataTable
        Return getdata(dsnCompType, dsnCompStr, "select locacode,locadesc from icloca where (iscancel is null or iscancel<=0) order by locacode")
    End Function

    ''' <summary>
    ''' The item's average cost over its stock receipts, leaving out the given document's own rows
    ''' as GetStock does; 0 when there are none.
    ''' </summary>
    Public Function GetCostRate(ByVal mbrancode As Double, ByVal mitemcode As Double, ByVal mvochtype As String, ByVal mvochno As String) As Double
        Return Val(getitem(dsnCompType, dsnCompStr, "select round(sum(costamnt)/sum(qty),4) from ictran" & sYearTag & " " &
            "where (iscancel is null or iscancel<=0) and stcktran=1 and drcrsign>0 and qty>0 and itemcode=@p0 " &
            "and not(brancode=@p1 and vochtype=@p2 and vochno=@p3)", mitemcode, mbrancode, mvochtype, mvochno))
    End Function
End Module
