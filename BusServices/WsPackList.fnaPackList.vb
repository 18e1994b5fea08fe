Namespace WsPackList

    ''' <summary>
    ''' A pack list being made or invoiced: the customer, the order it comes from, the allocated lines
    ''' (FlxOrd) and the invoice header values; ErrorMessage and DisplayMessage carry the service's reply.
    ''' </summary>
    Partial Public Class fnaPackList
        Public ACC_ID As String
        Public CUSTID As String
        Public CUSTTYPE As String
        Public OrdCustId As String
        Public DocDate As String
        Public DocId As String
        Public DocType As String
        Public COMDOCID As String
        Public INST_ID As String
        Public StrSOID As String
        Public StrTaxBase As String
        Public StrRateType As String
        Public ReasonCodeTag As String
        Public BlnFreeValueLimit As Boolean
        Public BlnTerritoryFreeValueLimit As Boolean
        Public CHQ_AMT As Double
        Public BillToAgency As Boolean
        Public TranId As String
        Public TRNNAME As String
        Public FlxOrd As DataSet
        Public DisplayMessage As String = ""
        Public ErrorMessage As String = ""
        Public StrPklCustID As String
        Public StrPklID As String
        Public StrPklCustBillBase As String
        Public strPklCustName As String
        Public StrPklLOBID As String
        Public CONST_DOCTYPE_SALESINVOICE As String
        Public CONST_DOCTYPE_TRANSFERINVOICE As String
        Public CONST_SUBDOCTYPE_TRANSFERINVOICE As String
        Public TRANSTYPE As String
        Public SUBTRANSTYPE As String
        Public TotalAmt As Double
        Public gstrLocState As String
    End Class

End Namespace
