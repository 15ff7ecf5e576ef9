''' <summary>
''' The start: reads the settings, loads the branches, takes an optional branch and voucher
''' number from the command line and runs the screen.
''' </summary>
Public Module StartModule
    Public Sub Main(ByVal args() As String)
        ' The settings and branch table are filled before the form is created.
        ReadSettings(args)
        Application.EnableVisualStyles()
        Application.Run(New WmsOtwUpdateForm)
    End Sub

    Public Sub ReadSettings(ByVal args() As String)
        Dim cfg As Specialized.NameValueCollection = Configuration.ConfigurationManager.AppSettings
        dsnCompStr = cfg("ConnectionString")
        sUserId = cfg("UserId") & ""
        sAccess = cfg("Access") & ""
        sBranCode = cfg("BranchCode") & ""
        sFormpara = cfg("VoucherType") & ""
        sMenudesc = cfg("MenuDesc") & ""
        sCompName = cfg("CompanyName") & ""
        scompnameprint = cfg("CompanyPrintName") & ""
        sYearTag = cfg("YearTag") & ""
        ' A missing or non-numeric setting reads as 0.
        sEdtdateAlow = Val(cfg("DateEditAllow"))
        sReportLimitDays = Val(cfg("ReportLimitDays"))
        Inv_Itembase = UCase(cfg("ItemBase") & "")
        ' This runs after the reads, so only formats and item base left blank get defaults.
        VarInitial()

        dtbranches = getdata(dsnCompType, dsnCompStr, "select brancode,brandesc from adbranches order by brancode")
        ' The last matching row wins. No match leaves sBranDesc blank.
        For Each row As DataRow In GetADBranches(sBranCode).Rows
            sBranDesc = row("brandesc") & ""
        Next
        ' Fewer than two arguments leave both link fields blank, and arguments after the second
        ' are ignored.
        If args.Length >= 2 Then
            sLinkBranch = args(0)
            sLinkDoc = args(1)
        End If
    End Sub
End Module
