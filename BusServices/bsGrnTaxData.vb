''' <summary>The tax elements of a goods receipt (SndGrnTaxData); the tax details dialog creates one.</summary>
Partial Public Class bsGrnTaxData
End Class
