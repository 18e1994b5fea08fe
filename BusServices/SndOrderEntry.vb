Namespace WsOrderEntry

    ''' <summary>
    ''' What an order entry call carries besides its data: the order's account and category, its kind
    ''' (TranType INV/STN, DocType SOIN/SOST/SOCM, SubTranType SI/GS …), the order id (COM_DOC_ID)
    ''' and the message the service hands back.
    ''' </summary>
    Partial Public Class SndOrderEntry
        Public AccId As String = ""
        Public ProdCat As String = ""
        Public TranType As String = ""
        Public SubTranType As String = ""
        Public DocType As String = ""
        Public COM_DOC_ID As String = ""
        Public DisplayMessage As String = ""
    End Class

End Namespace
