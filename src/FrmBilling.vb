Imports System.Windows.Forms
Imports System.Data
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Imports System.Math

Public Class FrmBilling

    Dim ObjBillingElemnts As BusServices.bsBilling
    ''' <summary>
    ''' Grid column indexes, assigned in Load. ElDesc is 1 and NetVal is 12, so ColumnName gives the
    ''' grid 13 columns, with column 0 as the narrow row-header column.
    ''' </summary>
    Public pintColDocNo, pintColElId, pintColElDesc, pintColElPos, pintColBasis4Cal, pintColElPC, pintColElVal As Integer
    Public pintColEffect, pintColProductWise, pintColRounding, pintColNetVal, pintColBaseVal As Integer
    Dim blnEntry As Boolean
    Dim mblnInvoiceUDT As Boolean
    Dim mstrIsDDAttachedToInvoice As String
    Dim mstrCustomerType As String
    Dim mstrCNReasonType As String
    Public pstrACC As String
    Public xArrDocData, xArrElems, xArrSTaxes, xArrUElems As Boolean
    ''' <summary>
    ''' Set True by CmdOK_Click in CN/DN and purchase-return modes so the calling form can tell that
    ''' billing was completed for the document.
    ''' </summary>
    Public blnCalculated As Boolean
    ''' <summary>
    ''' Net value that CmdOK_Click posts for RGA and purchase return. FillElements sets it from the
    ''' element table it draws.
    ''' </summary>
    Public DblNetVal As Double = 0
    ''' <summary>
    ''' Quick-invoice data the caller supplies. It is passed both to the element calculation in Load
    ''' and to the quick-invoice insert in CmdOK_Click.
    ''' </summary>
    Public mDstQuickInvoice As DataSet
    ''' <summary>
    ''' When True, a purchase return is posted through InsertRequestData with all three stored
    ''' DataSets; otherwise it goes through InsertData.
    ''' </summary>
    Public gblnPurchaseRequest As Boolean

    ''' <summary>
    ''' Only stored and returned. Load and CmdOK_Click send fixed values for the matching request
    ''' fields instead of reading this property.
    ''' </summary>
    Public Property InvoiceUDT() As Boolean
        Get
            Return mblnInvoiceUDT
        End Get
        Set(ByVal value As Boolean)
            mblnInvoiceUDT = value
        End Set
    End Property
    Public Property IsDDAttachedToInvoice As String
        Get
            Return mstrIsDDAttachedToInvoice
        End Get
        Set(ByVal value As String)
            mstrIsDDAttachedToInvoice = value
        End Set
    End Property

    Public Property CustomerType() As String
        Get
            Return mstrCustomerType
        End Get
        Set(ByVal value As String)
            mstrCustomerType = value
        End Set
    End Property

    Public Property CNReasonType() As String
        Get
            Return mstrCNReasonType
        End Get
        Set(ByVal value As String)
            mstrCNReasonType = value
        End Set
    End Property

#Region " Windows Form Designer generated code "
    Private _dRowCNDN As DataRow
    ''' <summary>
    ''' The CN/DN line being billed. Load reads ids, prices, quantities, tax rates and the column at
    ''' ordinal 21 from it, and CmdOK_Click rebuilds the file key from its DocID, ProdID and Batch.
    ''' It must be set before the form loads in CN/DN mode.
    ''' </summary>
    Public Property drCNDN() As DataRow
        Get
            Return _dRowCNDN
        End Get
        Set(ByVal Value As DataRow)
            _dRowCNDN = Value
        End Set
    End Property
#End Region
    Private Sub FrmBilling_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub
    ''' <summary>
    ''' Builds the whole dialog in one pass. It assigns the grid column indexes, reads three
    ''' settings from IbisParameters.xml and fills the request object for the mode in
    ''' gstrBillingElementsFor. It then asks bsBilling for the element, tax and product-tax DataSets
    ''' and hands them to FillElements. Any exception is shown in a critical message box, and the
    ''' form stays open with whatever was drawn so far.
    ''' </summary>
    Public Sub FrmBilling_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Receives product-level tax rows only in the CN/DN branch, where its contents are also
        ' written to a ProductTax file.
        Dim DsTempProductTax As New DataSet

        Try
            ' The indexes are chained from the description column, so these lines alone fix the
            ' column order: ElDesc 1, DocNo 2, ElId 3, ElPos 4, Basis4Cal 5, ElPC 6, BaseVal 7,
            ' ElVal 8, Effect 9, ProductWise 10, Rounding 11, NetVal 12. ColumnName and
            ' FillElements read these fields, so they must be set before either runs.
            pintColElDesc = 1
            pintColDocNo = pintColElDesc + 1
            pintColElId = pintColDocNo + 1
            pintColElPos = pintColElId + 1
            pintColBasis4Cal = pintColElPos + 1
            pintColElPC = pintColBasis4Cal + 1
            pintColBaseVal = pintColElPC + 1
            pintColElVal = pintColBaseVal + 1
            pintColEffect = pintColElVal + 1
            pintColProductWise = pintColEffect + 1
            pintColRounding = pintColProductWise + 1
            pintColNetVal = pintColRounding + 1

            Dim objMisc As New BusServices.bsMiscelleanous
            Dim strConfigFilePath As String = gstrFilePath_IbisParameter & "IbisParameters.xml"
            Dim objMainUtilities As New BusServices.MainUtilities
            Dim ObjFnaBilling As New BusServices.WsPackList.FnaBilling
            Dim ObjLoginData As New BusServices.WsPackList.fnaLoginData
            Dim ObjFnaBillingElem As New BusServices.WsRetGoodAdv.FnaBillingElem
            Dim ObjLoginDatainfo As New BusServices.WsRetGoodAdv.fnaLoginInf

            Dim ObjFnaBillingElemPurReturn As New BusServices.WsPurchaseReturn.FnaBillingElemPurReturn
            Dim ObjLoginDatainfoPurReturn As New BusServices.WsPurchaseReturn.fnaLoginInfoPurReturn

            ' Each setting is looked up for the current company, LOB and location. Of the three,
            ' only gstrMasterAsPerSYTENIA is read again in this form, by HideRows, which compares
            ' it with "TRUE" exactly.
            gstrMasterAsPerSYTENIA = objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrMasterAsPerSYTENIA", strConfigFilePath, "")

            gstrValidateChequeAmount = objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gstrValidateChequeAmount", strConfigFilePath, "")
            gblnIsChequeMandatoryForOrder = objMisc.returnParamValue(gStrCompCode, gStrLOBCode, gStrLocCode, "gblnIsChequeMandatoryForOrder", strConfigFilePath, "")

            ' PackList and QuickInvoice share the FnaBilling request. TranType "INV" maps to ININ
            ' and "STN" to INST, and any other value leaves DocType as the new object holds it.
            ' Each mode fills a request of its own service type, paired with a login object built
            ' from the same session globals.
            If gstrBillingElementsFor = "PackList" Or gstrBillingElementsFor = "QuickInvoice" Then
                ObjFnaBilling.DocID = pstrDocID
                If TranType = "INV" Then
                    ObjFnaBilling.DocType = "ININ"
                ElseIf TranType = "STN" Then
                    ObjFnaBilling.DocType = "INST"
                End If

                ' The request always carries InvoiceUDT True and empty IsDDAttachedToInvoice,
                ' customerType and CNReasonType. The form properties with these names are not
                ' consulted here.
                ObjFnaBilling.InvoiceUDT = True
                ObjFnaBilling.BillBase = pstrBillBase
                ObjFnaBilling.IsDDAttachedToInvoice = ""

                ObjFnaBilling.customerType = ""
                ObjFnaBilling.CNReasonType = ""
                ObjFnaBilling.pstrACC = pstrACC_ID
                With ObjLoginData
                    .CompCode = gStrCompCode
                    .LOB = gStrLOBCode
                    .LocCode = gStrLocCode
                    .LogDate = gStrLoginDate
                    .UserId = gstrUserId
                    .LogYear = gStrLOBYear
                End With

            ElseIf gstrBillingElementsFor = "RGA" Then
                ' Every RGA request is sent as DocType CRNT with the fixed CNReasonType C000004,
                ' together with the caller's account id.
                ObjFnaBillingElem.DocID = pstrDocID
                ObjFnaBillingElem.DocType = "CRNT"
                ObjFnaBillingElem.InvoiceUDT = True
                ObjFnaBillingElem.BillBase = pstrBillBase
                ObjFnaBillingElem.IsDDAttachedToInvoice = ""

                ObjFnaBillingElem.customerType = ""
                ObjFnaBillingElem.CNReasonType = "C000004"
                ObjFnaBillingElem.pstrACC = pstrACC_ID

                With ObjLoginDatainfo
                    .CompCode = gStrCompCode
                    .LOB = gStrLOBCode
                    .LocCode = gStrLocCode
                    .LogDate = gStrLoginDate
                    .UserId = gstrUserId
                    .LogYear = gStrLOBYear
                End With


            ElseIf gstrBillingElementsFor = "PurchaseReturn" Then
                ' Purchase return also uses DocType ININ, but with its own fixed reason code.
                ' Unlike the other two requests, no account id is set on it.
                ObjFnaBillingElemPurReturn.DocID = pstrDocID
                ObjFnaBillingElemPurReturn.DocType = "ININ"
                ObjFnaBillingElemPurReturn.InvoiceUDT = True
                ObjFnaBillingElemPurReturn.BillBase = pstrBillBase
                ObjFnaBillingElemPurReturn.IsDDAttachedToInvoice = ""

                ObjFnaBillingElemPurReturn.customerType = ""
                ObjFnaBillingElemPurReturn.CNReasonType = "PR00001"

                With ObjLoginDatainfoPurReturn
                    .CompCode = gStrCompCode
                    .LOB = gStrLOBCode
                    .LocCode = gStrLocCode
                    .LogDate = gStrLoginDate
                    .UserId = gstrUserId
                    .LogYear = gStrLOBYear
                End With
            End If

            ' Header labels come from values set before the form is shown. The CN/DN branch below
            ' overwrites the account and document-number labels.
            LblDocDesc.Text = pstrDocDesc
            LblAccNo.Text = pstrACC
            LblDocNo.Text = pstrDocNo

            ' Must run after the indexes above and before FillElements, because it sizes the grid
            ' to pintColNetVal + 1 columns and clears it to the header row.
            ColumnName()

            ' This local shadows the form-level field of the same name, so loading leaves the
            ' field unset.
            Dim ObjBillingElemnts As New BusServices.bsBilling
            Dim strErrMessage As String = ""
            Dim gDsElement As DataSet
            Dim gDsTax As DataSet
            Dim gStaxProduct As DataSet
            ' Each branch creates three empty DataSets that the business call fills in place, and
            ' strErrMessage takes the call's reply text. A mode that matches no branch leaves
            ' gDsElement as Nothing, so nothing is drawn.
            If gstrBillingElementsFor = "PackList" Then
                gDsElement = New DataSet
                gDsTax = New DataSet
                gStaxProduct = New DataSet
                strErrMessage = ObjBillingElemnts.AssignParameters(ObjFnaBilling, ObjLoginData, gDsElement, gDsTax, gStaxProduct)

            ElseIf gstrBillingElementsFor = "RGA" Then
                gDsElement = New DataSet
                gDsTax = New DataSet
                gStaxProduct = New DataSet
                strErrMessage = ObjBillingElemnts.AssignParametersRGA(ObjFnaBillingElem, ObjLoginDatainfo, gDsElement, gDsTax, gStaxProduct)
                ' Saves the RGA results to three XML files right away. CmdOK_Click rebuilds its
                ' RGA DataSets from those files rather than from the grid.
                CreateXml_RGACreditNote(gstrFilePath_IbisParameter, gDsElement, gDsTax, gStaxProduct)

            ElseIf gstrBillingElementsFor = "QuickInvoice" Then
                gDsElement = New DataSet
                gDsTax = New DataSet
                gStaxProduct = New DataSet
                ' Differs from the PackList call only by also passing mDstQuickInvoice, which the
                ' caller must have set.
                strErrMessage = ObjBillingElemnts.AssignParametersQuickInvoice(ObjFnaBilling, ObjLoginData, gDsElement, gDsTax, gStaxProduct, mDstQuickInvoice)

            ElseIf gstrBillingElementsFor = "PurchaseReturn" Then
                gDsElement = New DataSet
                gDsTax = New DataSet
                gStaxProduct = New DataSet
                ' dsDocData is the Friend DataSet the caller fills with the purchase-return lines
                ' before the form loads.
                strErrMessage = ObjBillingElemnts.AssignParametersPurReturn(ObjFnaBillingElemPurReturn, ObjLoginDatainfoPurReturn, gDsElement, gDsTax, gStaxProduct, dsDocData)

                ' Copies are kept because CmdOK_Click posts these same three DataSets for a
                ' purchase return instead of recomputing them.
                Me.dsPurReturnTax = gDsElement.Copy
                Me.dsPurReturnProdTax = gDsTax.Copy
                Me.dsPurReturnProdWiseTax = gStaxProduct.Copy

            ElseIf gstrBillingElementsFor = "CN/DNForm" Then

                Dim obj As New BusServices.bsCDMiscelleanous
                ' In CN/DN mode the header shows the invoice. Its number is the DocNo from drCNDN,
                ' prefixed with the text that ConcatinateToDocNo returns for the location, LOB and
                ' company.
                LblDoc.Text = "INV No."
                LblAccNo.Text = drCNDN("AccName")
                LblDocNo.Text = obj.ConcatinateToDocNo(gStrLocCode, gStrLOBCode, gStrCompCode) & drCNDN("DocNo")

                ''2nd Change(29/04/2004) Beginning
                ''Scheme Capture at Cn/DN

                Dim dsTax As New DataSet
                ' The account's tax base is looked up in the TaxElement table, and an empty table
                ' leaves pstrBillBase at the caller's value. If the table has rows but none for
                ' this account, the filtered view is empty, so reading its first item throws and
                ' ends the load in the message box.
                dsTax = obj.OpenData(gStrLocCode, gStrLOBCode, gStrCompCode, gStrLOBYear, drCNDN("AccId"))
                If dsTax.Tables("TaxElement").Rows.Count > 0 Then
                    dsTax.Tables("TaxElement").DefaultView.RowFilter = "ACC_ID='" & drCNDN("AccId") & "'"
                    pstrBillBase = dsTax.Tables("TaxElement").DefaultView.Item(0).Item("TAX_BASE")
                End If

                ' Carries one product line of the note: document, product, batch and account ids,
                ' quantities and prices from drCNDN, plus the reason code that decides which price
                ' and tax fields are filled below.
                Dim Obj1 As New BusServices.WSCDMiscelleanous.CnDnBillingElement

                Obj1.LobId = gStrLOBCode
                Obj1.LocID = gStrLocCode
                Obj1.docId = drCNDN("DocID")
                Obj1.prodId = drCNDN("ProdID")
                Obj1.batchId = drCNDN("Batch")
                Obj1.AccId = drCNDN("AccId")
                Obj1.Mrp = drCNDN("Mrp")
                Obj1.billBase = pstrBillBase
                Obj1.docType = "CRNT"
                Obj1.reasonId = gstrCDReasonType

                Obj1.Ucp = drCNDN("Ucp")

                Obj1.Qty = drCNDN("Qty")
                Obj1.FreeQty = drCNDN("FreeQty")
                Obj1.ComId = gStrCompCode
                Obj1.DocNo = drCNDN("DocNo")
                ' Read by ordinal 21, not by name, so the column order of the row the caller
                ' supplies matters here.
                Obj1.DiscPer = drCNDN(21)
                Obj1.UED = drCNDN("UED")

                ' Reason codes fall into three groups. The first sends the price difference and
                ' the plain sales-tax rate. The second sends the full price with either the row's
                ' own tax rates or, when ablnDiff is True, SalesTaxDiff. C000005 sends a
                ' discount-difference amount. Any other code leaves price, discRate and staxRate
                ' unset.
                Select Case gstrCDReasonType

                    Case "C000002", "D000002", "C000017"
                        Obj1.price = drCNDN("PriceDiff")
                        Obj1.discRate = drCNDN("DiscRate")
                        Obj1.staxRate = drCNDN("STax")

                    Case "C000003", "D000003"
                        Obj1.price = drCNDN("Price")
                        Obj1.discRate = drCNDN("DiscRate")

                        If ablnDiff = False Then
                            Obj1.staxRate = drCNDN("STax")
                            'For MOPU/AOPU cases
                            Obj1.CGST = drCNDN("CGST")
                            Obj1.SGST = drCNDN("SGST")
                            Obj1.IGST = drCNDN("IGST")
                        Else
                            Obj1.staxRate = drCNDN("SalesTaxDiff")

                            'For MOPU/AOPU cases
                            If drCNDN("CGST") >= 0 Then
                                Obj1.CGST = drCNDN("SalesTaxDiff")
                                Obj1.SGST = drCNDN("SalesTaxDiff")
                            End If
                            If drCNDN("IGST") >= 0 Then
                                Obj1.IGST = drCNDN("SalesTaxDiff")
                            End If

                        End If
                    Case "C000005"
                        ' Price becomes the value of the discount difference: Price 200 and
                        ' DiscRateDiff 5 give (200 * 5) / 100 = 10. Val turns non-numeric text
                        ' into 0, so a missing rate yields a price of 0.
                        Obj1.price = (Val(drCNDN("Price")) * Val(drCNDN("DiscRateDiff"))) / 100
                        Obj1.staxRate = drCNDN("STax")
                        Obj1.discRate = Val(drCNDN("DiscRate"))
                        lblUCPVal.Visible = False

                End Select

                gDsElement = New DataSet
                gDsTax = New DataSet
                ' Product-level taxes come back in DsTempProductTax rather than gStaxProduct.
                ' gStaxProduct therefore stays Nothing in this mode, and FillElements skips its
                ' MRP total.
                strErrMessage = ObjBillingElemnts.billingElements(gDsElement, gDsTax, Obj1, DsTempProductTax)

                ''2nd Change Ending(29/04/2004)

#Region " Record Change only Beginning "
                ' Files are written only when both the element and the tax table have rows. Both
                ' sides of And are evaluated, so each DataSet must hold at least one table.
                If gDsElement.Tables(0).Rows.Count > 0 And gDsTax.Tables(0).Rows.Count > 0 Then

                    Dim strRowFilter As String = ""
                    ' The key joins document, product and batch ids and turns spaces and slashes
                    ' into hyphens so it can be used in a file name: "INV 1/2", "P01" and "B 9"
                    ' become "INV-1-2P01B-9". CmdOK_Click builds the same key to read the files
                    ' back.
                    strRowFilter = drCNDN("DocID") & drCNDN("ProdID") & drCNDN("Batch")

                    strRowFilter = Replace(strRowFilter, " ", "-")
                    strRowFilter = Replace(strRowFilter, "/", "-")

                    Dim strDirStore As String = gstrFilePath_IbisParameter & "CrdNdebN"
                    If Directory.Exists(strDirStore) = False Then
                        Dim dirInfo As DirectoryInfo
                        dirInfo = Directory.CreateDirectory(strDirStore)
                    End If

                    ' Without ablnDiff the files go to CrdNdebN, the folder CmdOK_Click reads for
                    ' reason C000005. With ablnDiff they go to CrdNdebNNew, which is hidden when
                    ' first created. WriteXml replaces an existing file with the same key.
                    If ablnDiff = False Then
                        gDsElement.WriteXml(strDirStore & "/TaxData" & strRowFilter & ".xml")
                        gDsTax.WriteXml(strDirStore & "/SalesTax" & strRowFilter & ".xml")
                        DsTempProductTax.WriteXml(strDirStore & "/ProductTax" & strRowFilter & ".xml")
                    Else

                        strDirStore = gstrFilePath_IbisParameter & "CrdNdebNNew"
                        If Directory.Exists(strDirStore) = False Then
                            Dim dirInfo As DirectoryInfo
                            dirInfo = Directory.CreateDirectory(strDirStore)
                            dirInfo.Attributes = FileAttributes.Hidden
                        End If

                        gDsElement.WriteXml(strDirStore & "/TaxData" & strRowFilter & ".xml")
                        gDsTax.WriteXml(strDirStore & "/SalesTax" & strRowFilter & ".xml")
                        DsTempProductTax.WriteXml(strDirStore & "/ProductTax" & strRowFilter & ".xml")

                    End If

                End If
#End Region

            End If
            ' The DataSets are saved and drawn only when the business call returned an empty
            ' message. Otherwise the grid keeps only its header row.
            If strErrMessage <> "" Then

            Else
                ObjBillingElemnts = Nothing

                ' DSTemp.xml and DSTempTax.xml are snapshots of the element and tax tables;
                ' FrmBilling_Closed deletes them.
                If (gDsElement Is Nothing) = False Then
                    ''1st Change(29/04/2004) Beginning
                    Dim objxmlDoc1 As New XmlDataDocument(gDsElement)
                    objxmlDoc1.Save(gstrFilePath_IbisParameter & "DSTemp.xml")
                    ''1st Change Ending(29/04/2004)
                    Dim objxmlDoc2 As New XmlDataDocument(gDsTax)
                    objxmlDoc2.Save(gstrFilePath_IbisParameter & "DSTempTax.xml")
                    FillElements(gDsElement, gDsTax, gStaxProduct)
                End If
            End If
            ' The edit box stays hidden until FgrEle_EnterCell lands on a user-entry row.
            TxtEle.Visible = False

            objMainUtilities = Nothing
            ObjFnaBilling = Nothing
            ObjLoginData = Nothing
            ObjFnaBillingElem = Nothing
            ObjLoginDatainfo = Nothing

        Catch ex As Exception
            ' Any failure above, including a service or file error, is reported here, and loading
            ' stops at the step that failed.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the RGA element, tax and product-wise tax tables from the three files written by
    ''' CreateXml_RGACreditNote. Attributes are read by position, not by name, so their order must
    ''' match the writer's exactly. Each DataSet passed in must already have a first table with the
    ''' target columns. Each child element becomes a row whatever its name, and results come back
    ''' only through the DataSets and StrMes.
    ''' </summary>
    Public Function ReadRGACreditNote_XMLFile(ByVal StrFilePath As String, ByVal StrFilePath1 As String, ByVal DSGrid As DataSet, _
                                              ByVal DSGridTax As DataSet, ByRef StrMes As String, ByVal DstaxProdWise As DataSet, _
                                              ByVal StrFilePath2 As String)
        Try
            Dim ElType, Formula As String
            Dim StrBasis4Cal, StrDocNo, StrEffect, StrElDesc, StrElId, StrElpos As String
            Dim DecElPc, DecElVal, DecNetVal, DecRounding As Double
            Dim StrProductWise As String
            StrMes = ""

            Dim DocXML As New XmlDocument
            ' With XmlResolver set to Nothing, the loader fetches no external DTDs or entities
            ' named in the file.
            DocXML.XmlResolver = Nothing

            DocXML.Load(StrFilePath)
            Dim ObjItemList As XmlNodeList
            Dim ObjNode As XmlNode
            Dim ObjAttrColl As XmlAttributeCollection
            ObjItemList = DocXML.DocumentElement.ChildNodes
            ' Every element row is added, including those whose DocNo was written as "NULL".
            For Each ObjNode In ObjItemList
                ObjAttrColl = ObjNode.Attributes
                Dim DRowGrid As DataRow
                DRowGrid = DSGrid.Tables(0).NewRow()
                DRowGrid.Item("Basis4Cal") = ObjAttrColl(0).InnerText
                DRowGrid.Item("DocNo") = ObjAttrColl(1).InnerText
                DRowGrid.Item("Effect") = ObjAttrColl(2).InnerText
                DRowGrid.Item("ElDesc") = ObjAttrColl(3).InnerText
                DRowGrid.Item("ElId") = ObjAttrColl(4).InnerText
                DRowGrid.Item("ElPc") = ObjAttrColl(5).InnerText
                DRowGrid.Item("ElPos") = ObjAttrColl(6).InnerText
                DRowGrid.Item("ElVal") = ObjAttrColl(7).InnerText
                DRowGrid.Item("NetVal") = ObjAttrColl(8).InnerText
                DRowGrid.Item("ProductWise") = ObjAttrColl(9).InnerText
                DRowGrid.Item("Rounding") = ObjAttrColl(10).InnerText

                DSGrid.Tables(0).Rows.Add(DRowGrid)
            Next

            DocXML.Load(StrFilePath1)
            Dim ObjItemList1 As XmlNodeList
            Dim ObjNode1 As XmlNode
            Dim ObjAttrColl1 As XmlAttributeCollection
            ObjItemList1 = DocXML.DocumentElement.ChildNodes
            For Each ObjNode1 In ObjItemList1
                ObjAttrColl1 = ObjNode1.Attributes
                ' Tax rows whose DocNo attribute reads exactly "NULL" had a null DocNo in the
                ' source table and are left out.
                If Not (ObjAttrColl1(1).InnerText = "NULL") Then
                    Dim DRowGridTax As DataRow
                    DRowGridTax = DSGridTax.Tables(0).NewRow()
                    DRowGridTax.Item("BaseVal") = ObjAttrColl1(0).InnerText
                    DRowGridTax.Item("DocNo") = ObjAttrColl1(1).InnerText
                    DRowGridTax.Item("ElId") = ObjAttrColl1(2).InnerText
                    DRowGridTax.Item("Pc") = ObjAttrColl1(3).InnerText
                    DRowGridTax.Item("ElVal") = ObjAttrColl1(4).InnerText
                    DRowGridTax.Item("ElType") = ObjAttrColl1(5).InnerText
                    DRowGridTax.Item("Slab") = ObjAttrColl1(6).InnerText

                    DSGridTax.Tables(0).Rows.Add(DRowGridTax)
                End If
            Next

            DocXML.Load(StrFilePath2)
            Dim ObjItemList2 As XmlNodeList
            Dim ObjNode2 As XmlNode
            Dim ObjAttrColl2 As XmlAttributeCollection
            ObjItemList2 = DocXML.DocumentElement.ChildNodes
            For Each ObjNode2 In ObjItemList2
                ObjAttrColl2 = ObjNode2.Attributes
                If Not (ObjAttrColl2(1).InnerText = "NULL") Then
                    Dim DrowProdWise As DataRow
                    DrowProdWise = DstaxProdWise.Tables(0).NewRow()
                    DrowProdWise.Item("BaseVal") = ObjAttrColl2(0).InnerText
                    DrowProdWise.Item("DocNo") = ObjAttrColl2(1).InnerText
                    DrowProdWise.Item("ElId") = ObjAttrColl2(2).InnerText
                    DrowProdWise.Item("PC") = ObjAttrColl2(3).InnerText
                    DrowProdWise.Item("ElVal") = ObjAttrColl2(4).InnerText
                    DrowProdWise.Item("ElType") = ObjAttrColl2(5).InnerText
                    DrowProdWise.Item("Formula") = ObjAttrColl2(6).InnerText
                    DrowProdWise.Item("ProdId") = ObjAttrColl2(7).InnerText
                    DrowProdWise.Item("BatchId") = ObjAttrColl2(8).InnerText
                    DrowProdWise.Item("MaindocId") = ObjAttrColl2(9).InnerText

                    DstaxProdWise.Tables(0).Rows.Add(DrowProdWise)
                End If
            Next

        Catch ex As Exception
            ' Any failure, not only a missing file, sets this text. The exception is then rethrown
            ' with the form and method names, so the caller gets both.
            StrMes = "File Not Found"
            Throw New ApplicationException(ex.Message + ControlChars.NewLine + Me.GetType.Name + ":" + ex.TargetSite.Name)
        End Try

    End Function

    Friend dsCrNoteSchemeTax, dsCrNoteSchemeSalesTax, dsCrNoteSchemeSalesProductTax As DataSet
    ''' <summary>
    ''' Writes the three RGA DataSets produced at load into RGACreditNote.xml, RGACreditNoteTax.xml
    ''' and RGACreditNoteTaxProdWise.xml in the given folder. Each row becomes one element with
    ''' every column as an attribute, in the order ReadRGACreditNote_XMLFile relies on.
    ''' XmlTextWriter creates each file anew, so earlier files are replaced.
    ''' </summary>
    Private Sub CreateXml_RGACreditNote(ByVal StrFilePath As String, ByVal DSGrid As DataSet, ByVal DSGridTax As DataSet, ByVal DsTaxProdWise As DataSet)
        Dim XMLObjWrite, XMLObjWriteTax, XMLObjWriteTaxProdWise As XmlTextWriter
        Try
            Dim DecBaseVal, DecElVal, DecPC As Double
            Dim StrDocNo, StrElId, StrElType, Formula, Prodid, batchid, MainDocId As String
            Dim StrPC, strSlab As String

            Dim StrFilePath1, StrFilePath2 As String
            ' Both copies keep the bare folder, because StrFilePath itself gets the first file
            ' name appended.
            StrFilePath1 = StrFilePath
            StrFilePath2 = StrFilePath
            StrFilePath += "RGACreditNote.xml"
            XMLObjWrite = New XmlTextWriter(StrFilePath, System.Text.Encoding.UTF8)

            ' Passing True marks the document as standalone in its XML declaration.
            XMLObjWrite.WriteStartDocument(True)
            XMLObjWrite.WriteStartElement("RGACreditNote")
            Dim dRowCustDtl As DataRow
            Dim dRowTax As DataRow
            Dim dRowProdTax As DataRow

            For Each dRowCustDtl In DSGrid.Tables(0).Rows
                Dim StrBasis4Cal, StrEffect, StrElDesc, StrElpos As String
                Dim DecElPc, DecNetVal, DecRounding As Double
                Dim StrProductWise As String

                ' Null text columns are written as the text "NULL", which is how the reader later
                ' recognises null tax rows. Null numeric columns are written as 0.
                StrBasis4Cal = IIf(IsDBNull(dRowCustDtl.Item("Basis4Cal")), "NULL", dRowCustDtl.Item("Basis4Cal"))
                StrDocNo = IIf(IsDBNull(dRowCustDtl.Item("DocNo")), "NULL", dRowCustDtl.Item("DocNo"))
                StrEffect = IIf(IsDBNull(dRowCustDtl.Item("Effect")), "NULL", dRowCustDtl.Item("Effect"))
                StrElDesc = IIf(IsDBNull(dRowCustDtl.Item("ElDesc")), "NULL", dRowCustDtl.Item("ElDesc"))
                StrElId = IIf(IsDBNull(dRowCustDtl.Item("ElId")), "NULL", dRowCustDtl.Item("ElId"))
                DecElPc = IIf(IsDBNull(dRowCustDtl.Item("ElPc")), 0, dRowCustDtl.Item("ElPc"))
                StrElpos = IIf(IsDBNull(dRowCustDtl.Item("ElPos")), "NULL", dRowCustDtl.Item("ElPos"))
                DecElVal = IIf(IsDBNull(dRowCustDtl.Item("ElVal")), 0, dRowCustDtl.Item("ElVal"))
                DecNetVal = IIf(IsDBNull(dRowCustDtl.Item("NetVal")), 0, dRowCustDtl.Item("NetVal"))
                StrProductWise = IIf(IsDBNull(dRowCustDtl.Item("ProductWise")), "NULL", dRowCustDtl.Item("ProductWise"))
                DecRounding = IIf(IsDBNull(dRowCustDtl.Item("Rounding")), 0, dRowCustDtl.Item("Rounding"))

                ' Each row's element is named after its DocNo, so an empty DocNo is replaced with
                ' "Null" to keep the element name non-empty.
                If StrDocNo = "" Then
                    StrDocNo = "Null"
                End If

                XMLObjWrite.WriteStartElement(StrDocNo)
                XMLObjWrite.WriteAttributeString("Basis4Cal", StrBasis4Cal)
                XMLObjWrite.WriteAttributeString("DocNo", StrDocNo)
                XMLObjWrite.WriteAttributeString("Effect", StrEffect)
                XMLObjWrite.WriteAttributeString("ElDesc", StrElDesc)
                XMLObjWrite.WriteAttributeString("ElId", StrElId)
                XMLObjWrite.WriteAttributeString("ElPc", DecElPc)
                XMLObjWrite.WriteAttributeString("ElPos", StrElpos)
                XMLObjWrite.WriteAttributeString("ElVal", DecElVal)
                XMLObjWrite.WriteAttributeString("NetVal", DecNetVal)
                XMLObjWrite.WriteAttributeString("ProductWise", StrProductWise)
                XMLObjWrite.WriteAttributeString("Rounding", DecRounding)
                XMLObjWrite.WriteEndElement()

            Next
            ' Closes the root element, then flushes and closes the writer, so the file is complete
            ' before the next one is opened in the same folder.
            XMLObjWrite.WriteEndElement()
            XMLObjWrite.WriteEndDocument()
            XMLObjWrite.Flush()
            XMLObjWrite.Close()

            StrFilePath1 += "RGACreditNoteTax.xml"
            XMLObjWriteTax = New XmlTextWriter(StrFilePath1, System.Text.Encoding.UTF8)

            XMLObjWriteTax.WriteStartDocument(True)
            XMLObjWriteTax.WriteStartElement("RGACreditNoteTax")
            ' Same pattern for the tax table. Slab is kept so the reader can restore it.
            For Each dRowTax In DSGridTax.Tables(0).Rows
                DecBaseVal = IIf(IsDBNull(dRowTax.Item("BaseVal")), 0, dRowTax.Item("BaseVal"))
                StrDocNo = IIf(IsDBNull(dRowTax.Item("DocNo")), "NULL", dRowTax.Item("DocNo"))
                StrElId = IIf(IsDBNull(dRowTax.Item("ElId")), "NULL", dRowTax.Item("ElId"))
                StrElType = IIf(IsDBNull(dRowTax.Item("ElType")), "NULL", dRowTax.Item("ElType"))
                DecElVal = IIf(IsDBNull(dRowTax.Item("ElVal")), 0, dRowTax.Item("ElVal"))
                StrPC = IIf(IsDBNull(dRowTax.Item("PC")), "NULL", dRowTax.Item("PC"))
                strSlab = IIf(IsDBNull(dRowTax.Item("Slab")), "NULL", dRowTax.Item("Slab"))
                If StrDocNo = "" Then
                    StrDocNo = "Null"
                End If

                XMLObjWriteTax.WriteStartElement(StrDocNo)
                XMLObjWriteTax.WriteAttributeString("BaseVal", DecBaseVal)
                XMLObjWriteTax.WriteAttributeString("DocNo", StrDocNo)
                XMLObjWriteTax.WriteAttributeString("ElId", StrElId)
                XMLObjWriteTax.WriteAttributeString("Pc", StrPC)
                XMLObjWriteTax.WriteAttributeString("ElVal", DecElVal)
                XMLObjWriteTax.WriteAttributeString("ElType", StrElType)
                XMLObjWriteTax.WriteAttributeString("Slab", strSlab)
                XMLObjWriteTax.WriteEndElement()

            Next

            XMLObjWriteTax.WriteEndElement()
            XMLObjWriteTax.WriteEndDocument()
            XMLObjWriteTax.Flush()
            XMLObjWriteTax.Close()

            StrFilePath2 += "RGACreditNoteTaxProdWise.xml"
            XMLObjWriteTaxProdWise = New XmlTextWriter(StrFilePath2, System.Text.Encoding.UTF8)

            XMLObjWriteTaxProdWise.WriteStartDocument(True)
            XMLObjWriteTaxProdWise.WriteStartElement("RGACreditNoteTaxProdWise")
            ' Product-wise rows also carry product, batch and main-document ids, which tie each
            ' tax to its line.
            For Each dRowProdTax In DsTaxProdWise.Tables(0).Rows
                DecBaseVal = IIf(IsDBNull(dRowProdTax.Item("BaseVal")), 0, dRowProdTax.Item("BaseVal"))
                StrDocNo = IIf(IsDBNull(dRowProdTax.Item("DocNo")), "NULL", dRowProdTax.Item("DocNo"))
                StrElId = IIf(IsDBNull(dRowProdTax.Item("ElId")), "NULL", dRowProdTax.Item("ElId"))
                StrElType = IIf(IsDBNull(dRowProdTax.Item("ElType")), "NULL", dRowProdTax.Item("ElType"))
                DecElVal = IIf(IsDBNull(dRowProdTax.Item("ElVal")), 0, dRowProdTax.Item("ElVal"))
                StrPC = IIf(IsDBNull(dRowProdTax.Item("PC")), "NULL", dRowProdTax.Item("PC"))
                Formula = IIf(IsDBNull(dRowProdTax.Item("Formula")), "NULL", dRowProdTax.Item("Formula"))
                Prodid = IIf(IsDBNull(dRowProdTax.Item("PRODID")), "NULL", dRowProdTax.Item("PRODID"))
                batchid = IIf(IsDBNull(dRowProdTax.Item("BatchID")), "NULL", dRowProdTax.Item("BatchId"))
                MainDocId = IIf(IsDBNull(dRowProdTax.Item("MAINDocID")), "NULL", dRowProdTax.Item("MAINDocID"))

                If StrDocNo = "" Then
                    StrDocNo = "Null"
                End If

                XMLObjWriteTaxProdWise.WriteStartElement(StrDocNo)
                XMLObjWriteTaxProdWise.WriteAttributeString("BaseVal", DecBaseVal)
                XMLObjWriteTaxProdWise.WriteAttributeString("DocNo", StrDocNo)
                XMLObjWriteTaxProdWise.WriteAttributeString("ElId", StrElId)
                XMLObjWriteTaxProdWise.WriteAttributeString("Pc", StrPC)
                XMLObjWriteTaxProdWise.WriteAttributeString("ElVal", DecElVal)
                XMLObjWriteTaxProdWise.WriteAttributeString("ElType", StrElType)
                XMLObjWriteTaxProdWise.WriteAttributeString("Formula", Formula)
                XMLObjWriteTaxProdWise.WriteAttributeString("ProdId", Prodid)
                XMLObjWriteTaxProdWise.WriteAttributeString("BatchId", batchid)
                XMLObjWriteTaxProdWise.WriteAttributeString("MainDocId", MainDocId)
                XMLObjWriteTaxProdWise.WriteEndElement()
            Next

            XMLObjWriteTaxProdWise.WriteEndElement()
            XMLObjWriteTaxProdWise.WriteEndDocument()
            XMLObjWriteTaxProdWise.Flush()
            XMLObjWriteTaxProdWise.Close()


        Catch ex As Exception
            If XMLObjWrite IsNot Nothing Then XMLObjWrite.Close()
            If XMLObjWriteTax IsNot Nothing Then XMLObjWriteTax.Close()
            If XMLObjWriteTaxProdWise IsNot Nothing Then XMLObjWriteTaxProdWise.Close()
            Throw New ApplicationException(ex.Message + ControlChars.NewLine + Me.GetType.Name + ":" + ex.TargetSite.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the grid header and column widths. Columns of width 0 (DocNo, ElId, ElPos,
    ''' Basis4Cal, ProductWise, Rounding) stay hidden but still hold the values that FillElements
    ''' writes and that the cell events and HideRows read. Only Element, %, On, Value, Effect and
    ''' Net Value are visible.
    ''' </summary>
    Private Sub ColumnName()
        With FgrEle
            .Cols = pintColNetVal + 1
            .set_ColWidth(0, 250)
            .set_ColWidth(pintColDocNo, 0)
            .set_TextMatrix(0, pintColDocNo, "")
            .set_ColWidth(pintColElId, 0)
            .set_TextMatrix(0, pintColElId, "")
            .set_ColWidth(pintColElDesc, 3000)
            .set_TextMatrix(0, pintColElDesc, "Element")
            .set_ColWidth(pintColElPos, 0)
            .set_TextMatrix(0, pintColElPos, "")
            .set_ColWidth(pintColBasis4Cal, 0)
            .set_TextMatrix(0, pintColBasis4Cal, "")
            .set_ColWidth(pintColElPC, 500)
            .set_TextMatrix(0, pintColElPC, "%")
            .set_ColAlignment(pintColElPC, 7)
            .set_ColWidth(pintColBaseVal, 750)
            .set_TextMatrix(0, pintColBaseVal, "On")
            .set_ColAlignment(pintColBaseVal, 7)
            .set_ColWidth(pintColElVal, 1100)
            .set_TextMatrix(0, pintColElVal, "Value")
            .set_ColAlignment(pintColElVal, 7)
            .set_ColWidth(pintColEffect, 600)
            .set_TextMatrix(0, pintColEffect, "Effect")
            .set_ColAlignment(pintColEffect, 3)
            .set_ColWidth(pintColProductWise, 0)
            .set_TextMatrix(0, pintColProductWise, "")
            .set_ColWidth(pintColRounding, 0)
            .set_TextMatrix(0, pintColRounding, "")
            .set_ColWidth(pintColNetVal, 1600)
            .set_TextMatrix(0, pintColNetVal, "Net Value")
            .set_ColAlignment(pintColNetVal, 7)
            ' Drops all data rows so the grid starts with the header row only.
            .Rows = 1
        End With
    End Sub

    ''' <summary>
    ''' Replaced by copies of the service results when a purchase return loads; CmdOK_Click posts
    ''' them.
    ''' </summary>
    Private dsPurReturnTax As New DataSet
    Private dsPurReturnProdTax As New DataSet
    Private dsPurReturnProdWiseTax As New DataSet
    ''' <summary>
    ''' Draws one grid line per element, except for the listed element ids, which get one line per
    ''' matching tax row instead. Rate and base value come from tax rows matched on ElId, and
    ''' zero-value lines are kept but collapsed to height 0. It then sets DblNetVal, totals
    ''' MRP-based base values and calls HideRows. DsTemp and DsTempTax must each have a first table,
    ''' while dsTaxProdWise may be Nothing.
    ''' </summary>
    Public Sub FillElements(ByVal DsTemp As DataSet, ByVal DsTempTax As DataSet, ByVal dsTaxProdWise As DataSet)
        Try
            Dim i, j, WaxRow, IntRow, intQtyDeci, intRateDeci As Integer
            Dim objMainUtilities As New BusServices.MainUtilities

            Dim DecVal, DecNetVal, tmpBaseValue As Double

            Dim blnShift As Boolean
            Dim DblNetMRPVal As Double = 0

            With FgrEle
                ' The grid is hidden while rows are added and shown again once every element is
                ' drawn.
                .Visible = False
                .Rows = 1
                For IntRow = 0 To DsTemp.Tables(0).Rows.Count - 1
                    blnShift = True
                    ' Elements with these ids are drawn in the Else branch from their tax rows.
                    ' All other elements take one line each from their own row.
                    If Trim(DsTemp.Tables(0).Rows(IntRow).Item("ElId")) <> "06" And Trim(DsTemp.Tables(0).Rows(IntRow).Item("ElId")) <> "07" And _
                       Trim(DsTemp.Tables(0).Rows(IntRow).Item("ElId")) <> "11" And Trim(DsTemp.Tables(0).Rows(IntRow).Item("ElId")) <> "99" And _
                       Trim(DsTemp.Tables(0).Rows(IntRow).Item("ElId")) <> "25" And Trim(DsTemp.Tables(0).Rows(IntRow).Item("ElId")) <> "26" And _
                       Trim(DsTemp.Tables(0).Rows(IntRow).Item("ElId")) <> "81" And Trim(DsTemp.Tables(0).Rows(IntRow).Item("ElId")) <> "82" And _
                       Trim(DsTemp.Tables(0).Rows(IntRow).Item("ElId")) <> "83" And Trim(DsTemp.Tables(0).Rows(IntRow).Item("ElId")) <> "84" Then
                        If Trim(DsTemp.Tables(0).Rows(IntRow).Item("ElId")) = "07" Then
                            If CustomerType <> "04" Then
                                blnShift = False
                            Else
                                blnShift = False
                            End If
                        End If
                        If blnShift = True Then
                            .Rows = .Rows + 1
                            .Row = .Rows - 1
                            .set_TextMatrix(.Rows - 1, pintColDocNo, DsTemp.Tables(0).Rows(IntRow).Item("DocNo"))
                            .set_TextMatrix(.Rows - 1, pintColElId, DsTemp.Tables(0).Rows(IntRow).Item("ElId"))
                            .set_TextMatrix(.Rows - 1, pintColElDesc, StrConv(DsTemp.Tables(0).Rows(IntRow).Item("ElDesc"), VbStrConv.ProperCase))
                            .set_TextMatrix(.Rows - 1, pintColElPos, DsTemp.Tables(0).Rows(IntRow).Item("ElPos"))
                            ' Position-1 rows other than element 10 keep the grid's default
                            ' height; every other row is set to the minimum row height.
                            If Trim(DsTemp.Tables(0).Rows(IntRow).Item("ElPos")) = "1" And Trim(DsTemp.Tables(0).Rows(IntRow).Item("ElId")) <> "10" Then
                            Else
                                .set_RowHeight(.Rows - 1, .RowHeightMin)
                            End If
                            .set_TextMatrix(.Rows - 1, pintColBasis4Cal, DsTemp.Tables(0).Rows(IntRow).Item("BASIS4CAL"))
                            blnEntry = False
                            ' Both branches set the back colour and walk the current cell across
                            ' the new row. User-entry rows ("U") are the ones FgrEle_EnterCell
                            ' opens for editing.
                            If Trim(DsTemp.Tables(0).Rows(IntRow).Item("BASIS4CAL")) = "U" Then
                                .BackColor = Color.Bisque
                                For j = 1 To .Cols - 1
                                    .Col = j
                                    .Row = .Rows - 1
                                Next
                            Else
                                For j = 1 To .Cols - 1
                                    .Col = j
                                    .Row = .Rows - 1
                                Next
                                .BackColor = Color.Bisque
                            End If
                            blnEntry = True
                            ' For percentage-based elements ("P") the rate comes from the tax
                            ' table, and when several tax rows share the ElId the last one wins.
                            ' Tax rows with a null ElId are skipped.
                            If DsTemp.Tables(0).Rows(IntRow).Item("BASIS4CAL") = "P" Then
                                For WaxRow = 0 To DsTempTax.Tables(0).Rows.Count - 1
                                    If Not (IsDBNull(DsTempTax.Tables(0).Rows(WaxRow).Item("ElId"))) Then
                                        If DsTempTax.Tables(0).Rows(WaxRow).Item("ElId") = DsTemp.Tables(0).Rows(IntRow).Item("ElId") Then
                                            .set_TextMatrix(.Rows - 1, pintColElPC, DsTempTax.Tables(0).Rows(WaxRow).Item("pc"))
                                        End If
                                    End If
                                Next
                            End If

                            ' The On column takes the base value of the last matching tax row
                            ' whose base value is not zero, so a zero base is never shown.
                            For WaxRow = 0 To DsTempTax.Tables(0).Rows.Count - 1
                                If DsTempTax.Tables(0).Rows(WaxRow).Item("BaseVal") <> 0 Then
                                    If DsTempTax.Tables(0).Rows(WaxRow).Item("ElId") = DsTemp.Tables(0).Rows(IntRow).Item("ElId") Then
                                        .set_TextMatrix(.Rows - 1, pintColBaseVal, DsTempTax.Tables(0).Rows(WaxRow).Item("BaseVal"))
                                    End If
                                End If
                            Next

                            ' ElId is compared with these numbers numerically. For these elements
                            ' the element's own ElPC overwrites any rate taken from the tax table.
                            If DsTemp.Tables(0).Rows(IntRow).Item("ElId") = 97 Or DsTemp.Tables(0).Rows(IntRow).Item("ElId") = 7 Or DsTemp.Tables(0).Rows(IntRow).Item("ElId") = 94 Or DsTemp.Tables(0).Rows(IntRow).Item("ElId") = 95 Or DsTemp.Tables(0).Rows(IntRow).Item("ElId") = 96 Then
                                .set_TextMatrix(.Rows - 1, pintColElPC, DsTemp.Tables(0).Rows(IntRow).Item("ElPC"))
                            End If
                            .set_TextMatrix(.Rows - 1, pintColElVal, DsTemp.Tables(0).Rows(IntRow).Item("ElVal"))
                            ' A zero-value element stays in the grid with its data but gets height
                            ' 0, so it takes no space on screen.
                            If DsTemp.Tables(0).Rows(IntRow).Item("ElVal") = 0 Then
                                .set_RowHeight(.Rows - 1, 0)
                            End If
                            ' Effect "A" shows "(+)", "L" shows "(-)", and any other value leaves
                            ' the column blank.
                            If Trim(DsTemp.Tables(0).Rows(IntRow).Item("EFFECT")) = "A" Then
                                .set_TextMatrix(.Rows - 1, pintColEffect, "(+)")
                            ElseIf Trim(DsTemp.Tables(0).Rows(IntRow).Item("EFFECT")) = "L" Then
                                .set_TextMatrix(.Rows - 1, pintColEffect, "(-)")
                            End If
                            .set_TextMatrix(.Rows - 1, pintColProductWise, DsTemp.Tables(0).Rows(IntRow).Item("ProductWise"))
                            .set_TextMatrix(.Rows - 1, pintColRounding, Strings.FormatNumber(DsTemp.Tables(0).Rows(IntRow).Item("Rounding"), 2, vbUseDefault, vbUseDefault, vbUseDefault))
                            .Col = pintColNetVal
                            .Row = .Rows - 1
                            .CellFontBold = True
                            .set_TextMatrix(.Rows - 1, pintColNetVal, Strings.FormatNumber(DsTemp.Tables(0).Rows(IntRow).Item("NetVal"), 2, vbUseDefault, vbUseDefault, vbUseDefault))


                            ' DecNetVal carries this element's net value into the tax lines that
                            ' follow. DecVal is the first element row's DocVal, read again on each
                            ' pass.
                            DecNetVal = DsTemp.Tables(0).Rows(IntRow).Item("NetVal")
                            DecVal = Val(DsTemp.Tables(0).Rows(0).Item("DocVal"))

                        End If
                    Else
                        ' Each tax row with this element's ElId becomes its own grid line. An
                        ' element with three matching tax rows shows three lines, and one with
                        ' none shows no line.
                        For WaxRow = 0 To DsTempTax.Tables(0).Rows.Count - 1
                            If Not (IsDBNull(DsTempTax.Tables(0).Rows(WaxRow).Item("ElId"))) Then
                                If DsTempTax.Tables(0).Rows(WaxRow).Item("ElId") = DsTemp.Tables(0).Rows(IntRow).Item("ElId") Then

                                    .Rows = .Rows + 1
                                    .Row = .Rows - 1
                                    .set_TextMatrix(.Rows - 1, pintColDocNo, DsTemp.Tables(0).Rows(IntRow).Item("DocNo"))
                                    .set_TextMatrix(.Rows - 1, pintColElId, DsTemp.Tables(0).Rows(IntRow).Item("ElId"))
                                    .set_TextMatrix(.Rows - 1, pintColElDesc, StrConv(DsTemp.Tables(0).Rows(IntRow).Item("ElDesc"), VbStrConv.ProperCase))
                                    .set_TextMatrix(.Rows - 1, pintColElPos, DsTemp.Tables(0).Rows(IntRow).Item("ElPos"))
                                    .set_TextMatrix(.Rows - 1, pintColBasis4Cal, DsTemp.Tables(0).Rows(IntRow).Item("BASIS4CAL"))
                                    For j = 1 To .Cols - 1
                                        .Col = j
                                        .Row = .Rows - 1
                                    Next

                                    .set_TextMatrix(.Rows - 1, pintColElPC, DsTempTax.Tables(0).Rows(WaxRow).Item("pc"))
                                    .set_TextMatrix(.Rows - 1, pintColElVal, DsTempTax.Tables(0).Rows(WaxRow).Item("ElVal"))
                                    If DsTempTax.Tables(0).Rows(WaxRow).Item("ElVal") = 0 Then
                                        .set_RowHeight(.Rows - 1, 0)
                                    Else
                                        .set_RowHeight(.Rows - 1, .RowHeightMin)
                                    End If
                                    If Trim(DsTemp.Tables(0).Rows(IntRow).Item("EFFECT")) = "A" Then
                                        .set_TextMatrix(.Rows - 1, pintColEffect, "(+)")
                                    ElseIf Trim(DsTemp.Tables(0).Rows(IntRow).Item("EFFECT")) = "L" Then
                                        .set_TextMatrix(.Rows - 1, pintColEffect, "(-)")
                                    End If
                                    .set_TextMatrix(.Rows - 1, pintColProductWise, DsTemp.Tables(0).Rows(IntRow).Item("ProductWise"))
                                    .set_TextMatrix(.Rows - 1, pintColRounding, Strings.FormatNumber(DsTemp.Tables(0).Rows(IntRow).Item("Rounding"), 2, vbUseDefault, vbUseDefault, vbUseDefault))
                                    .Col = pintColNetVal
                                    .Row = .Rows - 1
                                    .CellFontBold = True
                                    ' For PackList and QuickInvoice the net value runs on from the
                                    ' line before. Starting at 1000, a tax line of 50 with effect
                                    ' A shows 1050, and a following line of 20 with effect L shows
                                    ' 1030. The other modes show the element row's own NetVal on
                                    ' each tax line.
                                    If gstrBillingElementsFor = "PackList" Or gstrBillingElementsFor = "QuickInvoice" Then
                                        If Trim(DsTemp.Tables(0).Rows(IntRow).Item("EFFECT")) = "A" Then
                                            DecNetVal += DsTempTax.Tables(0).Rows(WaxRow).Item("ElVal")
                                        ElseIf Trim(DsTemp.Tables(0).Rows(IntRow).Item("EFFECT")) = "L" Then
                                            DecNetVal -= DsTempTax.Tables(0).Rows(WaxRow).Item("ElVal")
                                        End If
                                    ElseIf gstrBillingElementsFor = "RGA" Then
                                        DecNetVal = DsTemp.Tables(0).Rows(IntRow).Item("NetVal")

                                    ElseIf gstrBillingElementsFor = "CN/DNForm" Then
                                        DecNetVal = DsTemp.Tables(0).Rows(IntRow).Item("NetVal")
                                    ElseIf gstrBillingElementsFor = "PurchaseReturn" Then
                                        DecNetVal = DsTemp.Tables(0).Rows(IntRow).Item("NetVal")
                                    End If

                                    .set_TextMatrix(.Rows - 1, pintColNetVal, Strings.FormatNumber(DecNetVal, 2, vbUseDefault, vbUseDefault, vbUseDefault))

                                End If
                            End If

                            ' This check runs for every tax row. A matching non-zero base value is
                            ' written into the last grid line, which is the line just added for
                            ' that tax row.
                            If DsTempTax.Tables(0).Rows(WaxRow).Item("BaseVal") <> 0 Then
                                If DsTempTax.Tables(0).Rows(WaxRow).Item("ElId") = DsTemp.Tables(0).Rows(IntRow).Item("ElId") Then
                                    .set_TextMatrix(.Rows - 1, pintColBaseVal, DsTempTax.Tables(0).Rows(WaxRow).Item("BaseVal"))
                                End If
                            End If

                        Next
                    End If
                Next
                .Visible = True
                ' DblNetVal ends up holding DecVal: the first element row's DocVal, or 0 when no
                ' line was drawn from an element row. CmdOK_Click posts it as the RGA credit-note
                ' value and as the purchase-return net value.
                DblNetVal = DecNetVal
                DblNetVal = DecVal

                'WLT returnable only

                If Not dsTaxProdWise Is Nothing Then

                    ' Adds up the base values of product-wise rows with ElId "11" whose formula
                    ' text contains "MRP". Rows with a null ElId are skipped.
                    For IntRow = 0 To dsTaxProdWise.Tables(0).Rows.Count - 1

                        If Not (IsDBNull(dsTaxProdWise.Tables(0).Rows(IntRow).Item("ElId"))) Then
                            If Trim(dsTaxProdWise.Tables(0).Rows(IntRow).Item("ElId")) = "11" Then
                                If dsTaxProdWise.Tables(0).Rows(IntRow).Item("formula").ToString.Contains("MRP") Then
                                    DblNetMRPVal += dsTaxProdWise.Tables(0).Rows(IntRow).Item("BaseVal")
                                End If
                            End If
                        End If

                    Next


                    ' The total is shown only when positive, and only for pack-list invoices and
                    ' credit notes; other document types keep the labels' current visibility.
                    ' Format "#.00" turns 1234.5 into "1234.50" and 0.5 into ".50".
                    If DblNetMRPVal > 0 Then
                        LblUCP.Text = "MRP Product Value : "
                        lblUCPVal.Text = Format(DblNetMRPVal, "#.00")
                        Select Case pstrDocType
                            Case objMainUtilities.CONST_DOCTYPE_PACKLISTINVOICE
                                LblUCP.Visible = True
                                lblUCPVal.Visible = True
                            Case objMainUtilities.CONST_DOCTYPE_CREDIT_NOTE
                                LblUCP.Visible = True
                                lblUCPVal.Visible = True
                        End Select
                    Else
                        LblUCP.Visible = False
                        lblUCPVal.Visible = False
                    End If
                End If
            End With

            ' Runs after the grid is filled, because it hides rows by the ElId text already in the
            ' grid.
            HideRows()

            objMainUtilities = Nothing

        Catch ex As Exception
            ' Errors are rethrown with the form and method names; called from Load, they end in
            ' its message box.
            Throw New ApplicationException(ex.Message + ControlChars.NewLine + Me.GetType.Name + ":" + ex.TargetSite.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Filled from IbisParameters.xml in Load. HideRows reads the first of these.
    ''' </summary>
    Dim gstrMasterAsPerSYTENIA As String
    Dim gstrValidateChequeAmount As String
    Dim gblnIsChequeMandatoryForOrder As String

    ''' <summary>
    ''' When gstrMasterAsPerSYTENIA is exactly "TRUE", every grid row whose hidden ElId text is
    ''' "01" or "02" is collapsed to height 0, while the row and its values stay in the grid. Any
    ''' other setting, including an empty one, leaves all rows visible.
    ''' </summary>
    Private Function HideRows()

        Try
            Dim J As Integer

            With FgrEle

                If gstrMasterAsPerSYTENIA = "TRUE" Then

                    For J = 0 To .Rows - 1
                        If .get_TextMatrix(J, pintColElId) = "01" Or .get_TextMatrix(J, pintColElId) = "02" Then
                            .set_RowHeight(J, 0)
                        End If
                    Next

                End If


            End With
        Catch ex As Exception
            Throw New ApplicationException(ex.Message + ControlChars.NewLine + Me.GetType.Name + ":" + ex.TargetSite.Name)
        End Try

    End Function

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        ' Lets the caller tell a cancel from a completed OK. Closing still runs FrmBilling_Closed,
        ' which deletes the temporary files.
        mblnCancelClicked = True
        Me.Close()
    End Sub
    Private _strTranType As String
    ''' <summary>
    ''' "INV" maps to document type ININ and "STN" to INST, both in Load and in CmdOK_Click. Other
    ''' values leave the document type unset.
    ''' </summary>
    Public Property TranType() As String
        Get
            Return _strTranType
        End Get
        Set(ByVal value As String)
            _strTranType = value
        End Set
    End Property
    ''' <summary>
    ''' Set only by CmdCancel_Click; closing the form any other way leaves it False.
    ''' </summary>
    Public mblnCancelClicked As Boolean
    ''' <summary>
    ''' Purchase-return lines supplied by the caller, sent to AssignParametersPurReturn at load and
    ''' to the insert call on OK.
    ''' </summary>
    Friend dsDocData As New DataSet

    ''' <summary>
    ''' Posts the document for the current mode, then closes the form. An exception is shown in a
    ''' message box and leaves the form open.
    ''' </summary>
    Public Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOK.Click
        ' Nothing is posted and the form stays open when this check returns False.
        If Not (Main.isSystemDateFormatDDMMYYYY(False)) Then
            Exit Sub
        End If
        Try
            Me.Cursor = Cursors.AppStarting

            If gstrBillingElementsFor = "PackList" Or gstrBillingElementsFor = "QuickInvoice" Then

                Dim objPacklist As New BusServices.bsPackList
                Dim ObjPacklistInfo As New BusServices.WsPackList.fnaPackList
                Dim ObjLoginData As New BusServices.WsPackList.fnaLoginData
                Dim ObjWsPackList As New BusServices.WsPackList.WsPackList
                Dim strReturn As String = ""

                Dim DsChkQty As New DataSet
                ' Cheque data for the document is fetched from the pack-list service before
                ' posting.
                DsChkQty = ObjWsPackList.getChequeAmt(pstrDocID)

                Dim InvAmt As Double
                ' The grand net value is read from the Net Value text of the last grid line with
                ' thousands separators removed, so "1,234.50" becomes 1234.5.
                InvAmt = Val(FgrEle.get_TextMatrix(FgrEle.Rows - 1, pintColNetVal).Replace(",", ""))
                ' Reading the invoice header
                Dim XmlFilePath As String = gstrFilePath_IbisParameter + "Invoice.xml"
                Dim elementName As String = "Invoice"
                Dim lngDocNo As Long
                Dim xmlDoc As New XmlDocument()
                xmlDoc.XmlResolver = Nothing
                ' Invoice.xml holds the invoice header, and the first /Invoice/Invoice element is
                ' read from it. With XmlResolver cleared, nothing external is fetched.
                xmlDoc.Load(XmlFilePath)
                Dim xNavigator As XPathNavigator = xmlDoc.CreateNavigator()
                Dim xExpl As XPathExpression = xNavigator.Compile("/" + "Invoice" + "/" + elementName)
                ' Only a node-set result is used; any other result type leaves ObjPacklistInfo
                ' without header values.
                Select Case xExpl.ReturnType
                    Case XPathResultType.Number
                    Case XPathResultType.String
                    Case XPathResultType.Boolean
                    Case XPathResultType.NodeSet

                        Dim nodes As XPathNodeIterator
                        nodes = xNavigator.Select(xExpl)
                        nodes.MoveNext()
                        ' Header attributes are read strictly in file order: customer id,
                        ' pack-list id, bill base, customer name, LOB id, sales-invoice document
                        ' type, transaction type, sub-type, total amount and location state.
                        ' Whatever writes Invoice.xml must keep that order.
                        nodes.Current.MoveToFirstAttribute()

                        With ObjPacklistInfo
                            If TranType = "INV" Then
                                .DocType = "ININ"
                            ElseIf TranType = "STN" Then
                                .DocType = "INST"
                            End If

                            If nodes.Current.Name <> "" Then 'Cust ID
                                .StrPklCustID = nodes.Current.Value
                            End If
                            nodes.Current.MoveToNextAttribute()
                            If nodes.Current.Name <> "" Then 'Pkl ID
                                .StrPklID = nodes.Current.Value
                            End If
                            nodes.Current.MoveToNextAttribute()
                            If nodes.Current.Name <> "" Then 'Cust Bill Base
                                .StrPklCustBillBase = nodes.Current.Value
                            End If
                            nodes.Current.MoveToNextAttribute()
                            If nodes.Current.Name <> "" Then 'Cust Name
                                .strPklCustName = nodes.Current.Value
                            End If
                            nodes.Current.MoveToNextAttribute()
                            If nodes.Current.Name <> "" Then 'LOB ID
                                .StrPklLOBID = nodes.Current.Value
                            End If
                            nodes.Current.MoveToNextAttribute()
                            If nodes.Current.Name <> "" Then
                                .CONST_DOCTYPE_SALESINVOICE = nodes.Current.Value
                            End If
                            nodes.Current.MoveToNextAttribute()
                            If nodes.Current.Name <> "" Then
                                .TRANSTYPE = nodes.Current.Value
                            End If
                            nodes.Current.MoveToNextAttribute()
                            If nodes.Current.Name <> "" Then
                                .SUBTRANSTYPE = nodes.Current.Value
                            End If
                            nodes.Current.MoveToNextAttribute()
                            If nodes.Current.Name <> "" Then
                                .TotalAmt = nodes.Current.Value
                            End If
                            nodes.Current.MoveToNextAttribute()
                            If nodes.Current.Name <> "" Then
                                .gstrLocState = nodes.Current.Value
                            End If
                        End With

                End Select
                With ObjLoginData
                    .CompCode = gStrCompCode
                    .LOB = gStrLOBCode
                    .LocCode = gStrLocCode
                    .LogDate = gStrLoginDate
                    .LogYear = gStrLOBYear
                    .UserId = gstrUserId
                End With

                ' The billing request is rebuilt with the same values Load used, and the element
                ' and tax DataSets are recomputed by the business layer. Values typed into the
                ' grid are not part of this request.
                Dim ObjFnaBilling As New BusServices.WsPackList.FnaBilling
                ObjFnaBilling.DocID = pstrDocID
                If TranType = "INV" Then
                    ObjFnaBilling.DocType = "ININ"
                ElseIf TranType = "STN" Then
                    ObjFnaBilling.DocType = "INST"
                End If

                ObjFnaBilling.InvoiceUDT = True
                ObjFnaBilling.BillBase = pstrBillBase
                ObjFnaBilling.IsDDAttachedToInvoice = ""
                ObjFnaBilling.customerType = ""
                ObjFnaBilling.CNReasonType = ""
                ObjFnaBilling.pstrACC = pstrACC_ID

                Dim ObjBillingElemnts As New BusServices.bsBilling
                Dim DsElement As New DataSet
                Dim DsTax As New DataSet
                Dim DsProductTax As New DataSet
                ' QuickInvoice first calls the credit-limit check with a one-row table of
                ' location, LOB, company and account ids. It then recomputes the elements with
                ' mDstQuickInvoice and inserts through the quick-invoice method.
                If gstrBillingElementsFor = "QuickInvoice" Then

                    Dim objwsOpenQuickInvoice As New BusServices.wsQuickInvoice.wsQuickInvoice
                    Dim dsDespatchOpenQuickInvoice As New DataSet
                    Dim dtDespatchOpenQuickInvoice As New DataTable
                    dtDespatchOpenQuickInvoice.Columns.Add("LOC_ID")
                    dtDespatchOpenQuickInvoice.Columns.Add("LOB_ID")
                    dtDespatchOpenQuickInvoice.Columns.Add("COM_ID")
                    dtDespatchOpenQuickInvoice.Columns.Add("ACC_ID")
                    Dim drDespatchOpenQuickInvoice As DataRow
                    drDespatchOpenQuickInvoice = dtDespatchOpenQuickInvoice.NewRow()
                    drDespatchOpenQuickInvoice("LOC_ID") = gStrLocCode
                    drDespatchOpenQuickInvoice("LOB_ID") = gStrLOBCode
                    drDespatchOpenQuickInvoice("COM_ID") = gStrCompCode
                    drDespatchOpenQuickInvoice("ACC_ID") = pstrACC_ID
                    dtDespatchOpenQuickInvoice.Rows.Add(drDespatchOpenQuickInvoice)
                    dsDespatchOpenQuickInvoice.Tables.Add(dtDespatchOpenQuickInvoice)

                    Dim dsQuickOpenAmdt As New DataSet
                    dsQuickOpenAmdt = objwsOpenQuickInvoice.ValidateDespatchCreditLimit(dsDespatchOpenQuickInvoice)

                    ObjBillingElemnts.AssignParametersQuickInvoice(ObjFnaBilling, ObjLoginData, DsElement, DsTax, DsProductTax, mDstQuickInvoice)
                    Dim objPacklistQuickInvoice As New BusServices.WsPackList.WsPackList
                    strReturn = objPacklistQuickInvoice.InsertDataQuickInvoice(ObjPacklistInfo, ObjLoginData, DsElement, DsTax, DsProductTax, gstrCurrency, gstrExchangeRate, mDstQuickInvoice)
                    ' A non-empty reply is shown as information. An empty reply leads to
                    ' ObjPacklistInfo.ErrorMessage being shown as an error, and the form closes
                    ' either way.
                    If Not strReturn = "" Then
                        MsgBox(strReturn, MsgBoxStyle.Information, "Message")
                    Else
                        MsgBox(ObjPacklistInfo.ErrorMessage, MsgBoxStyle.Critical, "Error Message")
                    End If
                Else
                    ObjBillingElemnts.AssignParameters(ObjFnaBilling, ObjLoginData, DsElement, DsTax, DsProductTax)
                    strReturn = objPacklist.InsertData(ObjPacklistInfo, ObjLoginData, DsElement, DsTax, DsProductTax, gstrCurrency, gstrExchangeRate)
                    If Not strReturn = "" Then
                        MsgBox(strReturn, MsgBoxStyle.Information, "Message")
                    Else
                        MsgBox(ObjPacklistInfo.ErrorMessage, MsgBoxStyle.Critical, "Error Message")
                    End If
                End If

            ElseIf gstrBillingElementsFor = "RGA" Then
                Dim objRGA As New BusServices.bsRGA
                Dim ObjRGAInfo As New BusServices.WsRetGoodAdv.ObjRetGoodAdv
                Dim ObjLoginData As New BusServices.WsRetGoodAdv.fnaLoginInf
                Dim dsElement As New DataSet
                Dim dsTax As New DataSet
                Dim dsTaxProdWise As New DataSet
                ' The RGA header comes from RGAHeader.xml and the login from the session globals.
                ' The Get calls below supply the empty table layouts that
                ' ReadRGACreditNote_XMLFile fills.
                ObjRGAInfo = setRGAProperties()
                ObjLoginData = setLoginProperties()
                objRGA.GetElementDS(dsElement)

                objRGA.GetTaxesDS(dsTax)
                objRGA.GetTaxesProdWise(dsTaxProdWise)
                Dim strReturn As String = ""
                Dim stMsg As String = ""
                ' Reads back the files CreateXml_RGACreditNote wrote during Load, so they must
                ' still exist. A read failure is rethrown and ends in this method's message box.
                ReadRGACreditNote_XMLFile(gstrFilePath_IbisParameter & "RGACreditNote.xml", gstrFilePath_IbisParameter & "RGACreditNoteTax.xml", dsElement, dsTax, stMsg, dsTaxProdWise, gstrFilePath_IbisParameter & "RGACreditNoteTaxProdWise.xml")
                If stMsg <> "" Then
                    MsgBox(stMsg, MsgBoxStyle.Information, "Message")
                    Exit Sub
                End If
                ' DblNetVal is the value FillElements left: the first element row's DocVal.
                ObjRGAInfo.CrNoteValue = DblNetVal
                strReturn = objRGA.InsertTaxes(ObjRGAInfo, ObjLoginData, dsElement, dsTax, dsTaxProdWise, gstrCurrency, gstrExchangeRate)

                ' A reply starting with "ERR" is shown as an error, and any other reply as a
                ' success message.
                If Mid(strReturn, 1, 3) = "ERR" Then
                    MsgBox(strReturn, MsgBoxStyle.Critical, "Error Message")
                Else
                    MsgBox(strReturn, MsgBoxStyle.Information, "Message")
                End If

            ElseIf gstrBillingElementsFor = "CN/DNForm" Then

                ' For reason C000005, the three files Load stored under CrdNdebN for this
                ' document, product and batch are read back into the Friend DataSets for the
                ' calling form. The key is built exactly as at load, and other reasons only set
                ' blnCalculated.
                If gstrCDReasonType = "C000005" Then
                    Dim strDirStore As String = drCNDN("DocID") & drCNDN("ProdID") & drCNDN("Batch")
                    strDirStore = Replace(strDirStore, " ", "-")
                    strDirStore = Replace(strDirStore, "/", "-")

                    dsCrNoteSchemeSalesTax = New DataSet
                    dsCrNoteSchemeSalesTax.ReadXml(gstrFilePath_IbisParameter & "CrdNdebN/SalesTax" & strDirStore & ".xml")
                    dsCrNoteSchemeTax = New DataSet
                    dsCrNoteSchemeTax.ReadXml(gstrFilePath_IbisParameter & "CrdNdebN/TaxData" & strDirStore & ".xml")
                    dsCrNoteSchemeSalesProductTax = New DataSet
                    dsCrNoteSchemeSalesProductTax.ReadXml(gstrFilePath_IbisParameter & "CrdNdebN/ProductTax" & strDirStore & ".xml")
                End If
                ' Tells the caller the billing was worked out; nothing is posted from this form in
                ' CN/DN mode.
                blnCalculated = True

            ElseIf gstrBillingElementsFor = "PurchaseReturn" Then
                Dim objPurchaseReturn As New BusServices.bsPurchaseReturn
                Dim objPurchaseReturnInfo As New BusServices.WsPurchaseReturn.ObjPurchaseReturn
                Dim objPurchaseReturnLogin As New BusServices.WsPurchaseReturn.fnaLoginInfoPurReturn
                Dim dsProdTax As New DataSet
                Dim dsTT As New DataSet
                Dim dsTax As New DataSet
                ' The purchase-return login also carries the location state, which the RGA login
                ' does not.
                objPurchaseReturnLogin = setPurReturnLoginProperties()
                objPurchaseReturnInfo = setPurReturnProperties()
                objPurchaseReturnInfo.DBNTVALUE = DblNetVal
                Dim strReturn As String = ""


                ' A purchase request posts all three stored DataSets. A plain return posts through
                ' InsertData with an empty DataSet in the product-wise slot.
                If gblnPurchaseRequest = True Then
                    strReturn = objPurchaseReturn.InsertRequestData(Me.dsDocData, objPurchaseReturnInfo, objPurchaseReturnLogin, "", Me.dsPurReturnTax, Me.dsPurReturnProdTax, Me.dsPurReturnProdWiseTax, gstrCurrency, gstrExchangeRate)
                Else
                    strReturn = objPurchaseReturn.InsertData(Me.dsDocData, objPurchaseReturnInfo, objPurchaseReturnLogin, "", Me.dsPurReturnTax, Me.dsPurReturnProdTax, dsTT, gstrCurrency, gstrExchangeRate)
                End If

                If Mid(strReturn, 1, 3) = "ERR" Then
                    MsgBox(strReturn, MsgBoxStyle.Critical, "Error Message")
                Else
                    MsgBox(strReturn, MsgBoxStyle.Information, "Message")
                End If
                ' Set whatever the reply was, including replies that start with "ERR".
                blnCalculated = True

            End If
            ' Reached after every mode's branch, so OK closes the form unless an exception was
            ' caught or the RGA read returned a message.
            Me.Close()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Builds the RGA header from the child elements of RGAHeader.xml by attribute position. The
    ''' order is 0 document id (used for both id fields), 1 RGA date, 2 reference number, 3
    ''' reference date, 4 account, 5 value, 6 freight, 7 remarks and 8 pre-GST flag. Each child
    ''' overwrites the same object, so the last one wins. Dates go through CDate and must parse
    ''' under the current culture.
    ''' </summary>
    Private Function setRGAProperties() As BusServices.WsRetGoodAdv.ObjRetGoodAdv
        Try
            Dim ObjRGAInfo As New BusServices.WsRetGoodAdv.ObjRetGoodAdv
            Dim xmlDoc As XmlDocument

            xmlDoc = New XmlDocument()
            xmlDoc.XmlResolver = Nothing
            Dim stFileName As String = gstrFilePath_IbisParameter & "RGAHeader.xml"
            xmlDoc.Load(stFileName)
            Dim ObjItemList As XmlNodeList
            Dim ObjNode As XmlNode
            Dim ObjAttrColl As XmlAttributeCollection
            ObjItemList = xmlDoc.DocumentElement.ChildNodes

            For Each ObjNode In ObjItemList
                ObjAttrColl = ObjNode.Attributes
                With ObjRGAInfo
                    .astrDoc_ID = ObjAttrColl.Item(0).InnerText
                    .COM_DOC_ID = ObjAttrColl.Item(0).InnerText
                    .RGADate = CDate(ObjAttrColl.Item(1).InnerText)
                    .RefDate = CDate(ObjAttrColl.Item(3).InnerText)
                    .RefNo = ObjAttrColl.Item(2).InnerText
                    .AccId = ObjAttrColl.Item(4).InnerText
                    .RGAValue = CDbl(ObjAttrColl.Item(5).InnerText)
                    .IsPreGST = ObjAttrColl.Item(8).InnerText
                    .CONST_DOCTYPE_CREDIT_NOTE = "CRNT"
                    ' A pre-GST flag of exactly "Y" gives sub-type VT; any other value gives CN.
                    If ObjRGAInfo.IsPreGST = "Y" Then
                        .CONST_SUBDOCTYPE_CREDIT_NOTE = "VT"
                    Else
                        .CONST_SUBDOCTYPE_CREDIT_NOTE = "CN"
                    End If
                    .RGAFrieght = CDbl(ObjAttrColl.Item(6).InnerText)
                    .Remarks = CStr(ObjAttrColl.Item(7).InnerText)


                End With
            Next

            setRGAProperties = ObjRGAInfo
            ObjLoginData = Nothing

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & ControlChars.NewLine & Me.GetType.Name & ":" & ex.TargetSite.Name)
        End Try
    End Function

    ''' <summary>
    ''' Builds the purchase-return header from PurReturn.xml in the same way. Positions 0 to 9 hold
    ''' document number, date, reference number, reference date, account, value, remarks,
    ''' transporter, LR number and LR date. The last child element wins.
    ''' </summary>
    Private Function setPurReturnProperties() As BusServices.WsPurchaseReturn.ObjPurchaseReturn
        Try
            Dim objPurchaseReturnInfo As New BusServices.WsPurchaseReturn.ObjPurchaseReturn
            Dim xmlDoc As XmlDocument

            xmlDoc = New XmlDocument()
            xmlDoc.XmlResolver = Nothing
            Dim stFileName As String = gstrFilePath_IbisParameter & "PurReturn.xml"
            xmlDoc.Load(stFileName)
            Dim ObjItemList As XmlNodeList
            Dim ObjNode As XmlNode
            Dim ObjAttrColl As XmlAttributeCollection
            ObjItemList = xmlDoc.DocumentElement.ChildNodes

            For Each ObjNode In ObjItemList
                ObjAttrColl = ObjNode.Attributes
                With objPurchaseReturnInfo
                    .DOC_NO = ObjAttrColl.Item(0).InnerText
                    .DOC_DATE = CDate(ObjAttrColl.Item(1).InnerText)
                    .REF_DATE = CDate(ObjAttrColl.Item(3).InnerText)
                    .REF_NO = ObjAttrColl.Item(2).InnerText
                    .ACC_ID = ObjAttrColl.Item(4).InnerText
                    .PURRETVALUE = CDbl(ObjAttrColl.Item(5).InnerText)
                    .REMARKS = ObjAttrColl.Item(6).InnerText
                    .TRANSPORTER = ObjAttrColl.Item(7).InnerText
                    .LR_NO = ObjAttrColl.Item(8).InnerText
                    .LR_DATE = CDate(ObjAttrColl.Item(9).InnerText)
                End With
            Next

            setPurReturnProperties = objPurchaseReturnInfo
            ' Clearing the local does not affect the result, which already holds the reference.
            objPurchaseReturnInfo = Nothing

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & ControlChars.NewLine & Me.GetType.Name & ":" & ex.TargetSite.Name)
        End Try
    End Function


    ''' <summary>
    ''' Copies the session globals into the RGA login object, the same values Load sends.
    ''' </summary>
    Private Function setLoginProperties() As BusServices.WsRetGoodAdv.fnaLoginInf
        Try
            Dim ObjLoginData As New BusServices.WsRetGoodAdv.fnaLoginInf
            With ObjLoginData
                .CompCode = gStrCompCode
                .LOB = gStrLOBCode
                .LocCode = gStrLocCode
                .LogDate = gStrLoginDate
                .LogYear = gStrLOBYear
                .UserId = gstrUserId
            End With
            setLoginProperties = ObjLoginData
            ObjLoginData = Nothing

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & ControlChars.NewLine & Me.GetType.Name & ":" & ex.TargetSite.Name)
        End Try
    End Function

    'For the purchase return business layer
    Private Function setPurReturnLoginProperties() As BusServices.WsPurchaseReturn.fnaLoginInfoPurReturn
        ' Same as setLoginProperties for the purchase-return service type, plus the location
        ' state.
        Try
            Dim objPurchaseReturnLogin As New BusServices.WsPurchaseReturn.fnaLoginInfoPurReturn
            With objPurchaseReturnLogin
                .CompCode = gStrCompCode
                .LOB = gStrLOBCode
                .LocCode = gStrLocCode
                .LogDate = gStrLoginDate
                .LogYear = gStrLOBYear
                .UserId = gstrUserId
                .LocState = gStrLocState
            End With
            setPurReturnLoginProperties = objPurchaseReturnLogin
            objPurchaseReturnLogin = Nothing

        Catch ex As Exception
            Throw New ApplicationException(ex.Message & ControlChars.NewLine & Me.GetType.Name & ":" & ex.TargetSite.Name)
        End Try
    End Function


    Private Sub FgrEle_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles FgrEle.Enter
    End Sub
    ''' <summary>
    ''' Entering a user-entry row ("U") places TxtEle at a fixed spot, loads it with the row's value
    ''' and gives it focus; any other row hides the box. Its position does not follow the selected
    ''' cell.
    ''' </summary>
    Private Sub FgrEle_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles FgrEle.EnterCell
        If Trim(FgrEle.get_TextMatrix(FgrEle.Row, pintColBasis4Cal)) = "U" Then
            With TxtEle
                .Visible = True
                .Top = 91
                .Left = 328
                .Text = FgrEle.get_TextMatrix(FgrEle.Row, pintColElVal)
                .Focus()
            End With
        Else
            TxtEle.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Writes the edit-box text, as typed, into the Value column of the row being left. Net values
    ''' are not recalculated here.
    ''' </summary>
    Private Sub FgrEle_LeaveCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles FgrEle.LeaveCell
        If Trim(FgrEle.get_TextMatrix(FgrEle.Row, pintColBasis4Cal)) = "U" Then
            FgrEle.set_TextMatrix(FgrEle.Row, pintColElVal, TxtEle.Text)
        End If
    End Sub
    ''' <summary>
    ''' Removes temporary files created during this form's use: the RGA element, tax and header
    ''' files and the DSTemp snapshots. RGACreditNoteTaxProdWise.xml and the CrdNdebN files are left
    ''' in place. File.Delete raises no error for an absent file, but does for a missing folder.
    ''' </summary>
    Private Sub FrmBilling_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

        IO.File.Delete(gstrFilePath_IbisParameter & "RGACreditNote.xml")
        IO.File.Delete(gstrFilePath_IbisParameter & "RGACreditNoteTax.xml")
        IO.File.Delete(gstrFilePath_IbisParameter & "RGAHeader.xml")

        IO.File.Delete(gstrFilePath_IbisParameter & "DSTemp.xml")
        IO.File.Delete(gstrFilePath_IbisParameter & "DSTempTax.xml")

    End Sub

    'CNDN on adjustment against qty
#Region " CNDN Billing Elements "

    ''' <summary>
    ''' Set by the caller for CN/DN mode. The reason code picks which drCNDN price and tax fields
    ''' Load sends, and ablnDiff picks the tax-difference fields and the CrdNdebNNew folder.
    ''' </summary>
    Public gstrCDReasonType As String
    Public gblnCN As Boolean
    Public ablnDiff As Boolean
    Public Sub CNDNBiilingElements()

        Dim strReasonCode As String
        Dim strBatChId As String = ""
        Dim strProductId As String = ""
        Dim objXmlDataProd As System.Xml.XmlDataDocument
        Dim strFilePath As String = ""

        If gblnCN = True Then Exit Sub

    End Sub

#End Region

End Class
