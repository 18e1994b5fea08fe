' Checks the DOS text printers. Each test writes rows straight into a report source table, calls a
' printer class late-bound through Object with that class's own argument list, and reads back the
' one file it produced. The constructor gives each test a new database and its own temporary print
' folder through the CALDEMEX_PRINT environment variable, and Dispose removes that folder.
' AddDocument, Printed and AssertDocument form the shared path: seed the rows, read the single
' file, then check the header, title, party, products and net line. Tests that print twice delete
' the folder between prints so Printed still finds exactly one file.
Imports BusServices

''' <summary>DOS printing: each document kind prints, from rows of its report source, to a file in
''' the print folder, called the way its form calls it.</summary>
<Collection("UI")>
Public Class PrintTests
    Implements IDisposable

    ''' <summary>
    ''' A GUID in the name keeps each instance's folder apart; the folder is not created here, which
    ''' lets some tests assert that it never appears.
    ''' </summary>
    Private ReadOnly mstrFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), "caldemex-print-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Ui.NewDatabase()
        Environment.SetEnvironmentVariable("CALDEMEX_PRINT", mstrFolder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Deletes recursively; the Exists check is there because tests that printed nothing leave
        ' no folder.
        If IO.Directory.Exists(mstrFolder) Then IO.Directory.Delete(mstrFolder, True)
    End Sub

    ''' <summary>One document: a line per product (qty 10, 20 … at rate 5), its party and its net amount.</summary>
    Private Sub AddDocument(ByVal strTable As String, ByVal strId As String, ByVal strParty As String, ByVal dblNet As Double, ByVal ParamArray strProducts() As String)
        ' Line i gets serial i + 1, batch BT(i + 1) and quantity 10 × (i + 1) at rate 5, so its
        ' amount is 50 × (i + 1): two products give 50 + 100 = 150. NET_AMT repeats the caller's
        ' figure on every line.
        For i As Integer = 0 To strProducts.Length - 1
            Db.Execute("INSERT INTO " & strTable & " (DOC_ID, DOC_NO, DOC_DATE, PARTY_NAME, PARTY_CITY, SR_NO, PROD_NAME, BATCH_NO, EXP_DATE, QTY, RATE, AMOUNT, NET_AMT) VALUES (?,?,?,?,?,?,?,?,?,?,?,?,?)",
                       strId, "NO-" & strId, #5/4/2026#, strParty, "Pune", i + 1, strProducts(i), "BT" & (i + 1), #12/31/2027#, 10 * (i + 1), 5, 50 * (i + 1), dblNet)
        Next
    End Sub

    Private Function Printed() As String
        Dim strFiles() As String = IO.Directory.GetFiles(mstrFolder)
        ' Exactly one file must be in the folder; if the folder is missing, GetFiles throws
        ' instead.
        Assert.Single(strFiles)
        Return IO.File.ReadAllText(strFiles(0))
    End Function

    Private Sub AssertDocument(ByVal strText As String, ByVal strTitle As String, ByVal strParty As String, ByVal strNet As String, ByVal ParamArray strProducts() As String)
        Assert.Contains("CALDEMEX PHARMA DISTRIBUTION", strText)
        Assert.Contains(strTitle, strText)
        Assert.Contains(strParty, strText)
        For Each strProduct As String In strProducts
            Assert.Contains(strProduct, strText)
        Next
        ' The net figure is escaped for the regex, and either caption is accepted with any spacing
        ' around the colon.
        Assert.Matches("Net (Amount|Value)\s+:\s+" & strNet.Replace(".", "\."), strText)
    End Sub

    <Fact>
    Public Sub AnInvoicePrintsItsPartyLinesAndTotals()
        ' The net of 157.50 is given apart from the lines, whose gross is 50 + 100 = 150.
        AddDocument("SndRptInvoiceDocument", "INV1", "APOLLO PHARMACY", 157.5, "AMOXY 500 CAP", "PARACIP 650 TAB")
        Dim objPrint As Object = New DosPrinting.bsInvoiceZEN
        objPrint.PrintDocument("C01", "HDOF", "L01", "ADM", "'(''INV1'')'", 66, 602, "B", "D", "SndRptInvoiceDocument", "", "INV1", False, "", "PHARMA")
        Dim strText As String = Printed()
        AssertDocument(strText, "TAX INVOICE", "APOLLO PHARMACY", "157.50", "AMOXY 500 CAP", "PARACIP 650 TAB")
        Assert.Contains("NO-INV1", strText)
        Assert.Matches("Gross Amount\s+:\s+150\.00", strText)
        ' The first line prints serial 1, the name, batch BT1, the expiry as month and two-digit
        ' year, then quantity 10.
        Assert.Matches("1 AMOXY 500 CAP\s+BT1\s+12/27\s+10", strText)
    End Sub

    <Fact>
    Public Sub AStockTransferPrints()
        AddDocument("SNDRPTSTNDOCUMENT", "STN1", "MUMBAI DEPOT", 50, "CEFTRI 1G INJ")
        Dim objPrint As Object = New DosPrinting.bsSTNTablet
        objPrint.PrintDocument("C01", "HDOF", "L01", "ADM", "'(''STN1'')'", 66, 652, "B", "D", "SNDRPTSTNDOCUMENT", "", "STN1", "05/04/2026", "05/04/2026")
        AssertDocument(Printed(), "STOCK TRANSFER NOTE", "MUMBAI DEPOT", "50.00", "CEFTRI 1G INJ")
    End Sub

    <Fact>
    Public Sub AGoodsReceiptPrintsFromTheSourceAfterTheJobCaption()
        AddDocument("SndRptGrnDocument", "GRN1", "CIPLA LTD", 150, "AZITH 250 TAB", "DOLO 650 TAB")
        Dim objPrint As Object = New DosPrinting.bsGRNHexagon
        ' This printer takes the job caption before the source table name, so the table comes one
        ' place later in its arguments.
        objPrint.PrintDocument("C01", "HDOF", "L01", "ADM", "'(''GRN1'')'", 66, CStr(627), "B", "D", "Dos Print Doc", "SndRptGrnDocument", "", "GRN1", "05/04/2026", "05/04/2026")
        AssertDocument(Printed(), "GOODS RECEIPT NOTE", "CIPLA LTD", "150.00", "AZITH 250 TAB", "DOLO 650 TAB")
    End Sub

    <Fact>
    Public Sub AReturnAndAReturnRequestPrint()
        AddDocument("SndRptRgaDocument", "RGA1", "CITY MEDICALS", 50, "ORS SACHET")
        Dim objPrint As Object = New DosPrinting.bsRGAZen
        ' The return printers take the plain id before the source and the quoted list after it,
        ' the reverse of the invoice order.
        objPrint.PrintDocument("C01", "HDOF", "L01", "ADM", "RGA1", 66, 624, "B", "D", "Dos Print Doc", "SndRptRgaDocument", "", "'(''RGA1'')'")
        AssertDocument(Printed(), "GOODS RETURN ADVICE", "CITY MEDICALS", "50.00", "ORS SACHET")

        ' Cleared so that Printed finds only the request's file.
        IO.Directory.Delete(mstrFolder, True)
        AddDocument("SndRptRGARequestDocument", "RQ1", "CITY MEDICALS", 150, "ORS SACHET", "ZINC SYRUP")
        objPrint = New DosPrinting.bsRGARequest
        objPrint.PrintDocument("C01", "HDOF", "L01", "ADM", "RQ1", 66, 630, "B", "D", "Dos Print Doc", "SndRptRGARequestDocument", "", "'(''RQ1'')'", "05/04/2026", "05/04/2026")
        Dim strText As String = Printed()
        Assert.Contains("RGA REQUEST", strText)
        ' Totals across the two lines: quantity 10 + 20 = 30, value 50 + 100 = 150.
        Assert.Matches("Total Qty\s+:\s+30", strText)
        Assert.Matches("Total Value\s+:\s+150\.00", strText)
    End Sub

    <Fact>
    Public Sub CreditAndDebitNotesPrintFromTheStoredProcedureTheFormsName()
        ' Both notes share one source table, party and amount, so only the document number shows
        ' which one was printed.
        For Each strType As String In {"CN", "DN"}
            Db.Execute("INSERT INTO SndRptCNDNMiscellaneous (DOC_ID, DOC_NO, DOC_DATE, PARTY_NAME, DOC_TYPE, SR_NO, PARTICULARS, GL_NAME, AMOUNT, NET_AMT, NARRATION) VALUES (?,?,?,?,?,?,?,?,?,?,?)",
                       strType & "1", strType & "/0001", #5/4/2026#, "WELLNESS STORES", strType, 1, "Rate difference on invoice 12", "DISCOUNT ALLOWED", 240, 240, "As agreed")
        Next
        Dim objCredit As Object = New DosPrinting.bsCNDNMiscCreditZen
        ' The id list is built by concatenation and comes out as the same text as the quoted lists
        ' in the other tests.
        objCredit.PrintDocument("C01", "HDOF", "L01", "ADM", "'('" & "'" & "CN1" & "'" & "')'", 66, 622, "B", "D", "spSndRptCNDNMiscellaneous", "", "CN1", "05/04/2026", "05/04/2026")
        Dim strText As String = Printed()
        AssertDocument(strText, "CREDIT NOTE", "WELLNESS STORES", "240.00", "Rate difference on invoice 12")
        Assert.Contains("Remarks : As agreed", strText)

        IO.Directory.Delete(mstrFolder, True)
        Dim objDebit As Object = New DosPrinting.bsCNDNMiscDebitZen
        objDebit.PrintDocument("C01", "HDOF", "L01", "ADM", "'('" & "'" & "DN1" & "'" & "')'", 66, 622, "B", "D", "spSndRptCNDNMiscellaneous", "", "DN1", "05/04/2026", "05/04/2026")
        strText = Printed()
        AssertDocument(strText, "DEBIT NOTE", "Debited To  : WELLNESS STORES", "240.00")
        Assert.Contains("DN/0001", strText)
        ' The debit print must hold only DN1's row and not the credit note's.
        Assert.DoesNotContain("CN/0001", strText)
    End Sub

    <Fact>
    Public Sub AnIssueToScrapPrints()
        AddDocument("SndRptSamIssueToScrap", "SCR1", "SCRAP YARD", 50, "EXPIRED SYRUP")
        Dim objPrint As Object = New DosPrinting.bsIssueToScrapHexagon
        objPrint.PrintDocument("C01", "HDOF", "L01", "ADM", "'(''SCR1'')'", 66, 702, "B", "D", "spSndRptSamIssueToScrap", "", "SCR1", "05/04/2026", "05/04/2026")
        Dim strText As String = Printed()
        Assert.Contains("ISSUE TO SCRAP", strText)
        Assert.Contains("EXPIRED SYRUP", strText)
        Assert.Matches("Total Value\s+:\s+50\.00", strText)
    End Sub

    <Fact>
    Public Sub AnExciseInvoicePrintsItsDuty()
        AddDocument("SndRptExciseInvoiceDocument", "EX1", "PCIL DEALER", 165, "BULK DRUG X")
        ' The duty is set after seeding: 10 % of the line's 50 is 5.
        Db.Execute("UPDATE SndRptExciseInvoiceDocument SET EXCISE_PER = 10, EXCISE_AMT = 5 WHERE DOC_ID = ?", "EX1")
        Dim objPrint As Object = New DosPrinting.bsExciseInvoicePCIL
        objPrint.PrintDocument("C01", "HDOF", "L01", "ADM", "'(''EX1'')'", 66, 653, "B", "D", "SndRptExciseInvoiceDocument", "", "EX1", True, "", "PHARMA", "05/04/2026", "05/04/2026")
        Dim strText As String = Printed()
        AssertDocument(strText, "EXCISE INVOICE", "PCIL DEALER", "165.00", "BULK DRUG X")
        Assert.Matches("Excise Duty\s+:\s+5\.00", strText)
    End Sub

    <Fact>
    Public Sub AListOfInvoicesPrintsEachInTurnAndLongOnesOverSeveralPages()
        ' Sixty lines for INV2, so its print runs past one page.
        Dim strProducts(59) As String
        For i As Integer = 0 To 59
            strProducts(i) = "PRODUCT " & (i + 1)
        Next
        AddDocument("SndRptInvoiceDocument", "INV2", "SECOND PARTY", 999, strProducts)
        ' INV1 is seeded second yet must print first, so the print order follows the id list and
        ' not the insertion order.
        AddDocument("SndRptInvoiceDocument", "INV1", "FIRST PARTY", 50, "ONLY PRODUCT")
        Dim objPrint As Object = New DosPrinting.bsInvoiceHexagon
        Dim strMessage As String = objPrint.PrintDocument("C01", "HDOF", "L01", "ADM", "'(''INV1'',''INV2'')'", 66, 602, "B", "D", "SndRptInvoiceDocument", "", "INV1,INV2", False, "", "PHARMA", "05/04/2026", "05/04/2026")
        Dim strText As String = Printed()
        Assert.StartsWith("2 Document(s) Printed To ", strMessage)
        Assert.True(strText.IndexOf("FIRST PARTY") < strText.IndexOf("SECOND PARTY"))
        Assert.Contains("Page       : 2 of 2", strText)
        Assert.Contains("Continued ...", strText)
        ' Three form feeds: one closing INV1's single page and one after each of INV2's two pages.
        Assert.Equal(3, strText.Split(Chr(12)).Length - 1)
        Assert.Contains("PRODUCT 60", strText)
    End Sub

    <Fact>
    Public Sub SavingInvoicesAsATextFileWritesTheFileGiven()
        AddDocument("SndRptInvoiceDocument", "INV1", "APOLLO PHARMACY", 50, "AMOXY 500 CAP")
        Dim strPath As String = IO.Path.Combine(IO.Path.GetTempPath(), "caldemex-inv-" & Guid.NewGuid().ToString("N") & ".txt")
        Dim objPrint As New DosPrinting.bsInvoicePrint
        ' With a path as the last argument, the invoice goes to that file and the returned message
        ' names it.
        Dim strMessage As String = objPrint.PrintDocument("C01", "HDOF", "L01", "ADM", "'(''INV1'')'", 66, 602, "B", "D", "SndRptInvoiceDocument", "", "INV1", False, strPath)
        Assert.Contains(strPath, strMessage)
        Assert.Contains("APOLLO PHARMACY", IO.File.ReadAllText(strPath))
        ' Nothing may reach the print folder when a file path is given.
        Assert.False(IO.Directory.Exists(mstrFolder))
    End Sub

    <Fact>
    Public Sub ADocumentWithoutRowsPrintsNothing()
        Dim objPrint As Object = New DosPrinting.bsSTNElder
        ' No source rows exist for NONE.
        Dim strMessage As String = objPrint.PrintDocument("C01", "HDOF", "L01", "ADM", "'(''NONE'')'", 66, 652, "B", "D", "SNDRPTSTNDOCUMENT", "", "NONE")
        Assert.Equal("No Document Found For Print", strMessage)
        ' An empty result returns the message without creating the folder.
        Assert.False(IO.Directory.Exists(mstrFolder))
    End Sub

End Class
