#Region "Imports"
Imports System.Data.SqlClient
Imports CALDEMEX.Utilities
Imports CALDEMEX.BusServices


#End Region


Partial Public Class FrmPurchaseReturn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Column positions for the return-line grid, starting at 1 and rising by one, so inserting or
    ''' reordering a member shifts every later index.
    ''' </summary>
    Private Enum EnumFlxDetCols
        MSeq_ID = 1
        Seq_ID
        prod_id
        Prod_no
        Prod_Name
        GRNUom
        BatchNo
        GRNDetails
        MfgDate
        ExpDate
        Grnno
        GrnId
        GRNDate
        GRNFqty
        GRNqty
        purRetFQty
        purRetQty
        MRP
        nrp
        UED
        Rate
        Tax
        SurCharge
        tot
        ProdValue
        Purretvalue
        Disc
        REASONCODE
        Reason
        UpdateStock
        UCP
        Prod_Lob_Id
        PROD_NEAR_EXP_MONTH
        CGST
        SGST
        IGST
        ''' <summary>
        ''' Equals 37, one past IGST at 36, so it must stay the last member.
        ''' </summary>
        NoofCols
    End Enum
    ''' <summary>
    ''' Column positions for the returns list, also consecutive from 1.
    ''' </summary>
    Private Enum EnumflxListCols
        Supp_Name = 1
        Supp_ID
        PurRetNo
        PurRet_ID
        PurRet_Date
        RefNo
        RefDate
        LRNo
        LRDate
        Purretvalue
        DN_ID
        DN_NO
        Loc_Id
        Loc_Name
        Remarks
        Transporter
        Status
        Approval
        ''' <summary>
        ''' Evaluates to 19, one past Approval, and must stay the final member.
        ''' </summary>
        NoofCols
    End Enum


End Class
