' On load, finds the customer's tax base, asks bsOrderEntry for the matching schemes, and copies
' selected columns into a display table bound to the grid. Customer_ID and Customer_Type must be
' set before the form loads, because Load reads them once and nothing reloads later.
Imports BusServices

''' <summary>
''' Scheme status: the schemes in force on the login date for the customer that order entry passes
''' in (Customer_ID, and Customer_Type for the customer-type schemes), listed read-only.
''' </summary>
Public Class FrmSchemeStatus

    Dim mstrCustomer_ID As String = ""
    Dim mstrCustType As String = ""

    Public Property Customer_ID() As String
        Get
            Return mstrCustomer_ID
        End Get
        Set(ByVal value As String)
            mstrCustomer_ID = value
        End Set
    End Property

    Public Property Customer_Type() As String
        Get
            Return mstrCustType
        End Get
        Set(ByVal value As String)
            mstrCustType = value
        End Set
    End Property

    Private Sub FrmSchemeStatus_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objOrderEntry As New bsOrderEntry
        Dim dsTaxBase As DataSet
        Dim dsScheme As DataSet
        Dim strTaxBase As String = ""
        Try
            Me.Cursor = Cursors.AppStarting
            dsTaxBase = objOrderEntry.GetCustomerTaxBaseByIDJais(gStrLOBCode, gStrCompCode, gStrLocCode, mstrCustomer_ID)
            ' With no tax-base row, strTaxBase stays empty and is still passed to GetScheme. A
            ' DBNull TAX_BASE makes CStr throw, and the Catch reports it.
            If dsTaxBase.Tables(0).Rows.Count > 0 Then strTaxBase = CStr(dsTaxBase.Tables(0).Rows(0)("TAX_BASE"))
            dsScheme = objOrderEntry.GetScheme(gStrCompCode, gStrLOBCode, gStrLocCode, mstrCustomer_ID, mstrCustType, strTaxBase, gStrLoginDate, "", "")
            Dim dtList As New DataTable("Scheme")
            ' The columns are added without a type, so they default to String and every value,
            ' numbers included, is stored and sorted as text.
            For Each strCol As String In New String() {"Scheme No", "Scheme Type", "Product", "Description", "From Qty", "Upto Qty", "Base", "Free", "Valid From", "Valid Upto"}
                dtList.Columns.Add(strCol)
            Next
            ' The result must hold a table named "Scheme". Without one, this line throws into the
            ' Catch.
            For Each dr As DataRow In dsScheme.Tables("Scheme").Rows
                dtList.Rows.Add(dr("SCHEME_NO"), dr("SCHEME_TYPE_NAME"), dr("PROD_NAME"), dr("SCHEME_DESC"), dr("FROM_SLAB"), dr("UPTO_SLAB"), dr("BASE_VALUE"), dr("FREE_VALUE"), _
                                Format(dr("FROM_DT"), "dd/MM/yyyy"), Format(dr("UPTO_DT"), "dd/MM/yyyy"))
            Next
            dgvScheme.DataSource = dtList
            lblCount.Text = "Schemes : " & dtList.Rows.Count
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' An exception skips the reset inside the Try, so the cursor is restored here too.
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
