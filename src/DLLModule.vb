''' <summary>
''' Settings and shared state of the program. Sub Main fills them from App.config; the screen
''' reads them.
''' </summary>
Public Module DLLModule
    Public sYearTag As String = ""
    Public SelectPickDate As Boolean
    Public sPickDate As Date
    Public sComponentPath As String = ""
    Public sMenudesc As String = ""
    Public sCompName As String = ""
    Public scompnameprint As String = ""
    Public sUserId As String = ""
    Public sAccess As String = ""
    Public sFormpara As String = ""
    Public sBranCode As String = ""
    Public sBranDesc As String = ""
    Public dtbranches As New DataTable
    Public sLinkDoc As String = ""
    Public sLinkBranch As String = ""
    Public sDTDefaultFMT As String = ""
    Public sEdtdateAlow As Integer
    Public sDtQuery As String = ""
    Public sReportLimitDays As Integer
    Public Inv_Itembase As String = ""

    ''' <summary>
    ''' Fills the formats and the item base that are still blank with their defaults.
    ''' </summary>
    Public Sub VarInitial()
        If Len(sDTDefaultFMT) = 0 Then sDTDefaultFMT = "dd-MMM-yyyy"
        If Len(sDtQuery) = 0 Then sDtQuery = "yyyy-MM-dd"
        If Len(Inv_Itembase) = 0 Then Inv_Itembase = "ITEMCODE"
    End Sub
End Module
