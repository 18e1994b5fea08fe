' A plain carrier with no behaviour: keys and codes are String fields that stay Nothing until set,
' while price, quantity, discount and tax values are Double fields that start at zero, so an unset
' rate reads as 0 rather than failing.
Namespace WSCDMiscelleanous

    ''' <summary>One product line of a credit or debit note, as the billing dialog prices it.</summary>
    Partial Public Class CnDnBillingElement
        Public ComId As String
        Public LobId As String
        Public LocID As String
        Public docId As String
        Public DocNo As String
        Public docType As String
        Public prodId As String
        Public batchId As String
        Public AccId As String
        Public billBase As String
        Public reasonId As String
        Public Mrp As Double
        Public Ucp As Double
        Public UED As Double
        Public Qty As Double
        Public FreeQty As Double
        Public price As Double
        Public discRate As Double
        Public DiscPer As Double
        Public staxRate As Double
        Public CGST As Double
        Public SGST As Double
        Public IGST As Double
    End Class

End Namespace
