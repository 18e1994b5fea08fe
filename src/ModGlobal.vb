Imports BusServices
Imports System.IO
Imports Microsoft.Office.Interop

''' <summary>
''' Holds session-wide values as public module fields that every form reads and writes directly,
''' next to stateless helpers for key validation, amounts in words and MSFlexGrid sorting and
''' searching.
''' </summary>
Module ModGlobal


    Public gStrCompCode As String

    Public gstrISCompanyName As String

    Public gstrLocationName As String
    Public gstrLOBName As String

    Public gStrLocCode As String
    Public gStrLocState As String
    Public gStrLoginDate As Date
    Public gStrLOBCode As String
    Public gStrLOBYear As String

    Public gstrUserId As String
    ''' <summary>
    ''' Folder used by deleteXmlFile, which creates it when it does not exist yet.
    ''' </summary>
    Public gstrFilePath_IbisParameter As String

    ' ********** SND GLOBAL VARIABLES *********
    Public pstrACC As String            '' ACC CODE WHOSE DB IS CONNECTED NOW
    Public pstrDocType As String      ' DOC TYPE
    Public pstrDocNo As String          ' DOC NO UPDATED IN GEN DOC IN GEN.DB(DOC_CNTRL TBL )
    Public pstrDocID As String          ' DOC ID IN GEN DOC IN. GEN_DB ( DOC_CNTRL TBL )
    Public pstrDocDesc As String       ' DOC DESC IN GEN DOC IN GEN DB (DOC_CNTRL TBL )
    Public pstrBillBase As String

    Public pstrACC_ID As String        ' VARIABLE FOR ACCOUNTING DB (ACC_ID ) (SND_DB)
    Public gstrUserName As String
    Public gstrSystemIPAddress As String
    ''' <summary>
    ''' Starts as "SND" and keeps that value unless other code assigns it.
    ''' </summary>
    Public gStrModuleId As String = "SND"
    Public gstrCompAddress1 As String = ""
    Public gstrCompAddress2 As String = ""
    Public gstrSystemName As String
    Public gstrReportsFolderPath As String
    Public gstrReportDSNName As String
    Public gstrReportCaption As String

    Public gstrApplicationRunAt As String

    Public gstrCategoryType As String = "AI"
    Public gstrCurrency As String
    Public gstrExchangeRate As String
    Public gstFromDate As Date
    Public gstrUpToDate As Date

    ''' <summary>
    ''' Character codes for '&amp;', '(', ')', ',' and '-', used by Alphanumeric and by the KeyPress
    ''' checks in Numeric_n_Decimals.
    ''' </summary>
    Public Const IBIS_KEY_AMPERSAND As Integer = 38
    Public Const IBIS_KEY_OPENBRACKET As Integer = 40
    Public Const IBIS_KEY_CLOSEBRACKET As Integer = 41
    Public Const IBIS_KEY_COMMA As Integer = 44
    Public Const IBIS_KEY_DASH As Integer = 45

    Public Const SOURCE_ID_MANUF_TYPE As String = "M"
    Public Const SOURCE_NAME_MANUF_TYPE As String = "Manufacturing Types"

    Public gstrDataPath As String

    Public ObjLoginData As New fnaLoginData

    Public DblElemAmt As Double = 0

    Public gstrBillingElementsFor As String = ""
    Public gConstMinDate As Date = DateSerial(1899, 1, 1)

#Region "ReplaceQuotation"
    ''' <summary>
    ''' Doubles every single quote so the text can sit inside a single-quoted SQL literal, for
    ''' example it's becomes it''s.
    ''' </summary>
    Public Function ReplaceQuotation(ByVal StrParm As String) As String

        Try
            Return Replace(StrParm, "'", "''")
        Catch ex As Exception
        End Try

    End Function
#End Region


    ''' <summary>
    ''' Visual Basic's And binds tighter than Or, so a key is examined when it is neither digit nor
    ''' control, or when it is punctuation; digits and control keys such as Backspace are always
    ''' left alone.
    ''' </summary>
    Public Function DoNotAllowDecimal(ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' /* added to remove decimal points */
        If Char.IsDigit(e.KeyChar) = False And Char.IsControl(e.KeyChar) = False Or Char.IsPunctuation(e.KeyChar) = True Then
            If InStr(e.KeyChar, ".") > 1 Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If
    End Function

    ''' <summary>
    ''' Uses the same test as DoNotAllowDecimal to pick the keys to examine. Digits and control keys
    ''' pass straight through; examined keys are suppressed by setting e.Handled.
    ''' </summary>
    Public Function AllowNumbersOnly(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Function to allow only Numeric Values
        If Char.IsDigit(e.KeyChar) = False And Char.IsControl(e.KeyChar) = False Or Char.IsPunctuation(e.KeyChar) = True Then
            ' '-' and '.' count as punctuation, so they reach this test and are let through, as
            ' are symbols such as '+'. A letter such as 'a' falls to the Else and is suppressed.
            If Char.IsSymbol(e.KeyChar) = True Or e.KeyChar = Char.Parse("-") Or e.KeyChar = Char.Parse(".") Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If
    End Function

    ''' <summary>
    ''' Only the '.' key is judged. The caller passes the text's current IndexOf("."), so -1 means
    ''' no dot yet. For example, with text "12.5" the value is 2 and a second dot is rejected.
    ''' </summary>
    Public Function CheckDecimalPlaces(ByVal e As System.Windows.Forms.KeyPressEventArgs, ByVal DblTxtIndexOf As Integer)
        'put this code in Keypress event
        'dblTxtIndexOf : desired index for placing decimal

        If e.KeyChar = "." Then
            Select Case DblTxtIndexOf
                Case -1
                    e.Handled = False
                Case Else
                    e.Handled = True
            End Select
        End If
    End Function

    ''' <summary>
    ''' Splits the amount into paise and a whole part. The whole part is spelled in Indian grouping
    ''' of crore (10,000,000), lakh (100,000), thousand and a last group below 1000, each group
    ''' spelled by TRANSPNDS. Example: 12345678.5 gives 1 crore, 23 lakh, 45 thousand, 678 and 50
    ''' paise, so the result is RUPEES ONE CRORE TWENTY-THREE LAKH FORTY-FIVE THOUSAND SIX HUNDRED
    ''' SEVENTY-EIGHT AND FIFTY PAISE ONLY.
    ''' </summary>
    Public Function Rupees_ToWords(ByVal xAmount As Double) As String
        Dim lintIntTmp As Double
        Dim lstrWords As String
        Dim larrPaise, larrInt As Double

        '*****     * START OF SECTION A
        larrPaise = FormatNumber(((xAmount - (Int((xAmount)))) * 100), 2)
        larrInt = Int(xAmount)

        lstrWords = "" 'SET A BLANK VALUE TO THE RESULT
        '*****     * WHERE THERE IS NO INT PART
        If larrInt = 0 Then
            lstrWords = "No"
        Else
            ' Each group count must stay between 1 and 999, since TRANSPNDS spells only that
            ' range.
            lintIntTmp = Int(larrInt / 10000000)
            If lintIntTmp > 0 Then
                lstrWords = lstrWords & TRANSPNDS(lintIntTmp) & " Crore "
                larrInt = larrInt - (lintIntTmp * 10000000)
            End If

            lintIntTmp = Int(larrInt / 100000)
            If lintIntTmp > 0 Then
                lstrWords = lstrWords & TRANSPNDS(lintIntTmp) & " Lakh "
                larrInt = larrInt - (lintIntTmp * 100000)
            End If

            lintIntTmp = Int(larrInt / 1000)
            If lintIntTmp > 0 Then
                lstrWords = lstrWords & TRANSPNDS(lintIntTmp) & " Thousand "
                larrInt = larrInt - (lintIntTmp * 1000)
            End If

            If larrInt > 0 Then
                lstrWords = lstrWords & TRANSPNDS(larrInt)
            End If
        End If

        ' The singular is used only for amounts from 1 up to 1.99. For example, 1.50 gives RUPEE
        ' ONE AND FIFTY PAISE ONLY, while 0.75 and 2 both take "Rupees".
        If xAmount > 1.99 Or xAmount < 1 Then
            lstrWords = "Rupees " & lstrWords
        Else
            lstrWords = "Rupee " & lstrWords
        End If

        ' Paise appear only when the rounded fraction is above zero; otherwise the text ends in "
        ' Only".
        If larrPaise > 0 Then
            lstrWords = UCase(lstrWords) & " AND " & TRANSPNDS(larrPaise) & " Paise Only"
        Else
            lstrWords = UCase(lstrWords) & " Only"
        End If

        Rupees_ToWords = UCase(lstrWords)

    End Function
    ''' <summary>
    ''' Spells a whole number from 1 to 999 from lookup tables and returns "" for 0. Hundreds come
    ''' first, then 20 to 99 as a tens word with a hyphen and the ones, or 1 to 19 directly. For
    ''' example, 215 gives "Two Hundred Fifteen", 47 gives "Forty-Seven", and 300 gives "Three
    ''' Hundred " with a trailing space.
    ''' </summary>
    Public Function TRANSPNDS(ByVal poundsin As Double) As String
        Dim vntpoundsout, vntTenIn As Integer
        Dim MyOnes() As String
        ' The tables are indexed by the digit value itself, so index 0 stays empty.
        ReDim MyOnes(20)
        Dim MyTens() As String
        ReDim MyTens(10)

        MyOnes(1) = "One"
        MyOnes(2) = "Two"
        MyOnes(3) = "Three"
        MyOnes(4) = "Four"
        MyOnes(5) = "Five"
        MyOnes(6) = "Six"
        MyOnes(7) = "Seven"
        MyOnes(8) = "Eight"
        MyOnes(9) = "Nine"
        MyOnes(10) = "Ten"
        MyOnes(11) = "Eleven"
        MyOnes(12) = "Twelve"
        MyOnes(13) = "Thirteen"
        MyOnes(14) = "Fourteen"
        MyOnes(15) = "Fifteen"
        MyOnes(16) = "Sixteen"
        MyOnes(17) = "Seventeen"
        MyOnes(18) = "Eighteen"
        MyOnes(19) = "Nineteen"

        'My Tens are indexed arrays containing the transl of all the
        'tens numbers from twenty to ninety in steps of ten.

        MyTens(1) = "Ten"
        MyTens(2) = "Twenty"
        MyTens(3) = "Thirty"
        MyTens(4) = "Forty"
        MyTens(5) = "Fifty"
        MyTens(6) = "Sixty"
        MyTens(7) = "Seventy"
        MyTens(8) = "Eighty"
        MyTens(9) = "Ninety"

        TRANSPNDS = ""
        'Dealing with hundreds
        If poundsin > 99 Then
            ' The hundreds digit is taken off before the tens, so poundsin is below 100 from here
            ' on.
            vntpoundsout = Int(poundsin / 100)
            TRANSPNDS = MyOnes(vntpoundsout) & " Hundred "
            poundsin = poundsin - (vntpoundsout * 100)
        End If

        'Now dealing with number less than 100 in Poundsin
        If poundsin > 19 Then
            'to take care of tens
            vntTenIn = Int(poundsin / 10)

            ' This branch runs only for values above 19, so MyTens(1) is never reached here.
            TRANSPNDS = TRANSPNDS & MyTens(vntTenIn)

            'Removing TenIn from Poundsin (ie, twenty two
            'contain tens and ones TenIn is the tens value of
            'the number, in this case 20, thus the "tens" will be 2
            'so making the value of TenIn back to 20 and then subtracting
            'that value from 22 will equal the ones value, in this case 2.

            poundsin = poundsin - (vntTenIn * 10)

            'Adding Myones to the function
            If poundsin > 0 Then
                TRANSPNDS = TRANSPNDS & "-" & MyOnes(poundsin)
            End If
        ElseIf poundsin > 0 Then

            'dealing with numbers less then 20 but greater then 0
            TRANSPNDS = TRANSPNDS & MyOnes(poundsin)
        End If
        Return TRANSPNDS
    End Function

    ''' <summary>
    ''' Creates the parameter folder when it is missing and then reads its file list. Existing files
    ''' are left in place.
    ''' </summary>
    Public Sub deleteXmlFile()
        Dim strfilePath, listFiles() As String


        strfilePath = gstrFilePath_IbisParameter
        If Not System.IO.Directory.Exists(strfilePath) Then
            System.IO.Directory.CreateDirectory(strfilePath)
        End If
        listFiles = System.IO.Directory.GetFiles(strfilePath)

    End Sub

    ''' <summary>
    ''' Returns the key code to keep the key and 0 to drop it. Codes 97–122 (a–z), 65–90 (A–Z),
    ''' 46–57 apart from 47 (this range covers the digits), Backspace 8 and the dash are kept. Others such as
    ''' space (32) or comma (44) give 0.
    ''' </summary>
    Public Function Alphanumeric(ByVal KeyAscii As Integer) As Integer

        'To allow Alphanumerics, Alphabets in Upper Case, Lowercase and Numerics
        If ((KeyAscii > 96 And KeyAscii < 123) Or _
        (KeyAscii > 64 And KeyAscii < 91) Or _
        (KeyAscii > IBIS_KEY_DASH And KeyAscii < 58) Or _
        (KeyAscii = 8) Or _
        (KeyAscii = IBIS_KEY_DASH)) _
        And KeyAscii <> IBIS_KEY_COMMA And KeyAscii <> IBIS_KEY_AMPERSAND And KeyAscii <> IBIS_KEY_OPENBRACKET And KeyAscii <> IBIS_KEY_CLOSEBRACKET And KeyAscii <> 47 Then
            KeyAscii = Asc(Chr(KeyAscii))

            Alphanumeric = KeyAscii

        Else

            KeyAscii = 0
            Alphanumeric = KeyAscii

        End If

    End Function

    ''' <summary>
    ''' Upper-cases the box's whole text in place, typically from a TextChanged or KeyPress handler.
    ''' </summary>
    Public Function TextToUpperCase(ByVal Cntl As TextBox)
        Dim lintSelStart As Integer
        Dim lintSelLen As Integer

        'This Function will set a text box Text to Upper Case

        lintSelStart = Cntl.SelectionStart
        lintSelLen = Cntl.SelectionLength


        ' Assigning Text moves the caret to the start, so the selection saved above is put back
        ' afterwards and typing continues where it was.
        Cntl.Text = Cntl.Text.ToUpper

        Cntl.SelectionStart = lintSelStart
        Cntl.SelectionLength = lintSelLen


    End Function

    ''' <summary>
    ''' Meant for KeyPress. Key is the typed character code and vValue is the text before the key.
    ''' The first Select filters by key, the second caps dblLimit by column type, and the last check
    ''' rejects a key that would push the value over the cap. A rejected key is dropped by setting
    ''' e.Handled to True.
    ''' </summary>
    Public Sub Numeric_n_Decimals(ByVal e As KeyPressEventArgs, ByVal Key As Integer, ByVal sNumType As String, Optional ByVal vValue As String = "", Optional ByVal dblLimit As Double = 0.0, Optional ByVal intDecimals As Integer = 2, Optional ByVal tblnAllowNegatives As Boolean = False)

        'Purpose : does data validation for both text and numer controls
        'Inputs  : sNumType     smallint,int,money,smallmoney,Decimal5(5,2),Decimal9(18,4)

        Try

            Dim vOldDash, vOldDot

            ' Ctrl-C (3), Backspace (8) and Ctrl-Z (26) leave at once without any checks. Ctrl-V
            ' (22) and every key not listed here are rejected.
            Select Case Key
                Case 3 ' Allow Ctrl-C copies.
                    Exit Sub
                Case 8 'vbKeyBack
                    Exit Sub
                ' A minus sign is accepted only when negatives are allowed and the text holds no
                ' '-' yet.
                Case IBIS_KEY_DASH 'vbKeySubtract
                    If tblnAllowNegatives = True Then
                        If InStr(vValue, "-") > 0 Then
                            Key = 0
                            If Key = 0 Then
                                e.Handled = True
                            Else
                                e.Handled = False
                            End If
                            Exit Sub
                        Else
                            ' Sends a Home keystroke to the focused control.
                            Call SendKeys.SendWait("{HOME}")
                        End If
                    Else
                        Key = 0
                        If Key = 0 Then
                            e.Handled = True
                        Else
                            e.Handled = False
                        End If
                        Exit Sub
                    End If

                ' A dot is rejected when no decimals are allowed or the text already has one.
                Case 46 'vbKeyDecimal
                    If intDecimals <= 0 Then
                        Key = 0
                        If Key = 0 Then
                            e.Handled = True
                        Else
                            e.Handled = False
                        End If
                        Exit Sub
                    Else
                        vOldDot = InStr(vValue, ".")
                        If Not vOldDot = 0 Then
                            vOldDash = InStr(vValue, ".")
                            If Not vOldDash = 0 Then
                                Key = 0
                                If Key = 0 Then
                                    e.Handled = True
                                Else
                                    e.Handled = False
                                End If
                                Exit Sub
                            End If
                        End If
                    End If

                ' Digits after a dot are limited to intDecimals. For example, with 2 decimals,
                ' "12.34" rejects another digit because Mid gives "34", while "12.3" accepts one.
                Case 48 To 57
                    If InStr(vValue, ".") > 0 Then
                        If Len(Mid(vValue, InStr(vValue, ".") + 1, intDecimals)) = intDecimals Then Key = 0
                        If Key = 0 Then
                            e.Handled = True
                        Else
                            e.Handled = False
                        End If
                    End If
                Case 22 ' When Ctrl-V of Paste occurs, Not text to be copies, Numeric only

                    Key = 0
                    If Key = 0 Then
                        e.Handled = True
                    Else
                        e.Handled = False
                    End If
                    Exit Sub
                Case 26 'vbKeyZ
                    'Don't decide to change this to disallow it for a numeric amount control
                    'that would be a poor way to impliment an undo button, use a designated
                    'button with your Recall last original value subroutine if you ever decide
                    'to implement it.
                    Exit Sub
                Case Else
                    Key = 0
                    If Key = 0 Then
                        e.Handled = True
                    Else
                        e.Handled = False
                    End If
                    Exit Sub
            End Select


            ' Limits above a type's maximum are lowered to it, and a zero or negative limit takes
            ' the maximum. An unknown type keeps dblLimit as given, so 0 then means no limit.
            Select Case sNumType
                Case "smallint"
                    If dblLimit > 0 Then
                        If Val(dblLimit) > 32767 Then dblLimit = 32767
                    Else
                        dblLimit = 32767
                    End If

                Case "smallmoney"
                    If dblLimit > 0 Then
                        If dblLimit > 214748.36 Then dblLimit = 214748.36
                    Else
                        dblLimit = 214748.36
                    End If

                Case "money"
                    If dblLimit > 0 Then
                        If dblLimit > 9999999999999.99 Then dblLimit = 9999999999999.99
                    Else
                        dblLimit = 9999999999999.99
                    End If

                Case "int"
                    If dblLimit > 0 Then
                        If dblLimit > 999999999 Then dblLimit = 999999999
                    Else
                        dblLimit = 999999999
                    End If

                Case "Decimal5(5,2)"
                    If dblLimit > 0 Then
                        If dblLimit > 99999.99 Then dblLimit = 99999.99
                    Else
                        dblLimit = 99999.99
                    End If

                Case "Decimal9(18,4)"
                    If dblLimit > 0 Then
                        If dblLimit > 99999999999.9999 Then dblLimit = 99999999999.9999
                    Else
                        dblLimit = 99999999999.9999
                    End If

            End Select


            If dblLimit > 0 Then
                ' Val reads the text with the new character appended. For example, with a smallint
                ' limit of 500, "49" plus '9' gives 499 and passes, while "50" plus '1' gives 501
                ' and is rejected.
                If Val(vValue & IIf(Key = 8, "", Chr(Key))) > dblLimit Then
                    Key = 0
                    If Key = 0 Then
                        e.Handled = True
                    Else
                        e.Handled = False
                    End If
                    Exit Sub
                End If
            End If

        Catch ex As Exception
        End Try


    End Sub


    ''' <summary>
    ''' A shorter KeyPress check: Backspace passes, '.' is allowed once, digits are judged against
    ''' two decimals, and any other key is rejected. Only "smallint" gets a built-in cap of 32767.
    ''' </summary>
    Public Sub NumericOnly(ByVal e As KeyPressEventArgs, ByVal Key As Integer, ByVal sNumType As String, ByVal vValue As String, Optional ByVal dblLimit As Double = 0.0)

        'Purpose : does data validation for both text and numer controls
        'Inputs  : sNumType     smallint,integer,float,numeric,decimal,money,smallmoney

        On Error GoTo 10
        Dim vOldDash, vOldDot

        Select Case Key
            Case 8 'vbKeyBack
                GoTo exit_now
            Case 46 'vbKeyDecimal
                vOldDot = InStr(1, vValue, ".")
                If Not vOldDot = 0 Then
                    ' Searching again from the first dot's own position finds that same dot, so
                    ' any existing dot rejects another.
                    vOldDash = InStr(vOldDot, vValue, ".")
                    If Not vOldDash = 0 Then
                        Key = 0
                        If Key = 0 Then
                            e.Handled = True
                        Else
                            e.Handled = False
                        End If
                        Exit Sub
                    End If
                End If

            Case 48 To 57
                If InStr(1, vValue, ".") > 0 Then
                    If Len(Mid(vValue, InStr(1, vValue, ".") + 1, 2)) = 2 Then
                        Key = 0
                        e.Handled = True
                        Exit Sub
                    End If
                End If
            Case Else
                Key = 0
                If Key = 0 Then
                    e.Handled = True
                Else
                    e.Handled = False
                End If
                Exit Sub
        End Select


        Select Case sNumType
            Case "smallint"
                If dblLimit > 0 Then
                    If dblLimit > 32767 Then dblLimit = 32767
                End If
                ' With no positive limit given, 32767 is used as the cap for smallint.
                If Val(vValue & IIf(Key = 8, "", Chr(Key))) > IIf(dblLimit > 0, dblLimit, 32767) Then
                    Key = 0
                    If Key = 0 Then
                        e.Handled = True
                    Else
                        e.Handled = False
                    End If
                    Exit Sub
                End If
        End Select

        ' A positive dblLimit applies to every type, so for smallint the cap is checked a second
        ' time.
        If dblLimit > 0 Then
            If Val(vValue & IIf(Key = 8, "", Chr(Key))) > dblLimit Then
                Key = 0
                If Key = 0 Then
                    e.Handled = True
                Else
                    e.Handled = False
                End If
                Exit Sub
            End If
        End If

exit_now:

        Exit Sub
10:
        ' Reached only through On Error. It shows the error text in a message box instead of
        ' raising it to the KeyPress handler.
        MsgBox(Err.Description, MsgBoxStyle.Information, "NumericOnly()")
    End Sub

    '########## To sort Flex grid in ascending or Descending order ##########

    Public Sub FlexSort(ByVal msflex As Object)
        ' msflex is typed Object, so every member call here is late-bound and resolved at run time
        ' against the grid.
        Dim intFcolmCnt As Integer
        Dim lngfrow As Long, lngfcol As Long
        Dim i As Integer
        ' The current cell is saved because the loop below moves it, and it is put back at the
        ' end.
        lngfrow = msflex.row
        lngfcol = msflex.col

        ' Only a click on the header row (row 0) sorts; clicks elsewhere only restore the cell.
        If msflex.MouseRow() = 0 Then

            For i = 0 To msflex.Cols - 1
                ' CellFontBold acts on the current cell, so each header cell is made current in
                ' turn to clear its bold.
                msflex.row = 0
                msflex.col = i

                msflex.CellFontBold = (False)

                If Trim(Right(msflex.get_TextMatrix(0, i), 3)) = "(A)" Or Trim(Right(msflex.get_TextMatrix(0, i), 3)) = "(D)" Then

                    ' "(A)" or "(D)" is stripped from every header except the clicked one, so only
                    ' one column shows a sort mark.
                    If i <> msflex.MouseCol() Then
                        msflex.set_TextMatrix(0, i, Left(msflex.get_TextMatrix(0, i), Len(msflex.get_TextMatrix(0, i)) - 3))
                    End If
                End If
            Next

            msflex.row = 0
            msflex.col = msflex.MouseCol()
            msflex.CellFontBold = (True)
            ' The clicked header cycles its mark. The first click sorts ascending (Sort = 1) and
            ' adds "(A)", the next sorts descending (Sort = 2) and shows "(D)", then it goes back
            ' to ascending. For example, "Name" becomes "Name(A)", then "Name(D)"; clicking "Qty"
            ' next turns "Name(D)" back into "Name".
            If Trim(Right((msflex.get_TextMatrix(msflex.row, msflex.col)), 3)) = "(A)" Then
                msflex.col = msflex.col
                msflex.Sort = 2
                intFcolmCnt = Len(msflex.get_TextMatrix(msflex.row, msflex.col))
                msflex.set_TextMatrix(0, msflex.col, Left(msflex.get_TextMatrix(msflex.row, msflex.col), intFcolmCnt - 3) & "(D)")
            ElseIf Trim(Right((msflex.get_TextMatrix(0, msflex.col)), 3)) = "(D)" Then
                msflex.col = msflex.col
                intFcolmCnt = Len(msflex.get_TextMatrix(msflex.row, msflex.col))
                msflex.Sort = 1
                msflex.set_TextMatrix(0, msflex.col, Left(msflex.get_TextMatrix(msflex.row, msflex.col), intFcolmCnt - 3) & "(A)")
            Else
                msflex.col = msflex.col
                msflex.Sort = 1
                intFcolmCnt = Len(msflex.get_TextMatrix(msflex.row, msflex.col))
                msflex.set_TextMatrix(0, msflex.col, msflex.get_TextMatrix(msflex.row, msflex.col) + "(A)")
            End If
        End If
        ' Puts back the cell that was current before the click.
        msflex.row = lngfrow
        msflex.col = lngfcol
    End Sub


    '########## To find a match in Flex grid and displaying the text in button label for incremental search. ##########

    Public Sub FlexFind(ByVal msflex As Object, ByVal lbl As Object, ByVal keyint As Integer)
        ' lbl holds the typed search text between calls, so each key press edits it and the grid
        ' is searched again.
        Dim vntCount As Integer
        Dim vntRes As Boolean
        Dim vntItemCode As Integer
        On Error GoTo Err_Renamed
        vntItemCode = Len(lbl.text)
        vntRes = True
        ' Backspace drops the last character, Esc clears the text and leaves without searching,
        ' Enter searches without adding a character, and any other key is appended in upper case.
        If keyint = 8 Then
            If Len(lbl.text) > 0 Then lbl.text = (Left(UCase(lbl.text), Len(lbl.text) - 1))
        ElseIf keyint = 27 Then
            lbl.text = ""
            Exit Sub
        ElseIf keyint <> 13 Then
            lbl.text = lbl.text & UCase(Chr(keyint))
        End If
        For vntCount = 1 To msflex.Rows - 1
            ' A row matches when its cell in the current column starts with the typed text,
            ' ignoring case. For example, "AB" matches "ab" and "ABC". An empty search text
            ' matches nothing, because Left with length 0 is "".
            If (UCase(Left(msflex.get_TextMatrix(vntCount, msflex.col), Len(lbl.text))) = UCase(lbl.text)) And Not (Left(msflex.get_TextMatrix(vntCount, msflex.col), Len(lbl.text)) = "") Then
                vntRes = True
                Exit For
            Else
                vntRes = False
            End If
        Next
        ' With only the header row the loop never runs and vntRes stays True, so the Rows check
        ' stops a move to a row that does not exist. On a match the row is scrolled to the top and
        ' selected.
        If vntRes <> False And msflex.Rows > 1 Then
            msflex.TopRow = vntCount
            msflex.row = vntCount
        End If
        Exit Sub
Err_Renamed:
        ' Shows the error number and text instead of raising the error to the calling key handler.
        MsgBox(Err.Number & " . " & Err.Description, MsgBoxStyle.Information, "General - FlexFind ()")
    End Sub

    ''' <summary>
    ''' Return-line grid columns that the purchase return's checks read (the same positions as
    ''' FrmPurchaseReturn's own EnumFlxDetCols).
    ''' </summary>
    Public Enum EnumGrn
        COLPRODUCTID = 3        ' prod_id
        COLPRODUCTDESCR = 5     ' Prod_Name
        COLITEMDESCR = 5        ' Prod_Name
        COLBATCHNO = 7          ' BatchNo
        BATCHEXPIRYDATE = 10    ' ExpDate
        SUPPLIER = 11           ' Grnno: "GRN" for a return against the batch, not a receipt
        ACCEPTEDQTY = 15        ' GRNqty
        RETURNQTY = 17          ' purRetQty
        COLSURCHARGE = 23       ' SurCharge
        COLTAXONTURNOVER = 24   ' tot
        PURRETVALUE = 26        ' Purretvalue
        RESIDUALSTOCK = 28      ' REASONCODE
        COLPAYTERMS = 29        ' Reason
        Batch_ExpiryDays = 33   ' PROD_NEAR_EXP_MONTH
        IGSTPERC = 36           ' IGST
    End Enum
End Module
