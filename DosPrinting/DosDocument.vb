Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' A DOS print job of one document kind. PrintDocument takes the arguments the forms pass (company,
''' location, team, user, the document ids, the page length, the report number, two print flags,
''' the report source, the parameter file, the plain id list and, for some callers, more: dates,
''' a flag, the team's name, an output file), reads each document's rows from the report source the
''' caller names (a SndRpt… table, one row a line, the header values repeated on each line) and
''' lays them out as fixed-width pages for the line printer (LinePrinter). A kind (InvoiceLayout,
''' StnLayout …) only says its title, captions, header items, columns and totals; the per-company
''' classes (bsInvoiceZEN, bsGRNHexagon …) print their kind's layout as it is.
''' </summary>
Public MustInherit Class DosDocument

    ''' <summary>A line column, header item or total: the report source's column, its caption,
    ''' width and format ("" text, "0"/"0.00" numbers, "dd/MM/yyyy"/"MM/yy" dates). A total whose
    ''' column is blank or missing adds up the line column SumOf. The field "#" is the line's serial.</summary>
    Protected Class DosField
        Public Field As String
        Public Caption As String
        Public Width As Integer
        Public Format As String
        Public SumOf As String
    End Class

    Protected Shared Function F(ByVal strField As String, ByVal strCaption As String, Optional ByVal intWidth As Integer = 0,
                                Optional ByVal strFormat As String = "", Optional ByVal strSumOf As String = "") As DosField
        Return New DosField With {.Field = strField, .Caption = strCaption, .Width = intWidth, .Format = strFormat, .SumOf = strSumOf}
    End Function

    Protected Title As String
    Protected PartyCaption As String = "To"
    Protected Header As DosField() = {}
    Protected Columns As DosField() = {}
    Protected Totals As DosField() = {}
    Protected RemarksField As String = "REMARKS"
    ''' <summary>The argument (1-based) that names an output file instead of the printer, for the
    ''' classes behind the forms' "save as text file"; 0 for none.</summary>
    Protected FileArgument As Integer = 0

    ''' <summary>The company name printed at the top; blank takes it from SndHoCompany.</summary>
    Public Property StrCompanyName As String

    Private Const HEADER_RIGHT As Integer = 36
    Private Const PAGE_MARK As String = "{PAGE}"
    Private Shared ReadOnly mobjInv As CultureInfo = CultureInfo.InvariantCulture

    Public Function PrintDocument(ByVal strCompCode As String, ByVal strLocCode As String, ByVal strLobCode As String, ByVal strUserId As String,
                                  ByVal strDocIds As String, ByVal intPageLength As Integer, ByVal objReportNo As Object,
                                  ByVal strPrintType As String, ByVal strOutputType As String, ByVal strSource As String, ByVal objArg11 As Object,
                                  Optional ByVal objArg12 As Object = Nothing, Optional ByVal objArg13 As Object = Nothing, Optional ByVal objArg14 As Object = Nothing,
                                  Optional ByVal objArg15 As Object = Nothing, Optional ByVal objArg16 As Object = Nothing, Optional ByVal objArg17 As Object = Nothing,
                                  Optional ByVal objArg18 As Object = Nothing) As String
        Try
            Dim objArgs() As Object = {strCompCode, strLocCode, strLobCode, strUserId, strDocIds, intPageLength, objReportNo, strPrintType,
                                       strOutputType, strSource, objArg11, objArg12, objArg13, objArg14, objArg15, objArg16, objArg17, objArg18}
            Dim intSource As Integer = If(IsSource(strSource), 10, 11)
            If intSource = 11 AndAlso Not IsSource(objArg11) Then Throw New ApplicationException("No report source given for the print")
            Dim strTable As String = CStr(objArgs(intSource - 1))
            If strTable.StartsWith("sp", StringComparison.OrdinalIgnoreCase) Then strTable = strTable.Substring(2)
            ' The ids of the 5th argument, or else of the plain list that follows the parameter file.
            Dim strIds As List(Of String) = SplitIds(strDocIds)
            If strIds.Count = 0 Then strIds = SplitIds(CStr(objArgs(intSource + 1)))
            If strIds.Count = 0 Then Return "No Document Selected For Print"

            Dim strCompany() As String = CompanyLines(strCompCode, strLocCode)
            Dim sbJob As New StringBuilder
            Dim intDocs As Integer = 0
            For Each strId As String In strIds
                Dim dt As DataTable = BusServices.Db.GetDataSet("DOCUMENT", "SELECT * FROM " & strTable & " WHERE DOC_ID = ?", strId).Tables("DOCUMENT")
                If dt.Rows.Count = 0 Then Continue For
                Dim dv As New DataView(dt)
                If dt.Columns.Contains("SR_NO") Then dv.Sort = "SR_NO"
                LayOut(sbJob, strCompany, dv.ToTable(), strTable, strUserId, If(intPageLength > 20, intPageLength, 66))
                intDocs += 1
            Next
            If intDocs = 0 Then Return "No Document Found For Print"

            Dim strFile As String = ""
            If FileArgument > 0 AndAlso Not IsNothing(objArgs(FileArgument - 1)) Then strFile = CStr(objArgs(FileArgument - 1))
            strFile = LinePrinter.Print(Me.GetType().Name, sbJob.ToString(), strFile)
            Return intDocs & " Document(s) Printed To " & strFile
        Catch ex As Exception
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>The same print under the name one pre-printed layout is called by.</summary>
    Public Function PrintDocument1(ByVal strCompCode As String, ByVal strLocCode As String, ByVal strLobCode As String, ByVal strUserId As String,
                                   ByVal strDocIds As String, ByVal intPageLength As Integer, ByVal objReportNo As Object,
                                   ByVal strPrintType As String, ByVal strOutputType As String, ByVal strSource As String, ByVal objArg11 As Object,
                                   Optional ByVal objArg12 As Object = Nothing, Optional ByVal objArg13 As Object = Nothing, Optional ByVal objArg14 As Object = Nothing,
                                   Optional ByVal objArg15 As Object = Nothing, Optional ByVal objArg16 As Object = Nothing, Optional ByVal objArg17 As Object = Nothing,
                                   Optional ByVal objArg18 As Object = Nothing) As String
        Return PrintDocument(strCompCode, strLocCode, strLobCode, strUserId, strDocIds, intPageLength, objReportNo, strPrintType, strOutputType,
                             strSource, objArg11, objArg12, objArg13, objArg14, objArg15, objArg16, objArg17, objArg18)
    End Function

    ''' <summary>Whether the argument names a report source: the 10th argument does, or the 11th where
    ''' the 10th is a job caption ("Dos Print Doc"). A stored procedure's name (spSndRpt...) reads the
    ''' table it reported on.</summary>
    Private Shared Function IsSource(ByVal objName As Object) As Boolean
        Return TypeOf objName Is String AndAlso Regex.IsMatch(CStr(objName), "^(sp)?SndRpt\w+$", RegexOptions.IgnoreCase)
    End Function

    ''' <summary>The document ids from a list as the forms build it: "'(''A1'',''B2'')'" or "A1,B2".</summary>
    Private Shared Function SplitIds(ByVal strList As String) As List(Of String)
        Dim strIds As New List(Of String)
        For Each strId As String In (strList & "").Replace("'", "").Replace("(", "").Replace(")", "").Split(","c)
            If strId.Trim() <> "" AndAlso Not strIds.Contains(strId.Trim()) Then strIds.Add(strId.Trim())
        Next
        Return strIds
    End Function

    Private Function CompanyLines(ByVal strCompCode As String, ByVal strLocCode As String) As String()
        Dim strName As String = StrCompanyName
        Dim dtCom As DataTable = BusServices.Db.GetDataSet("COMPANY", "SELECT COM_NAME FROM SndHoCompany WHERE COM_ID = ?", strCompCode).Tables(0)
        If Trim(strName) = "" AndAlso dtCom.Rows.Count > 0 Then strName = dtCom.Rows(0)("COM_NAME") & ""
        Dim strAddress As String = ""
        Dim dtLoc As DataTable = BusServices.Db.GetDataSet("LOCATION", "SELECT LOC_NAME, LOC_ADD1, LOC_ADD2, LOC_CITY, LOC_PIN, LOC_PHONE, LOC_LST FROM SndHoLocation WHERE LOC_ID = ?", strLocCode).Tables(0)
        If dtLoc.Rows.Count > 0 Then
            Dim strParts As New List(Of String)
            For Each strCol As String In {"LOC_NAME", "LOC_ADD1", "LOC_ADD2", "LOC_CITY", "LOC_PIN"}
                If Trim(dtLoc.Rows(0)(strCol) & "") <> "" Then strParts.Add(Trim(dtLoc.Rows(0)(strCol) & ""))
            Next
            strAddress = String.Join(", ", strParts)
            If Trim(dtLoc.Rows(0)("LOC_PHONE") & "") <> "" Then strAddress &= "  Ph: " & dtLoc.Rows(0)("LOC_PHONE")
        End If
        Return {Trim(strName), strAddress}
    End Function

    ''' <summary>Lays one document out: on each page the company, title, party and header items and
    ''' the column captions, then the lines; the totals, remarks and signatures on the last page.</summary>
    Private Sub LayOut(ByVal sb As StringBuilder, ByVal strCompany() As String, ByVal dt As DataTable, ByVal strTable As String, ByVal strUserId As String, ByVal intPageLength As Integer)
        Dim intWidth As Integer = -1
        For Each objCol As DosField In Columns
            intWidth += objCol.Width + 1
        Next
        intWidth = Math.Max(intWidth, 80)
        Dim strRule As String = New String("-"c, intWidth)
        Dim drFirst As DataRow = dt.Rows(0)

        ' Party on the left, header items on the right.
        Dim strLeft As New List(Of String)
        For Each strCol As String In {"PARTY_NAME", "PARTY_ADD1", "PARTY_ADD2", "PARTY_CITY", "PARTY_STATE"}
            Dim strValue As String = Cell(drFirst, strCol, "")
            If strValue <> "" Then strLeft.Add(If(strLeft.Count = 0, PartyCaption, "").PadRight(12) & If(strLeft.Count = 0, ": ", "  ") & strValue)
        Next
        If strLeft.Count = 0 Then strLeft.Add(PartyCaption.PadRight(12) & ": ")
        For Each objTax As DosField In {F("PARTY_TIN", "TIN"), F("PARTY_ECC", "ECC No")}
            If Cell(drFirst, objTax.Field, "") <> "" Then strLeft.Add(objTax.Caption.PadRight(12) & ": " & Cell(drFirst, objTax.Field, ""))
        Next
        Dim strRight As New List(Of String)
        For Each objItem As DosField In Header
            Dim strValue As String = Cell(drFirst, objItem.Field, objItem.Format)
            If strValue <> "" Then strRight.Add(objItem.Caption.PadRight(11) & ": " & strValue)
        Next
        strRight.Add(PAGE_MARK)

        Dim strHead As New List(Of String) From {Center(strCompany(0), intWidth), Center(strCompany(1), intWidth), Center(Title, intWidth), strRule}
        For i As Integer = 0 To Math.Max(strLeft.Count, strRight.Count) - 1
            strHead.Add(Fit(If(i < strLeft.Count, strLeft(i), ""), intWidth - HEADER_RIGHT) & If(i < strRight.Count, strRight(i), ""))
        Next
        strHead.Add(strRule)
        Dim sbCaps As New StringBuilder
        For Each objCol As DosField In Columns
            If sbCaps.Length > 0 Then sbCaps.Append(" ")
            sbCaps.Append(If(objCol.Format = "" OrElse objCol.Format.Contains("/"), Fit(objCol.Caption, objCol.Width), Right(objCol.Caption, objCol.Width).PadLeft(objCol.Width)))
        Next
        strHead.Add(sbCaps.ToString().TrimEnd())
        strHead.Add(strRule)

        ' The lines, and the totals, remarks and signatures.
        Dim strLines As New List(Of String)
        For r As Integer = 0 To dt.Rows.Count - 1
            Dim sbLine As New StringBuilder
            For Each objCol As DosField In Columns
                If sbLine.Length > 0 Then sbLine.Append(" ")
                Dim strValue As String = If(objCol.Field = "#", CStr(r + 1), Cell(dt.Rows(r), objCol.Field, objCol.Format))
                sbLine.Append(If(objCol.Format = "" OrElse objCol.Format.Contains("/"), Fit(strValue, objCol.Width), strValue.PadLeft(objCol.Width)))
            Next
            strLines.Add(sbLine.ToString().TrimEnd())
        Next
        Dim strFoot As New List(Of String) From {strRule}
        For Each objTotal As DosField In Totals
            Dim strValue As String = Cell(drFirst, objTotal.Field, objTotal.Format)
            If strValue = "" AndAlso objTotal.SumOf <> "" AndAlso dt.Columns.Contains(objTotal.SumOf) Then
                Dim dblSum As Double = 0
                For Each dr As DataRow In dt.Rows
                    If Not IsDBNull(dr(objTotal.SumOf)) Then dblSum += CDbl(dr(objTotal.SumOf))
                Next
                strValue = dblSum.ToString(If(objTotal.Format = "", "0.00", objTotal.Format), mobjInv)
            End If
            If strValue <> "" Then strFoot.Add((objTotal.Caption.PadRight(16) & ": " & strValue.PadLeft(14)).PadLeft(intWidth))
        Next
        If Cell(drFirst, RemarksField, "") <> "" Then strFoot.Add("Remarks : " & Cell(drFirst, RemarksField, ""))
        strFoot.Add("")
        strFoot.Add(Fit("Prepared By : " & strUserId, intWidth - HEADER_RIGHT) & ("For " & strCompany(0)))
        strFoot.Add(New String(" "c, intWidth - HEADER_RIGHT) & "Authorised Signatory")

        ' Pages: the body takes what the header and the footer leave of the page length.
        Dim intBody As Integer = Math.Max(5, intPageLength - strHead.Count - strFoot.Count)
        Dim intPages As Integer = Math.Max(1, CInt(Math.Ceiling(strLines.Count / intBody)))
        For intPage As Integer = 1 To intPages
            For Each strLine As String In strHead
                sb.AppendLine(strLine.Replace(PAGE_MARK, "Page".PadRight(11) & ": " & intPage & " of " & intPages))
            Next
            For i As Integer = (intPage - 1) * intBody To Math.Min(intPage * intBody, strLines.Count) - 1
                sb.AppendLine(strLines(i))
            Next
            If intPage = intPages Then
                For Each strLine As String In strFoot
                    sb.AppendLine(strLine)
                Next
            Else
                sb.AppendLine(strRule)
                sb.AppendLine("Continued ...".PadLeft(intWidth))
            End If
            sb.Append(Chr(12))
        Next
    End Sub

    ''' <summary>A value of the row as text in the field's format; "" where the column is missing or empty.</summary>
    Private Shared Function Cell(ByVal dr As DataRow, ByVal strField As String, ByVal strFormat As String) As String
        If strField = "" OrElse Not dr.Table.Columns.Contains(strField) OrElse IsDBNull(dr(strField)) Then Return ""
        Dim objValue As Object = dr(strField)
        If strFormat = "" Then Return Trim(CStr(objValue))
        If strFormat.Contains("/") Then
            Dim dtmValue As Date
            If TypeOf objValue Is Date Then Return CDate(objValue).ToString(strFormat, mobjInv)
            If Date.TryParse(CStr(objValue), mobjInv, DateTimeStyles.None, dtmValue) Then Return dtmValue.ToString(strFormat, mobjInv)
            Return Trim(CStr(objValue))
        End If
        Dim dblValue As Double
        If Double.TryParse(CStr(objValue), NumberStyles.Any, mobjInv, dblValue) Then Return dblValue.ToString(strFormat, mobjInv)
        Return Trim(CStr(objValue))
    End Function

    Private Shared Function Fit(ByVal strText As String, ByVal intWidth As Integer) As String
        Return If(strText.Length > intWidth, strText.Substring(0, intWidth), strText.PadRight(intWidth))
    End Function

    Private Shared Function Center(ByVal strText As String, ByVal intWidth As Integer) As String
        If strText.Length >= intWidth Then Return strText
        Return Space((intWidth - strText.Length) \ 2) & strText
    End Function

End Class
