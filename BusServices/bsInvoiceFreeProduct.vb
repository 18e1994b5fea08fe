''' <summary>The free-product allocation dialog's service object (the dialog creates it and calls no members).</summary>
Partial Public Class bsInvoiceFreeProduct
End Class
