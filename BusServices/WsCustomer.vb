' Carries one customer-master form's field values to the service in a single object, and gives a
' new customer's MT margin grid its starting rows. Text fields default to "", numbers to 0, flags
' to False and dates to Date.MinValue, so a field the sender leaves unset arrives with that
' default instead of Nothing. GetMTMarginDetails reads products only and writes nothing.
Namespace WsCustomer

    ''' <summary>
    ''' What FrmCustomer sends to bsCustomer.InsertData / UpdateData: one property a field of the
    ''' form, named after the control it comes from.
    ''' </summary>
    <Serializable()> _
    Partial Public Class ObjCustomerDetails
        ''' <summary>
        ''' The String properties start as "", so a receiver can Trim or compare them without a
        ''' Nothing check.
        ''' </summary>
        Public Property cmbMandatory As String = ""
        Public Property CompanyCode As String = ""
        ''' <summary>
        ''' These validity dates are kept as text; any parsing or format check is left to whoever
        ''' reads them.
        ''' </summary>
        Public Property DtpLstValidDate As String = ""
        Public Property DtpCstValidDate As String = ""
        Public Property DtpDln1validDate As String = ""
        Public Property DtpDln2validDate As String = ""
        Public Property DtpDln3validDate As String = ""
        ''' <summary>
        ''' The combo-sourced properties hold the selected key value as text, not the displayed
        ''' name.
        ''' </summary>
        Public Property icmb3cust_type_id As String = ""
        Public Property icmbCustSubtypeid As String = ""
        Public Property icmb3TransporterID As String = ""
        Public Property icmbbstate_id As String = ""
        Public Property icmbcust_mkth_anal_id As String = ""
        Public Property icmbdstate_id As String = ""
        Public Property icmbloc_id As String = ""
        Public Property icmbtax_base As String = ""
        Public Property icmbTeam As String = ""
        Public Property LOBCode As String = ""
        Public Property LocId As String = ""
        Public Property Caption As String = ""
        Public Property UserID As String = ""
        Public Property txtacc_id As String = ""
        Public Property txtacc_name As String = ""
        Public Property txtbadd1 As String = ""
        Public Property txtbadd2 As String = ""
        Public Property txtbcity As String = ""
        Public Property txtbemail_id As String = ""
        Public Property txtbfax_no As String = ""
        Public Property txtbperson As String = ""
        Public Property txtbpin As String = ""
        Public Property txtbtel_no As String = ""
        Public Property txtburl As String = ""
        Public Property txtce_division As String = ""
        Public Property txtce_no As String = ""
        Public Property txtCst As String = ""
        Public Property TxtCustCode As String = ""
        Public Property txtdadd1 As String = ""
        Public Property txtdadd2 As String = ""
        Public Property txtdcity As String = ""
        Public Property txtdemail_id As String = ""
        Public Property txtdfax_no As String = ""
        Public Property txtdln As String = ""
        Public Property txtdln1 As String = ""
        Public Property txtdln2 As String = ""
        Public Property txtdperson As String = ""
        Public Property txtdpin As String = ""
        Public Property txtdtel_no As String = ""
        Public Property txtdurl As String = ""
        Public Property txtlst As String = ""
        Public Property txtpan_no As String = ""
        Public Property txtrange As String = ""
        ''' <summary>
        ''' ChkIsActive is text, unlike the Boolean flags below, so its meaning depends on the value
        ''' the form puts in.
        ''' </summary>
        Public Property ChkIsActive As String = ""
        Public Property TAX_DISC As String = ""
        Public Property BANK_BOOK As String = ""
        Public Property icmbCust_STax As String = ""
        Public Property cmbbcity As String = ""
        Public Property cmbdcity As String = ""
        Public Property TaxOnMaster As String = ""
        Public Property TaxOnMRP As String = ""
        Public Property TaxOnFree As String = ""
        Public Property txtbGSTNo As String = ""
        Public Property txtdGSTNo As String = ""
        Public Property CmbbGSTType As String = ""
        Public Property CmbdGSTType As String = ""
        Public Property txtbDistance As String = ""
        Public Property txtdDistance As String = ""
        ''' <summary>
        ''' The numeric fields are Double and default to 0. A blank form field therefore cannot be
        ''' told apart from an explicit zero.
        ''' </summary>
        Public Property txtClearancePeriod As Double
        Public Property txtcust_credit_days As Double
        Public Property txtcust_credit_limit As Double
        Public Property txtcust_min_desp_limit As Double
        Public Property txtcust_max_desp_limit As Double
        Public Property txtDepositPeriod As Double
        Public Property txtInterest As Double
        Public Property txtOctroi As Double
        Public Property TRADE_DISC As Double
        Public Property CASH_DISC As Double
        Public Property SP_DISC As Double
        Public Property STCK_MARGIN As Double
        Public Property MT_MARGIN As Double
        ''' <summary>
        ''' Boolean flags default to False when not set.
        ''' </summary>
        Public Property chkBillToBusiness As Boolean
        Public Property chkBillToDestination As Boolean
        Public Property FieldOfficer As Boolean
        ''' <summary>
        ''' Unset Date properties hold Date.MinValue.
        ''' </summary>
        Public Property DtpStartDate As Date
        Public Property LoginDate As Date
    End Class

    ''' <summary>The customer master's MT margin service.</summary>
    Partial Public Class WsCustomer

        ''' <summary>
        ''' The products of the company with the MT and stockist margins, empty, that a new customer's
        ''' MT Margin tab starts from (table MTMargin).
        ''' </summary>
        Public Function GetMTMarginDetails(ByVal strCompId As String, ByVal strLocId As String, ByVal strLobId As String) As DataSet
            Try
                ' The two "?" values are echoed as columns on every product row, so each row
                ' already carries the company and location it will be saved under. Both margins
                ' start as '' text, so the grid shows blank cells rather than zeros. The product
                ' query has no WHERE, so every row of SndHoProduct is listed, ordered by name.
                Return Db.GetDataSet("MTMargin", "SELECT ? AS COM_ID, ? AS LOC_ID, PROD_ID, PROD_CODE, PROD_NAME, '' AS MT_MARGIN, '' AS STCK_MARGIN FROM SndHoProduct ORDER BY PROD_NAME", strCompId, strLocId)
            Catch ex As Exception
                ' Only the message is kept; the original exception type and stack are not passed
                ' on.
                Throw New ApplicationException(ex.Message)
            End Try
        End Function

    End Class

End Namespace
