''' <summary>Credit / debit note services; cheque clearance only creates one (its members belong to the notes area).</summary>
Partial Public Class bsCDMiscelleanous
End Class
