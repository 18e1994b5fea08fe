Namespace WsPurchaseReturn

    ''' <summary>The purchase-return service; the return form creates it beside the bsPurchaseReturn calls.</summary>
    Partial Public Class WsPurchaseReturn
    End Class

End Namespace
