Imports System.Configuration

''' <summary>
''' Plays the ERP shell's part: sets the session values from the program's settings (App.config)
''' and opens the DC screen.
''' </summary>
Module Program
    Sub Main()
        Dim cfg As Specialized.NameValueCollection = ConfigurationManager.AppSettings
        dsnCompType = cfg("dsnCompType")
        dsnCompStr = cfg("dsnCompStr")
        sYearTag = cfg("sYearTag")
        sUserId = cfg("sUserId")
        sCompName = cfg("sCompName")
        sMenudesc = cfg("sMenudesc")
        sAccess = cfg("sAccess")
        sFormpara = cfg("sFormpara")
        sQuoteType = cfg("sQuoteType")
        sLinkDoc = cfg("sLinkDoc")
        sBranCode = cfg("sBranCode")
        snoofbranches = Val(cfg("snoofbranches"))
        sComponentPath = cfg("sComponentPath")
        sStockCheck = Val(cfg("sStockCheck"))
        sDTDefaultFMT = cfg("sDTDefaultFMT")
        sDtQuery = cfg("sDtQuery")
        sdtqueryiso = cfg("sdtqueryiso")
        mCurrDate = Today
        Application.EnableVisualStyles()
        Application.Run(New OEUpdtDC)
    End Sub
End Module
