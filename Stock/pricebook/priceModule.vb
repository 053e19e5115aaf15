' Defines the fixed-width text record layouts for parts, build lines, customers, categories,
' setup, sales history, labels, hotkeys and CSV import/export, plus the public globals that hold
' loaded records, arrays, totals and settings. Most record fields are stored as padded text and
' read back with Val. For several layouts, a matching length variable equals the sum of the field
' widths. Each ToString override builds a text sort key chosen by the current SortIndex. The
' pricing helpers GetTaxF, GetMarkupF and GetSellF are inverses of one another. AllSetup0 must be
' loaded before clearpart, loaddate or TaxYearSet run, because they read its tax default and start
' month, and taxYearF and YearF depend on the firstmonth value that TaxYearSet sets.
Imports RARE.DiskFunctions
Namespace pricebook
Module priceModule

    ''' <summary>
    ''' Decimal counterpart of the four 12-character text amounts in salerec, used as the element
    ''' type of salearay, so monthly figures can be held as numbers rather than text.
    ''' </summary>
    Public Structure monthamt
        Dim cost As Decimal
        Dim SoldEx As Decimal
        Dim sold As Decimal
        Dim soldQut As Decimal
    End Structure
    '  pricefiles
    Public findcatnum As Integer = 101
    Public findSuppNum As Integer = 1

    Public tagCompany As Integer
    Public clip As Integer
    Public A As String
    Public B As String
    Public C As String
    Public D As String
    Public I As Integer
    Public H As Integer
    Public J As Integer
    Public K As Integer
    Public P As Integer
    Public Q As Integer
    Public cat As Integer
    Public Rub As String
    Public CNT As Integer
    Public copys As Integer
    Public temp As Decimal
    Public temprub As Decimal
    Public tax As Decimal
    Public taxxper As Decimal
    Public temptot As Decimal
    Public subtot As Decimal
    Public negtot As Decimal
    Public postot As Decimal
    Public tot As Decimal
    Public Gtot As Decimal
    Public wtot As Decimal
    Public wgtot As Decimal
    Public keysfind As String
    Public keyrept As Integer
    Public catlistType As Integer
    Public catlistnum As Integer

    Public landPort As Integer
    Public FILENAME As String
    Public TOFILENAME As String
    Public NetPath As String
    Public computer As String
    Public pin As String
    Public bizName As String
    Public memoPath As String
    Public password As Integer
    Public deadmin As Integer
    ''' <summary>
    ''' These arrays, like the cost and exsold arrays below, have no bounds here and are Nothing
    ''' until some code ReDims them, so indexing them before that throws a NullReferenceException.
    ''' </summary>
    Public fname() As String
    Public stk() As Decimal
    Public Held() As Decimal
    Public retal() As Decimal
    Public whole() As Decimal
    Public retot As Decimal
    Public stktot As Decimal
    Public heldTot As Decimal
    Public selec As Integer
    Public cost() As Decimal
    Public cost2() As Decimal
    Public cost3() As Decimal
    Public exsold() As Decimal
    Public exsold2() As Decimal
    Public exsold3() As Decimal
    Public costtot As Decimal
    Public exsoldtot As Decimal
    Public costtot2 As Decimal
    Public exsoldtot2 As Decimal
    Public costtot3 As Decimal
    Public exsoldtot3 As Decimal
    ''' <summary>
    ''' Every value in a part record, including prices, stock and flags, is held as fixed-width text
    ''' and must be read with Val, which turns a blank field into 0. The widths add up to 448, the
    ''' value of partln.
    ''' </summary>
    Public Structure Partrec
        <VBFixedString(5)> Dim recordNum0 As String
        <VBFixedString(15)> Dim groupNam0 As String
        <VBFixedString(15)> Dim partnum0 As String
        <VBFixedString(45)> Dim partname0 As String
        <VBFixedString(20)> Dim catalogNum0 As String
        <VBFixedString(15)> Dim LinkPartNum0 As String
        <VBFixedString(6)> Dim LinkPartQut0 As String
        <VBFixedString(5)> Dim LinkPartrecnum0 As String
        <VBFixedString(1)> Dim minstk0 As String
        <VBFixedString(1)> Dim Points0 As String
        <VBFixedString(1)> Dim Musthave0 As String
        <VBFixedString(1)> Dim Build0 As String
        <VBFixedString(1)> Dim AskQut0 As String
        <VBFixedString(1)> Dim AskPrice0 As String
        <VBFixedString(1)> Dim AskDiscount0 As String
        <VBFixedString(1)> Dim AskCostAt0 As String
        <VBFixedString(10)> Dim buy0 As String
        <VBFixedString(10)> Dim cost0 As String
        <VBFixedString(4)> Dim tax0 As String
        <VBFixedString(10)> Dim wholeSale0 As String
        <VBFixedString(10)> Dim Bulk0 As String
        <VBFixedString(10)> Dim Trade0 As String
        <VBFixedString(10)> Dim Retail0 As String
        <VBFixedString(3)> Dim RollBackCode0 As String
        <VBFixedString(1)> Dim RBPoints0 As String
        <VBFixedString(10)> Dim buy20 As String
        <VBFixedString(10)> Dim cost20 As String
        <VBFixedString(10)> Dim wholeSale20 As String
        <VBFixedString(10)> Dim bulk20 As String
        <VBFixedString(10)> Dim Trade20 As String
        <VBFixedString(10)> Dim Retail20 As String
        <VBFixedString(6)> Dim PerPack0 As String
        <VBFixedString(6)> Dim NormHeld0 As String
        <VBFixedString(6)> Dim ReOrderAt0 As String
        <VBFixedString(8)> Dim Stock0 As String
        <VBFixedString(6)> Dim OnOrder0 As String
        <VBFixedString(5)> Dim PartDate0 As String
        <VBFixedString(5)> Dim SuppAct0 As String
        <VBFixedString(1)> Dim AddValInStock0 As String
        <VBFixedString(1)> Dim TaxBeforMarkup0 As String
        <VBFixedString(3)> Dim categoryNum0 As String
        <VBFixedString(1)> Dim TempTag0 As String
        <VBFixedString(1)> Dim NoPrint0 As String
        <VBFixedString(1)> Dim Documents0 As String
        <VBFixedString(35)> Dim partpict0 As String
        <VBFixedString(6)> Dim bin0 As String
        <VBFixedString(1)> Dim Hire0 As String
        <VBFixedString(6)> Dim backord0 As String
        <VBFixedString(6)> Dim oldStock0 As String
        <VBFixedString(50)> Dim partnote0 As String
        <VBFixedString(4)> Dim Height0 As String
        <VBFixedString(4)> Dim Width0 As String
        <VBFixedString(4)> Dim Thick0 As String
        <VBFixedString(8)> Dim Weight0 As String
        <VBFixedString(1)> Dim tagopen0 As String
        <VBFixedString(5)> Dim order0 As String
        <VBFixedString(6)> Dim Spare0 As String
        ''' <summary>
        ''' Returns the key that lists sort on for the current SortIndex. Values 0 to 15 each pick a
        ''' field, and most of them append partnum0 as a tiebreaker. Any SortIndex outside 0 to 15
        ''' falls back to part number followed by catalog number. Keys are compared as text, which
        ''' is why some numeric fields are padded first.
        ''' </summary>
        Public Overrides Function ToString() As String
            If SortIndex >= 0 And SortIndex < 16 Then
                Select Case SortIndex
                    Case 0
                        ' Val ignores the padding spaces, and Format then pads with zeros, so "
                        ' 42" becomes "00042". Text order then matches numeric order for record
                        ' numbers up to 99999.
                        Return Format(Val(recordNum0), "00000")
                    Case 1
                        Return partnum0 + catalogNum0
                    Case 2
                        Return catalogNum0 + partnum0
                    Case 3
                        Return groupNam0 + partnum0
                    Case 4
                        Return partname0 + partnum0
                    Case 5
                        ' The stored price text is compared character by character, not as a
                        ' number.
                        Return Retail0 + partnum0
                    Case 6
                        ' Negative stock takes a pattern whose first character, '-' or '/', sorts
                        ' below every digit. In an ordinal text sort this places negative counts
                        ' ahead of zero and positive ones, which are zero-padded to eight digits.
                        If Val(Stock0) < 0 Then
                            Return Format(Val(Stock0), "/0000000") + partnum0
                        Else
                            Return Format(Val(Stock0), "00000000") + partnum0
                        End If
                    Case 7
                        ' Takes characters 4–5 of the five-character field and then characters
                        ' 1–2, dropping the middle character. For example, "12-07" gives the key
                        ' prefix "0712".
                        Return Mid(PartDate0, 4, 2) + Mid(PartDate0, 1, 2) + partnum0
                    Case 8
                        Return bin0 + partnum0
                    Case 9
                        ' Zero-padding the supplier account number makes "    7" become "00007",
                        ' so text order follows numeric order.
                        Return Format(Val(SuppAct0), "00000") + partnum0
                    Case 10
                        Return Points0 + partnum0
                    Case 11
                        ' No part-number tiebreaker is added here, so every part in the same
                        ' category has an identical key.
                        Return categoryNum0
                    Case 12
                        Return TempTag0 + partnum0
                    Case 13
                        Return RollBackCode0 + partnum0
                    Case 14
                        Return Hire0 + partnum0
                    Case 15
                        Return AddValInStock0 + partnum0
                    Case Else
                End Select
            Else
                Return partnum0 + catalogNum0
            End If
        End Function
    End Structure '''''' Part  448 characters a part

    ''' <summary>
    ''' Build-list line that pairs a part's number, catalog number and name with a quantity and
    ''' Partfilenum0. Its widths are 5+15+20+45+6+5 = 96, the value of buildln.
    ''' </summary>
    Public Structure PartBuild
        <VBFixedString(5)> Dim recBnum0 As String
        <VBFixedString(15)> Dim partnum0 As String
        <VBFixedString(20)> Dim catalogNum0 As String
        <VBFixedString(45)> Dim partname0 As String
        <VBFixedString(6)> Dim PartQty0 As String
        <VBFixedString(5)> Dim Partfilenum0 As String
        Public Overrides Function ToString() As String
            ' SortIndex values 0 to 3 choose the key, and anything else uses part number plus
            ' catalog number. Case 3 compares the quantity as stored text.
            If SortIndex >= 0 And SortIndex < 4 Then
                Select Case SortIndex
                    Case 0
                        Return partnum0 + catalogNum0
                    Case 1
                        Return catalogNum0 + partnum0
                    Case 2
                        Return partname0 + partnum0
                    Case 3
                        Return PartQty0 + partnum0
                    Case Else
                End Select
            Else
                Return partnum0 + catalogNum0
            End If
        End Function

    End Structure

    ''' <summary>
    ''' Account record with 47 text fields. Several fields carry existing notes that give them a use
    ''' other than their name suggests.
    ''' </summary>
    Public Structure cust
        <VBFixedString(5)> Dim custnum0 As String
        <VBFixedString(40)> Dim name0 As String
        <VBFixedString(15)> Dim first0 As String
        <VBFixedString(30)> Dim contact0 As String
        <VBFixedString(50)> Dim add0 As String
        <VBFixedString(40)> Dim city0 As String
        <VBFixedString(8)> Dim post0 As String
        <VBFixedString(14)> Dim ph0 As String
        <VBFixedString(14)> Dim fax0 As String
        <VBFixedString(14)> Dim MOB0 As String
        <VBFixedString(2)> Dim term0 As String
        <VBFixedString(16)> Dim spare10 As String
        <VBFixedString(16)> Dim code0 As String  ' used as  business registration number
        <VBFixedString(1)> Dim pointYN0 As String
        <VBFixedString(14)> Dim pointBAL0 As String
        <VBFixedString(6)> Dim lastinv0 As String
        <VBFixedString(10)> Dim lastdate0 As String
        <VBFixedString(1)> Dim rate0 As String  'not used
        <VBFixedString(1)> Dim md0 As String    'not used
        <VBFixedString(15)> Dim credact0 As String
        <VBFixedString(14)> Dim taxnum0 As String
        <VBFixedString(3)> Dim serday0 As String  ' used as debtor serve days
        <VBFixedString(48)> Dim email0 As String  ' used for book
        <VBFixedString(5)> Dim LINK0 As String  'import control
        <VBFixedString(1)> Dim add2Tag0 As String  ' not used
        <VBFixedString(50)> Dim Dadd0 As String
        <VBFixedString(40)> Dim Dcity0 As String
        <VBFixedString(8)> Dim Dpost0 As String
        <VBFixedString(1)> Dim locktag0 As String
        <VBFixedString(1)> Dim doc0 As String
        <VBFixedString(3)> Dim ccat0 As String
        <VBFixedString(1)> Dim ActToPay0 As String '0 = Accounts Payable //1 = ACCOUNTS RECEIVABLE
        <VBFixedString(1)> Dim actType0 As String ' 1 debtor 2Creditor 3Otherman 4Journals 5Myaccts 6Stock Items 7 Adjusts 8Banks 9Employees
        <VBFixedString(13)> Dim spare0 As String
        <VBFixedString(1)> Dim employtag0 As String ' used for PAYROLL
        <VBFixedString(1)> Dim contactNum0 As String
        <VBFixedString(1)> Dim chTag0 As String  ' used as Credit Card Account
        <VBFixedString(1)> Dim nogstTag0 As String
        <VBFixedString(1)> Dim deActive0 As String
        <VBFixedString(6)> Dim CredLimit0 As String
        <VBFixedString(16)> Dim spare20 As String
        <VBFixedString(1)> Dim SMSF0 As String
        <VBFixedString(45)> Dim SupWAdd0 As String
        <VBFixedString(1)> Dim free0 As String
        Public Overrides Function ToString() As String
            ' SortIndex 1 sorts by name with the number as tiebreaker, and every other value sorts
            ' by account number alone.
            Select Case SortIndex
                Case 1
                    Return name0 + custnum0
                Case Else
                    Return custnum0
            End Select
        End Function
    End Structure

    ''' <summary>
    ''' Category record. Its widths are 3+25+3+1+4+4+4+4+1+2+1+1+11 = 64, the value of catln. The
    ''' array cat0 holds 156 of these records and incCat0 holds 51.
    ''' </summary>
    Public Structure catarray
        <VBFixedString(3)> Dim catrec0 As String
        <VBFixedString(25)> Dim catnam0 As String
        <VBFixedString(3)> Dim catper0 As String
        <VBFixedString(1)> Dim catgroup0 As String
        <VBFixedString(4)> Dim Field10 As String      ' Bus% & Deps% Monthly
        <VBFixedString(4)> Dim Field20 As String      ' \ A Ask Code for Payroll  Employees
        <VBFixedString(4)> Dim Field30 As String      ' / hours EA day per
        <VBFixedString(4)> Dim Field40 As String      ' Original Depositary for Orders & invoices
        <VBFixedString(1)> Dim tag0 As String
        <VBFixedString(2)> Dim defBank0 As String
        <VBFixedString(1)> Dim asktax0 As String
        <VBFixedString(1)> Dim askPersonal0 As String
        <VBFixedString(11)> Dim sparecat0 As String
        Public Overrides Function ToString() As String
            Select Case SortIndex
                Case 0
                    ' Pads the category number to three digits so text order is numeric: " 7 "
                    ' becomes "007" and "12" becomes "012".
                    Return Right("000" + Trim(catrec0), 3)
                Case Else
                    Return catnam0 + catrec0
            End Select
        End Function
    End Structure


    ''' <summary>
    ''' General setup record. Its widths total 1536, the value of SUln. In this module only
    ''' taxdefault0 (read by clearpart) and startmonth0 (read by TaxYearSet) are used.
    ''' </summary>
    Public Structure AllSetup
        <VBFixedString(6)> Dim notUSED0 As String
        <VBFixedString(12)> Dim spare10 As String
        <VBFixedString(4)> Dim taxdefault0 As String
        <VBFixedString(1)> Dim TaxBeforMarkup0 As String
        <VBFixedString(1)> Dim gstaccrual0 As String
        ''' <summary>
        ''' Read by TaxYearSet. A blank value, or any value outside 1 to 12, makes the tax year
        ''' start at month 7.
        ''' </summary>
        <VBFixedString(2)> Dim startmonth0 As String
        ' all flags

        <VBFixedString(1)> Dim DeposCashCk0 As String
        <VBFixedString(1)> Dim DeposChqCk0 As String
        <VBFixedString(1)> Dim DeposOtherCk0 As String
        <VBFixedString(3)> Dim remitNumber0 As String
        <VBFixedString(15)> Dim noNum0 As String
        ' names
        <VBFixedString(15)> Dim InvCodeName0 As String
        <VBFixedString(15)> Dim InvSpareName0 As String
        <VBFixedString(15)> Dim InvOrderName0 As String
        <VBFixedString(15)> Dim InvjobName0 As String
        <VBFixedString(4)> Dim InvPerBook0 As String
        <VBFixedString(1)> Dim PointsPerDoll0 As String
        <VBFixedString(15)> Dim OrdCodeName0 As String
        <VBFixedString(15)> Dim OrdSpareName0 As String
        <VBFixedString(4)> Dim OrdPerBook0 As String
        <VBFixedString(14)> Dim MySTaxNum0 As String
        <VBFixedString(3)> Dim deletedays0 As String      '1 on off backup
        <VBFixedString(2)> Dim interval0 As String
        <VBFixedString(1)> Dim soundAlarm0 As String
        <VBFixedString(8)> Dim card1name0 As String
        <VBFixedString(8)> Dim card2name0 As String
        <VBFixedString(8)> Dim card3name0 As String
        <VBFixedString(8)> Dim card4name0 As String
        <VBFixedString(8)> Dim card5name0 As String
        <VBFixedString(3)> Dim card1cat0 As String
        <VBFixedString(3)> Dim card2cat0 As String
        <VBFixedString(3)> Dim card3cat0 As String
        <VBFixedString(3)> Dim card4cat0 As String
        <VBFixedString(3)> Dim card5cat0 As String
        <VBFixedString(3)> Dim chequecat0 As String
        <VBFixedString(3)> Dim eftposcat0 As String
        <VBFixedString(3)> Dim cashcat0 As String
        <VBFixedString(2)> Dim card1bank0 As String
        <VBFixedString(2)> Dim card2bank0 As String
        <VBFixedString(2)> Dim card3bank0 As String
        <VBFixedString(2)> Dim card4bank0 As String
        <VBFixedString(2)> Dim card5bank0 As String
        <VBFixedString(2)> Dim chequebank0 As String
        <VBFixedString(2)> Dim eftposbank0 As String
        <VBFixedString(2)> Dim cashbank0 As String
        <VBFixedString(5)> Dim custCardPre0 As String
        <VBFixedString(1)> Dim notheldList0 As String
        <VBFixedString(1)> Dim nonStockList0 As String
        <VBFixedString(1)> Dim checkA4Page0 As String
        <VBFixedString(1)> Dim payday0 As String
        <VBFixedString(10)> Dim PayRunDate0 As String
        <VBFixedString(5)> Dim SuperCon0 As String
        <VBFixedString(5)> Dim TaxCredAct0 As String
        <VBFixedString(3)> Dim TaxCatNum0 As String
        <VBFixedString(2)> Dim TaxBankNum0 As String
        <VBFixedString(18)> Dim TaxPayRef0 As String
        <VBFixedString(12)> Dim leaveAccrual0 As String
        <VBFixedString(76)> Dim BizName0 As String
        <VBFixedString(76)> Dim BizAdd0 As String
        <VBFixedString(26)> Dim Bizcity0 As String
        <VBFixedString(3)> Dim BizState0 As String
        <VBFixedString(4)> Dim BizPcode0 As String
        <VBFixedString(23)> Dim Bizcontact0 As String
        <VBFixedString(12)> Dim BizPh0 As String
        <VBFixedString(11)> Dim abnWage0 As String
        <VBFixedString(3)> Dim abnWageBranch0 As String
        <VBFixedString(6)> Dim FBTGrossup0 As String
        <VBFixedString(6)> Dim FBTfreeMin0 As String
        <VBFixedString(1)> Dim recchk0 As String
        <VBFixedString(2)> Dim BKimpDays0 As String
        <VBFixedString(10)> Dim takdate0 As String
        <VBFixedString(10)> Dim clientid0 As String
        <VBFixedString(10)> Dim PaidonDate0 As String
        <VBFixedString(167)> Dim notused20 As String
        <VBFixedString(5)> Dim LeaveLoadingThreshold0 As String
        <VBFixedString(1)> Dim chDatePrice0 As String
        <VBFixedString(1)> Dim chDateQTY0 As String
        <VBFixedString(1)> Dim NoStock0 As String
        <VBFixedString(1)> Dim SendWageTax0 As String
        <VBFixedString(1)> Dim SendWageNet0 As String
        <VBFixedString(1)> Dim SendWageSuper0 As String
        <VBFixedString(1)> Dim SendWageAdj0 As String
        <VBFixedString(4)> Dim sparew0 As String
        <VBFixedString(1)> Dim backupFold0 As String
        <VBFixedString(1)> Dim AllDaytake0 As String
        <VBFixedString(400)> Dim bankdate0 As String
        <VBFixedString(50)> Dim superuser0 As String
        <VBFixedString(20)> Dim superPass0 As String
        <VBFixedString(292)> Dim spare0 As String
    End Structure


    ''' <summary>
    ''' Screen, lookup, barcode-label and print-margin settings, all held as text. The fields
    ''' between the Barpage markers describe label page geometry, fonts and which items appear on
    ''' each label.
    ''' </summary>
    Public Structure CompSetup
        <VBFixedString(3)> Dim TOPaline0 As String
        <VBFixedString(3)> Dim LEFTaline0 As String
        <VBFixedString(1)> Dim hidePrices0 As String
        <VBFixedString(1)> Dim showExTax0 As String
        <VBFixedString(1)> Dim findpnum0 As String
        <VBFixedString(1)> Dim findDes0 As String
        <VBFixedString(1)> Dim findCatalog0 As String
        <VBFixedString(1)> Dim findGroup0 As String
        <VBFixedString(1)> Dim findNote0 As String
        <VBFixedString(1)> Dim notfoundlist0 As String
        <VBFixedString(1)> Dim barcodechk0 As String
        <VBFixedString(1)> Dim soundoff0 As String
        <VBFixedString(1)> Dim NoAskQuantity0 As String
        ' Barpage
        <VBFixedString(3)> Dim pagetop0 As String
        <VBFixedString(3)> Dim pageleft0 As String
        <VBFixedString(5)> Dim Vgap0 As String
        <VBFixedString(5)> Dim stkWidth0 As String
        <VBFixedString(1)> Dim colAcross0 As String
        <VBFixedString(2)> Dim barcodeType0 As String
        <VBFixedString(1)> Dim BarWidth0 As String
        <VBFixedString(2)> Dim Barcodeheight0 As String
        <VBFixedString(1)> Dim ShowBusName0 As String
        <VBFixedString(1)> Dim showPrice0 As String
        <VBFixedString(1)> Dim showDescription0 As String
        <VBFixedString(1)> Dim priceRightJust0 As String
        <VBFixedString(4)> Dim TopBusName0 As String
        <VBFixedString(4)> Dim TopBarcode0 As String
        <VBFixedString(4)> Dim TopPrice0 As String
        <VBFixedString(4)> Dim TopDescription0 As String
        <VBFixedString(2)> Dim fontBusName0 As String
        <VBFixedString(2)> Dim fontPrice0 As String
        <VBFixedString(2)> Dim fontDescription0 As String
        <VBFixedString(1)> Dim Addchecksum0 As String
        '  end Barpage
        <VBFixedString(3)> Dim LeftMargin0 As String
        <VBFixedString(3)> Dim RightMargin0 As String
        <VBFixedString(40)> Dim docketName0 As String
        <VBFixedString(3)> Dim PageLenAdj0 As String
        <VBFixedString(1)> Dim lcfmod0 As String
        <VBFixedString(1)> Dim priceextax0 As String
        <VBFixedString(1)> Dim hidenote0 As String
        <VBFixedString(40)> Dim NoteOnBarcode0 As String
        <VBFixedString(4)> Dim TopBNote0 As String                      ' \1 line below barcode
        <VBFixedString(2)> Dim fontBNote0 As String                     ' /text and corrosponding font
        <VBFixedString(1)> Dim AddBin0 As String
        <VBFixedString(1)> Dim showHkey0 As String
        <VBFixedString(150)> Dim PDAdataPath0 As String
        <VBFixedString(1)> Dim findbin0 As String
        <VBFixedString(1)> Dim catOnBarcode0 As String
        <VBFixedString(430)> Dim spare0 As String
    End Structure

    ''' <summary>
    ''' One salefile holds an array of salerec entries. Each salerec is four 12-character amounts,
    ''' or 48 characters, and saleLn's 624 equals 13 such entries.
    ''' </summary>
    Public Structure salefile
        <VBFixedString(624)> Dim salesmonth0() As salerec
    End Structure
    Public Structure salerec
        <VBFixedString(12)> Dim partcost0 As String
        <VBFixedString(12)> Dim partSoldEx0 As String
        <VBFixedString(12)> Dim partsold0 As String
        <VBFixedString(12)> Dim partsoldQut0 As String
    End Structure
    ''' <summary>
    ''' Numeric form of a sales history: an array of monthamt decimals in place of salerec text.
    ''' </summary>
    Public Structure salearay
        Dim salemonth0() As monthamt
    End Structure

    ''' <summary>
    ''' These two arrays are created with three elements, indices 0 to 2. The other salefile and
    ''' salearay arrays stay Nothing until they are ReDim'd.
    ''' </summary>
    Public salefile0() As salefile = New salefile(2) {}
    Public salefileDEL0() As salefile = New salefile(2) {}
    Public salefilearay0() As salefile
    Public salearay0() As salearay
    Public salearay10() As salearay
    Public salearay20() As salearay
    Public suppsalearay0() As salearay
    Public stickercount As Integer

    ''' <summary>
    ''' Text for one barcode sticker, 150 characters in all. The name field is 55 wide, wider than
    ''' Partrec's 45. The note is 40 wide, the same width as CompSetup.NoteOnBarcode0.
    ''' </summary>
    Public Structure barcode
        <VBFixedString(15)> Dim Bpartnum0 As String
        <VBFixedString(55)> Dim Bpartname0 As String
        <VBFixedString(10)> Dim BRetail0 As String
        <VBFixedString(10)> Dim Bwhole0 As String
        <VBFixedString(10)> Dim Bbulk0 As String
        <VBFixedString(10)> Dim Btrade0 As String
        <VBFixedString(40)> Dim Bnote0 As String
    End Structure
    Public barcode0() As barcode
    Public Structure pgroup
        <VBFixedString(20)> Dim groupname0 As String
    End Structure
    Public Structure fileNote
        <VBFixedString(40)> Dim Note0 As String
    End Structure


    Public partrec0 As Partrec
    Public UNDELETE0 As Partrec

    ''' <summary>
    ''' Upper bounds in VB are inclusive, so pgroup0 has 101 slots, numbered 0 to 100.
    ''' </summary>
    Public pgroup0(100) As pgroup
    Public delnum As Integer
    ''' <summary>
    ''' Record lengths in characters. Several equal the summed widths of their structures: Partrec
    ''' 448, PartBuild 96, pgroup 20, AllSetup 1536, catarray 64, pinSetup 500, importsetup 327,
    ''' Exportdata 347 and hotkey 80. Only partln is a constant; the rest are variables that other
    ''' code could change.
    ''' </summary>
    Public Const partln = 448
    ''' <summary>
    ''' 624 equals 13 salerec entries of 48 characters each.
    ''' </summary>
    Public saleLn As Integer = 624
    Public buildln As Integer = 96
    Public custln As Integer = 576
    Public pgroupln As Integer = 20
    Public SUln As Integer = 1536
    Public incCat0(50) As catarray
    Public cat0(155) As catarray
    Public catln As Integer = 64
    Public compsetupln As Integer = 2048
    Public utln As Integer = 1275
    Public pinsetupln As Integer = 500
    Public importLN As Integer = 327
    Public ExportLN As Integer = 347
    Public hotln As Integer = 80
    Public partrecnum As Integer
    Public listnum As Integer
    Public listnumber As Integer
    Public listindex As Integer
    Public partnew As Integer
    Public fileNote0 As fileNote
    Public salefileRec0 As salefile
    Public Cleared As Integer

    Public stkHeight As Integer
    Public stkWidth As Integer
    Public stkPageTop As Integer
    Public stkPageLeft As Integer
    Public NumColumns As Integer
    Public notetop As Integer
    Public BusNameTop As Integer
    Public BarcodeTop As Integer
    Public PriceLeft As Integer
    Public PriceTop As Integer
    Public DescriptionTop As Integer
    Public settingsLoaded As Integer

    Public startrow As Integer
    Public LeftMargin As Integer
    Public rightMargin As Integer
    Public bprint As Integer
    Public stkShow As Integer
    Public stkPageLenAdj As Integer
    Public dataendi As Integer
    Public rollBack As String

    ' holds global numeric set up data
    Public firstmonth As Integer
    Public lastmonth As Integer

    Public taxyear As String
    Public datemonth0 As String
    Public datedash0 As String
    Public dateyear0 As String
    Public dateday0 As String
    <VBFixedString(7)> Public filedate0 As String

    Public listreturn As Integer
    Public finddata As String
    Public listtype As Decimal
    Public selectOpt As Integer
    Public setToQut As Integer
    Public PartUpPer As Decimal
    Public TwoDesPoints As Integer
    Public presetcopy As Decimal
    Public presetsales As Decimal
    Public delpart As Integer
    Public delpartwarn As Integer
    Public grafstyle As Integer
    Public doctype As Integer
    Public stockall As Integer
    Public stockheld As Integer
    Public printselect As Integer
    Public Print0 As Integer
    Public custWith0 As Integer

    ''' <summary>
    ''' Settings for one hot key: prompt flags, search-field flags, a 30-character search text and a
    ''' caption. Its widths total 80, the value of hotln.
    ''' </summary>
    Public Structure hotkey
        <VBFixedString(1)> Dim AskQut0 As String
        <VBFixedString(1)> Dim AskPrice0 As String
        <VBFixedString(1)> Dim AskDis0 As String
        <VBFixedString(1)> Dim findpartnum0 As String
        <VBFixedString(1)> Dim findpartdes0 As String
        <VBFixedString(1)> Dim findpartcatalog0 As String
        <VBFixedString(1)> Dim findpartgroup0 As String
        <VBFixedString(1)> Dim findpartnote0 As String
        <VBFixedString(30)> Dim finddata0 As String
        <VBFixedString(30)> Dim caption0 As String
        <VBFixedString(1)> Dim color0 As String
        <VBFixedString(1)> Dim hotmode0 As String
        <VBFixedString(1)> Dim fullList0 As String
        <VBFixedString(1)> Dim exstend0 As String
        <VBFixedString(1)> Dim Precode0 As String
        <VBFixedString(1)> Dim discount0 As String
        <VBFixedString(6)> Dim hSpare0 As String
    End Structure

    ''' <summary>
    ''' CSV import mapping, 327 characters, the value of importLN. Many 2-character column fields
    ''' are followed by a dfX field holding a default, such as Wsale0 with dfWsalePer0, or dfGroup0
    ''' at the Partrec group width of 15.
    ''' </summary>
    Public Structure importsetup
        <VBFixedString(2)> Dim fields0 As String ' used as pre code for file name
        <VBFixedString(100)> Dim csvFile0 As String
        <VBFixedString(1)> Dim comma0 As String
        <VBFixedString(2)> Dim partnum0 As String
        <VBFixedString(2)> Dim catalog0 As String
        <VBFixedString(2)> Dim des0 As String
        <VBFixedString(2)> Dim buy0 As String
        <VBFixedString(2)> Dim cost0 As String
        <VBFixedString(1)> Dim costtax0 As String
        <VBFixedString(2)> Dim tax0 As String
        <VBFixedString(4)> Dim dftax0 As String
        <VBFixedString(1)> Dim gst0 As String
        <VBFixedString(1)> Dim sellTax0 As String
        <VBFixedString(2)> Dim Wsale0 As String
        <VBFixedString(10)> Dim dfWsalePer0 As String
        <VBFixedString(2)> Dim bulk0 As String
        <VBFixedString(10)> Dim dfBulkPer0 As String
        <VBFixedString(2)> Dim trade0 As String
        <VBFixedString(10)> Dim dfTradePer0 As String
        <VBFixedString(2)> Dim retail0 As String
        <VBFixedString(10)> Dim dfRetailPer0 As String
        <VBFixedString(2)> Dim points0 As String
        <VBFixedString(1)> Dim dfPoints0 As String
        <VBFixedString(2)> Dim group0 As String
        <VBFixedString(15)> Dim dfGroup0 As String
        <VBFixedString(2)> Dim stock0 As String
        <VBFixedString(8)> Dim dfStock0 As String
        <VBFixedString(2)> Dim order0 As String
        <VBFixedString(6)> Dim dfOrder0 As String
        <VBFixedString(2)> Dim pack0 As String
        <VBFixedString(6)> Dim dfPack0 As String
        <VBFixedString(2)> Dim held0 As String
        <VBFixedString(6)> Dim dfHeld0 As String
        <VBFixedString(2)> Dim reOrd0 As String
        <VBFixedString(6)> Dim dfReOrd0 As String
        <VBFixedString(2)> Dim bin0 As String
        <VBFixedString(6)> Dim dfBin0 As String
        <VBFixedString(2)> Dim supp0 As String
        <VBFixedString(5)> Dim dfSupp0 As String
        <VBFixedString(2)> Dim cat0 As String
        <VBFixedString(3)> Dim dfCat0 As String
        <VBFixedString(2)> Dim picture0 As String
        <VBFixedString(2)> Dim note0 As String
        <VBFixedString(50)> Dim dfNote0 As String
        <VBFixedString(1)> Dim askQty0 As String
        <VBFixedString(1)> Dim MHStock0 As String
        <VBFixedString(1)> Dim askPrice0 As String
        <VBFixedString(1)> Dim askDis0 As String
        <VBFixedString(1)> Dim askCostAT0 As String
        <VBFixedString(1)> Dim StockAdd0 As String
        <VBFixedString(1)> Dim MinStock00 As String
        <VBFixedString(1)> Dim Temp0 As String
        <VBFixedString(1)> Dim hire0 As String
        <VBFixedString(2)> Dim WeightN0 As String
        <VBFixedString(2)> Dim HeightN0 As String
        <VBFixedString(2)> Dim WidthN0 As String
        <VBFixedString(2)> Dim DepthN0 As String
        <VBFixedString(1)> Dim WeightCk0 As String
        <VBFixedString(1)> Dim HeightCk0 As String
        <VBFixedString(1)> Dim WidthCk0 As String
        <VBFixedString(1)> Dim DepthCk0 As String
    End Structure
    Public importsetup0 As importsetup
    Public fieldlist() As String
    Public fielddata() As String
    Public ExportData0 As Exportdata

    ''' <summary>
    ''' Export layout, 347 characters, the value of ExportLN. Most fields are one character wider
    ''' than the matching Partrec field: part number 16 against 15, catalog number 21 against 20,
    ''' prices 11 against 10 and stock 9 against 8.
    ''' </summary>
    Public Structure Exportdata
        <VBFixedString(16)> Dim partnum0 As String
        <VBFixedString(21)> Dim catalog0 As String
        <VBFixedString(16)> Dim group0 As String
        <VBFixedString(46)> Dim des0 As String
        <VBFixedString(11)> Dim buy0 As String
        <VBFixedString(11)> Dim cost0 As String
        <VBFixedString(5)> Dim tax0 As String
        <VBFixedString(4)> Dim gst0 As String
        <VBFixedString(11)> Dim Wsale0 As String
        <VBFixedString(11)> Dim bulk0 As String
        <VBFixedString(11)> Dim trade0 As String
        <VBFixedString(11)> Dim retail0 As String
        <VBFixedString(7)> Dim points0 As String
        <VBFixedString(9)> Dim stock0 As String
        <VBFixedString(7)> Dim order0 As String
        <VBFixedString(7)> Dim pack0 As String
        <VBFixedString(7)> Dim held0 As String
        <VBFixedString(7)> Dim reOrd0 As String
        <VBFixedString(7)> Dim bin0 As String
        <VBFixedString(6)> Dim supp0 As String
        <VBFixedString(4)> Dim cat0 As String
        <VBFixedString(9)> Dim weight0 As String
        <VBFixedString(5)> Dim Height0 As String
        <VBFixedString(5)> Dim Width0 As String
        <VBFixedString(5)> Dim depth0 As String
        <VBFixedString(36)> Dim picture0 As String
        <VBFixedString(52)> Dim note0 As String
    End Structure

    Public Utilfile0 As Utilfil
    ''' <summary>
    ''' Machine settings plus ten name and path pairs, each 25 and 100 characters. Five pairs come
    ''' before the two company-number fields and five come after them.
    ''' </summary>
    Structure Utilfil
        <VBFixedString(1)> Dim EmgNum0 As String
        <VBFixedString(15)> Dim serialNum0 As String
        <VBFixedString(2)> Dim ComputerNum0 As String
        <VBFixedString(1)> Dim OLDCompanyNum0 As String
        <VBFixedString(1)> Dim windowsXP0 As String
        <VBFixedString(25)> Dim Bname10 As String
        <VBFixedString(100)> Dim Bpath10 As String
        <VBFixedString(25)> Dim Bname20 As String
        <VBFixedString(100)> Dim Bpath20 As String
        <VBFixedString(25)> Dim Bname30 As String
        <VBFixedString(100)> Dim Bpath30 As String
        <VBFixedString(25)> Dim Bname40 As String
        <VBFixedString(100)> Dim Bpath40 As String
        <VBFixedString(25)> Dim Bname50 As String
        <VBFixedString(100)> Dim Bpath50 As String
        <VBFixedString(2)> Dim memoCompanyNum0 As String
        <VBFixedString(2)> Dim CompanyNum0 As String
        <VBFixedString(25)> Dim Bname60 As String
        <VBFixedString(100)> Dim Bpath60 As String
        <VBFixedString(25)> Dim Bname70 As String
        <VBFixedString(100)> Dim Bpath70 As String
        <VBFixedString(25)> Dim Bname80 As String
        <VBFixedString(100)> Dim Bpath80 As String
        <VBFixedString(25)> Dim Bname90 As String
        <VBFixedString(100)> Dim Bpath90 As String
        <VBFixedString(25)> Dim Bname100 As String
        <VBFixedString(100)> Dim Bpath100 As String
    End Structure

    Public pinSetup0 As pinSetup
    ''' <summary>
    ''' PIN and mail settings: nineteen 4-character PIN fields, then mail, port, display and
    ''' check-box flags. The widths total 500, the value of pinsetupln.
    ''' </summary>
    Structure pinSetup
        <VBFixedString(4)> Dim pinMaster0 As String
        <VBFixedString(4)> Dim pinBackup0 As String
        <VBFixedString(4)> Dim pinUNins0 As String
        <VBFixedString(4)> Dim pinPhone0 As String
        <VBFixedString(4)> Dim pinDiary0 As String
        <VBFixedString(4)> Dim pinPrice0 As String
        <VBFixedString(4)> Dim pinOrder0 As String
        <VBFixedString(4)> Dim pinCredit0 As String
        <VBFixedString(4)> Dim pinPoint0 As String
        <VBFixedString(4)> Dim pinLedger0 As String
        <VBFixedString(4)> Dim pinInvoice0 As String
        <VBFixedString(4)> Dim pinChangeiv0 As String
        <VBFixedString(4)> Dim pinRemote0 As String
        <VBFixedString(4)> Dim pinChangeOrd0 As String
        <VBFixedString(4)> Dim pinChangePos0 As String
        <VBFixedString(4)> Dim pinChangeSk0 As String
        <VBFixedString(4)> Dim pinArchive0 As String
        <VBFixedString(4)> Dim pinPosSetup0 As String
        <VBFixedString(4)> Dim pinwages0 As String
        <VBFixedString(1)> Dim SSL0 As String
        <VBFixedString(3)> Dim port0 As String
        <VBFixedString(12)> Dim notused0 As String
        <VBFixedString(40)> Dim EmailAdd0 As String
        <VBFixedString(1)> Dim useOutlook0 As String
        <VBFixedString(2)> Dim user0 As String
        <VBFixedString(1)> Dim catsort0 As String
        <VBFixedString(4)> Dim PhComPort0 As String
        <VBFixedString(6)> Dim PhBaudRate0 As String
        <VBFixedString(40)> Dim smtpUser0 As String
        <VBFixedString(1)> Dim GetContacts0 As String
        <VBFixedString(50)> Dim EmailSMTP0 As String
        <VBFixedString(1)> Dim AcctCk0 As String
        <VBFixedString(1)> Dim NameCk0 As String
        <VBFixedString(1)> Dim InvoiceCk0 As String
        <VBFixedString(1)> Dim chekCk0 As String
        <VBFixedString(1)> Dim DesCk0 As String
        <VBFixedString(1)> Dim OrderCk0 As String
        <VBFixedString(1)> Dim RemitCk0 As String
        <VBFixedString(1)> Dim DepositCk0 As String
        <VBFixedString(1)> Dim bknamCk0 As String
        <VBFixedString(1)> Dim AccNamCk0 As String
        <VBFixedString(1)> Dim BranchCk0 As String
        <VBFixedString(1)> Dim MaxList0 As String
        <VBFixedString(1)> Dim Maxheight0 As String
        <VBFixedString(1)> Dim scrollbut0 As String
        <VBFixedString(1)> Dim autoKeys0 As String
        <VBFixedString(1)> Dim keysOn0 As String
        <VBFixedString(1)> Dim letterheadnum0 As String
        <VBFixedString(1)> Dim autohideoff0 As String
        <VBFixedString(100)> Dim cloudDrive0 As String
        <VBFixedString(1)> Dim bulkdepCk0 As String
        <VBFixedString(20)> Dim smtpPassword0 As String
        <VBFixedString(124)> Dim spare0 As String
    End Structure

    ''' <summary>
    ''' The part and build arrays are Nothing until they are ReDim'd. The ENDI integers beside them
    ''' are plain counters that this module never updates.
    ''' </summary>
    Public part0() As Partrec
    Public parttemp0() As Partrec
    Public partcopy0() As Partrec
    Public BldPartRec0 As Partrec
    Public CHECKPart0 As Partrec
    Public copyarayENDI As Integer
    Public partarayENDI As Integer
    Public temparayENDI As Integer
    Public PartBuild0() As PartBuild
    Public checkBuild0 As PartBuild
    Public Buildrec0 As PartBuild
    Public buildendi As Integer
    Public buildFileNum As Integer
    Public buildtag As Integer
    Public buildpart As String
    Public BUILDamt As Decimal
    Public bldfile As String

    Public custrec0 As cust
    Public custaray0() As cust
    Public custendi As Integer
    Public custnum As Integer

    Public AllSetup0 As AllSetup
    Public catnum As Integer
    Public CATREC0 As catarray
    Public CompSetup0 As CompSetup
    Public LogoImage As Bitmap
    ''' <summary>
    ''' Blanks a part record in place to the width of each field and sets its flag fields to their
    ''' starting values. recordNum0 is left untouched, so a cleared record keeps its record number.
    ''' </summary>
    Public Sub clearpart(ByRef partclear0 As Partrec)
        partclear0.groupNam0 = Space(15)
        partclear0.partnum0 = Space(15)
        partclear0.partname0 = Space(45)
        partclear0.catalogNum0 = Space(20)
        partclear0.LinkPartNum0 = Space(15)
        partclear0.LinkPartQut0 = Space(6)
        partclear0.LinkPartrecnum0 = Space(5)
        partclear0.minstk0 = "0"
        partclear0.Points0 = "1"
        partclear0.Musthave0 = "0"
        partclear0.Build0 = "0"
        partclear0.AskQut0 = "0"
        partclear0.AskPrice0 = "0"
        partclear0.AskDiscount0 = "0"
        partclear0.AskCostAt0 = "0"
        partclear0.buy0 = Space(10)
        partclear0.cost0 = Space(10)
        ' The tax rate comes from the loaded setup. If AllSetup0 has never been filled, this field
        ' is Nothing, and tax0 receives Nothing rather than four spaces.
        partclear0.tax0 = AllSetup0.taxdefault0
        partclear0.wholeSale0 = Space(10)
        partclear0.Bulk0 = Space(10)
        partclear0.Trade0 = Space(10)
        partclear0.Retail0 = Space(10)
        partclear0.RollBackCode0 = Space(3)
        partclear0.RBPoints0 = "1"
        partclear0.buy20 = Space(10)
        partclear0.cost20 = Space(10)
        partclear0.wholeSale20 = Space(10)
        partclear0.bulk20 = Space(10)
        partclear0.Trade20 = Space(10)
        partclear0.Retail20 = Space(10)
        partclear0.PerPack0 = Space(6)
        partclear0.NormHeld0 = Space(6)
        partclear0.ReOrderAt0 = Space(6)
        partclear0.Stock0 = Space(8)
        partclear0.OnOrder0 = Space(6)
        partclear0.PartDate0 = Space(5)
        partclear0.SuppAct0 = Space(5)
        partclear0.AddValInStock0 = "Y"
        partclear0.TaxBeforMarkup0 = "0"
        partclear0.categoryNum0 = Space(3)
        partclear0.TempTag0 = "0"
        partclear0.NoPrint0 = "0"
        partclear0.Documents0 = Space(1)
        partclear0.partpict0 = Space(35)
        partclear0.bin0 = Space(6)
        partclear0.Hire0 = "0"
        ' A leading "0" keeps the field six characters wide while Val still reads it as 0.
        partclear0.backord0 = "0" + Space(5)
        partclear0.oldStock0 = Space(6)
        partclear0.partnote0 = Space(50)
        partclear0.Height0 = Space(4)
        partclear0.Width0 = Space(4)
        partclear0.Thick0 = Space(4)
        partclear0.Weight0 = Space(8)
        partclear0.tagopen0 = "0"
        partclear0.order0 = Space(5)
        partclear0.Spare0 = Space(6)
    End Sub

    ''' <summary>
    ''' Layout for one header text item: the text, font, colour, size, style flags and position. Its
    ''' widths total 192. HEAD0 holds 19 of these, indices 0 to 18.
    ''' </summary>
    Public Structure head
        <VBFixedString(100)> Dim textdata0 As String
        <VBFixedString(40)> Dim fontname0 As String
        <VBFixedString(20)> Dim colorname0 As String
        <VBFixedString(2)> Dim sizenum0 As String
        <VBFixedString(1)> Dim boldtype0 As String
        <VBFixedString(1)> Dim ittype0 As String
        <VBFixedString(1)> Dim underline0 As String
        <VBFixedString(6)> Dim toppos0 As String
        <VBFixedString(6)> Dim leftpos0 As String
        <VBFixedString(3)> Dim width0 As String
        <VBFixedString(3)> Dim height0 As String
        <VBFixedString(9)> Dim spare0 As String
    End Structure
    ''' <summary>
    ''' The currency symbol is everything before the first "0" in the current culture's format of
    ''' zero. "$0.00" gives "$". A culture that puts the symbol after the number, such as "0,00 €",
    ''' gives an empty string because IndexOf returns 0.
    ''' </summary>
    Public cy As String = Left(Format(0, "c"), Format(0, "c").IndexOf("0"))
    ''' <summary>
    ''' Number format patterns for two and four decimal places, so Format(1.5, C2) gives "1.50" and
    ''' Format(1.5, C4) gives "1.5000".
    ''' </summary>
    Public C2 As String = "0.00"
    Public C4 As String = "0.0000"
    ''' <summary>
    ''' Bounds are inclusive, so this is a 2 by 3 array of strings.
    ''' </summary>
    Public data(1, 2) As String
    Public pageNum As Integer = 1
    Public newpage As Integer = 0
    Public HEAD0(18) As head

    Public hotkey0() As hotkey
    Public hotmenu As Integer
    ''' <summary>
    ''' Fills the day, month and year text globals from the system clock, then recomputes the tax
    ''' year from them. AllSetup0 should already be loaded so that TaxYearSet sees the configured
    ''' start month.
    ''' </summary>
    Public Sub loaddate()
        ' Str puts a space before a non-negative number, and LTrim removes it. The "0" prefix plus
        ' Right then pads to two characters: 5 becomes "05" and 12 stays "12".
        dateday0 = Right("0" + LTrim(Str(DateTime.Now.Day)), 2)
        datemonth0 = Right("0" + LTrim(Str(DateTime.Now.Month)), 2)
        datedash0 = "-"
        ' Starting at character 2 skips the sign space that Str adds, leaving the four-digit year.
        dateyear0 = Mid(Str(DateTime.Now.Year), 2, 4)
        TaxYearSet()
    End Sub
    ''' <summary>
    ''' Sets firstmonth, lastmonth and taxyear from the setup start month and the current date.
    ''' taxyear is the calendar year in which the tax year ends.
    ''' </summary>
    Public Sub TaxYearSet()
        firstmonth = Val(AllSetup0.startmonth0)
        If firstmonth < 1 Or firstmonth > 12 Then
            firstmonth = 7
        End If
        ' The month before the start month ends the tax year. Start month 1 gives 0, which wraps
        ' to 12, so the tax year then matches the calendar year.
        lastmonth = firstmonth - 1
        If lastmonth = 0 Then
            lastmonth = 12
        End If
        ' With a start month of 7, lastmonth is 6. Month 8 of year N gives tax year N+1, and month
        ' 3 of year N gives tax year N.
        If Val(datemonth0) > lastmonth Then
            taxyear = Trim(Str(Val(dateyear0) + 1))
        Else
            taxyear = Trim(dateyear0)
        End If
    End Sub
    ''' <summary>
    ''' Returns the tax portion of a price. With nogst = 0, the tax is backed out of the
    ''' tax-inclusive FullPrice; otherwise it is charged on the cost. A cost of 0 returns the
    ''' default value 0.
    ''' </summary>
    Public Function GetTaxF(ByVal costPrice As Decimal, ByVal FullPrice As Decimal, ByVal TaxPer As Decimal, ByVal nogst As Decimal) As Decimal
        If costPrice = 0 Then
        ElseIf nogst = 0 Then
            ' FullPrice 110 at 10% gives 110 / 110 × 10 = 10.
            GetTaxF = FullPrice / (100 + TaxPer) * TaxPer
        Else
            ' Cost 50 at 10% gives 5.
            GetTaxF = costPrice * (TaxPer / 100)
        End If
    End Function
    ''' <summary>
    ''' Returns the markup as a percent of cost after tax is removed from FullPrice. A cost of 0
    ''' returns 0 without dividing.
    ''' </summary>
    Public Function GetMarkupF(ByVal costPrice As Decimal, ByVal FullPrice As Decimal, ByVal Taxper As Decimal, ByVal nogst As Decimal) As Decimal
        Dim tax As Decimal
        If costPrice = 0 Then
        ElseIf nogst = 0 Then
            tax = FullPrice / (100 + Taxper) * Taxper
            ' Cost 50, FullPrice 110, 10% tax: the tax is 10, so the markup is (110 − 10 − 50) /
            ' 50 × 100 = 100.
            GetMarkupF = ((FullPrice - tax - costPrice) / costPrice) * 100
        Else
            tax = costPrice * (Taxper / 100)
            ' The tax is charged on cost here: cost 50, FullPrice 105, 10% tax gives a tax of 5,
            ' so the markup is (105 − 5 − 50) / 50 × 100 = 100.
            GetMarkupF = ((FullPrice - tax - costPrice) / costPrice) * 100
        End If
    End Function


    ''' <summary>
    ''' Rounds a price up to the next multiple of 0.05 and returns it as text padded to 10
    ''' characters, the width of the Partrec price fields. A price already on a 0.05 step is
    ''' returned unchanged.
    ''' </summary>
    Public Function GetRoundUp5F(ByVal Price As Decimal) As String
        Dim tem1 As String = "0.00"
        Dim tem2 As Decimal = 0D
        ' Rounds to cents, then adds 0.04. Each cent value then lands in a band whose last digit
        ' tells which way to round. For example, 1.23 becomes 1.27, 1.21 becomes 1.25, and 1.26
        ' becomes 1.30.
        Price = CDec(Val(Format(Price, "0.00"))) + 0.04D
        If Val(Right(Format(Price, "0.00"), 1)) < 5 Then
            tem1 = "0.0"
        End If
        If Val(Right(Format(Price, "0.00"), 1)) = 5 Then
            tem1 = "0.00"
        End If
        ' A last digit above 5 is rounded up to one decimal and then has 0.05 taken off: 1.27
        ' becomes 1.3, then 1.25. A digit below 5 is rounded down to one decimal: 1.30 stays 1.3,
        ' and 1.24 becomes 1.2. A digit of exactly 5 is kept as it is.
        If Val(Right(Format(Price, "0.00"), 1)) > 5 Then
            tem1 = "0.0"
            tem2 = -0.05D
        End If
        Price = CDec(Val(Format(Price, tem1))) + tem2
        Return Format(Price, "0.00").PadRight(10)
    End Function
    ''' <summary>
    ''' Inverse of GetMarkupF: it builds a selling price from cost, markup percent and tax percent.
    ''' It also leaves its result in the shared temp variable.
    ''' </summary>
    Public Function GetSellF(ByVal costPrice As Decimal, ByVal markup As Decimal, ByVal Taxper As Decimal, ByVal nogst As Decimal) As Decimal
        If nogst = 0 Then
            ' With nogst = 0, tax is applied on top of the marked-up price: cost 50 at 100% markup
            ' gives 100, and adding 10% tax gives 110.
            temp = costPrice + (costPrice * (markup / 100))
            temp = temp + ((temp * Taxper) / 100)
            Return temp
        Else
            ' Otherwise tax and markup are both charged on cost: 50 + 5 + 50 = 105, which
            ' GetMarkupF turns back into 100%.
            temp = costPrice + (costPrice * (Taxper / 100))
            temp = temp + (costPrice * (markup / 100))
            Return temp
        End If
    End Function

    ''' <summary>
    ''' Gives the tax year for a calendar month and year, using the firstmonth value set by
    ''' TaxYearSet. It also rewrites the shared lastmonth. With a start month of 7, month 9 of year
    ''' N gives N+1.
    ''' </summary>
    Public Function taxYearF(monthin As Integer, yearin As Integer) As Integer
        lastmonth = firstmonth - 1
        If lastmonth = 0 Then
            lastmonth = 12
        End If
        If monthin > lastmonth Then
            Return yearin + 1
        End If
        Return yearin
    End Function
    ''' <summary>
    ''' Inverse of taxYearF: it gives the calendar year of a month within a tax year. A taxyearin of
    ''' 0 uses the current taxyear global. With a start month of 7, month 9 of tax year N gives N−1,
    ''' and month 3 gives N.
    ''' </summary>
    Public Function YearF(monthin As Integer, taxyearin As Integer) As Integer
        lastmonth = firstmonth - 1
        If lastmonth = 0 Then
            lastmonth = 12
        End If
        If taxyearin = 0 Then
            taxyearin = Val(taxyear)
        End If
        If monthin > lastmonth Then
            Return taxyearin - 1
        End If
        Return taxyearin
    End Function

    ''' <summary>
    ''' Builds a Color from three components. Each component passes through a Byte conversion, so
    ''' values outside 0 to 255 raise an OverflowException unless integer overflow checks are turned
    ''' off.
    ''' </summary>
    Public Function RGB(ByVal redn As Integer, ByVal greenn As Integer, ByVal bluen As Integer) As Color
        Dim rgbColor As Color
        rgbColor = Color.FromArgb(CType(CType(redn, Byte), Integer), CType(CType(greenn, Byte), Integer), CType(CType(bluen, Byte), Integer))
        RGB = rgbColor
    End Function
    ''' <summary>
    ''' Capitalises the first character and, unless notAllwords is nonzero, every character that
    ''' follows a space, a full stop or a comma. "john smith,jr" gives "John Smith,Jr". Other
    ''' letters keep their case unless lcaseAll is exactly 1, in which case everything is lowercased
    ''' first: "MC DONALD" gives "Mc Donald".
    ''' </summary>
    Public Function BCaseF(ByVal textdata As String, Optional ByVal lcaseAll As Integer = 0, Optional ByVal notAllwords As Integer = 0) As String
        If lcaseAll = 1 Then
            textdata = LCase(textdata)
        End If
        ' Text with fewer than two non-space characters is returned unchanged, apart from the
        ' optional lowercasing.
        If Trim(textdata).Length < 2 Then
            UCase(textdata + " ")
            Return textdata
        End If
        ' The Mid statement overwrites the character in place, so the string's length never
        ' changes.
        Mid(textdata, 1, 1) = UCase(Mid(textdata, 1, 1))
        Dim i As Integer
        If notAllwords = 0 Then
            For i = 2 To Len(textdata)
                If Mid(textdata, i - 1, 1) = " " Or Mid(textdata, i - 1, 1) = "." Or Mid(textdata, i - 1, 1) = "," Then
                    Mid(textdata, i, 1) = UCase(Mid(textdata, i, 1))
                End If
            Next
        End If

        Return textdata
    End Function

    ''' <summary>
    ''' Meant to be called from a Paint handler to draw a one-pixel border in the given colour
    ''' around the sender's display area. sender is bound late, so it must be an object that has a
    ''' DisplayRectangle property, such as a control.
    ''' </summary>
    Public Sub panborder(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs, ByVal redn As Integer, ByVal Greenn As Integer, ByVal Bluen As Integer)
        Dim linecolor As Pen = New Pen(RGB(redn, Greenn, Bluen))
        Dim myrect As Rectangle = sender.DisplayRectangle
        ' DrawRectangle covers width+1 by height+1 pixels. Shrinking by one keeps the right and
        ' bottom edges inside the visible area.
        myrect.Height = myrect.Height - 1
        myrect.Width = myrect.Width - 1
        e.Graphics.DrawRectangle(linecolor, myrect)
        linecolor.Dispose()
    End Sub
    ''' <summary>
    ''' Sends keystr to the list once, then keeps resending it until keyrept returns to 0. The
    ''' optional timer is paused for the whole run. Some handler reached through DoEvents must set
    ''' keyrept to 0, otherwise the repeat loop keeps running.
    ''' </summary>
    Public Sub keyRepeat(ByVal keystr As String, ByRef list As ListView, ByRef timer1 As Timer)
        If Not timer1 Is Nothing Then
            timer1.Enabled = False
        End If
        keyrept = 1
        list.Focus()
        My.Computer.Keyboard.SendKeys(keystr, True)
        Dim start As Stopwatch = New Stopwatch()
        start.Start()
        ' Waits half a second before repeating while still processing events. If keyrept is
        ' cleared during this wait, only the single first keystroke is sent.
        While start.Elapsed.Milliseconds < 500
            Application.DoEvents()
            If keyrept = 0 Then
                Exit While
            End If
        End While
        start.Reset()
        Application.DoEvents()
        While keyrept <> 0
            My.Computer.Keyboard.SendKeys(keystr, True)
            Dim i As Integer
            ' An empty counting loop that only spaces out the repeated keystrokes. Its delay
            ' depends on processor speed.
            For i = 1 To 20000000
            Next
            Application.DoEvents()
            list.Focus()
        End While
        ' The timer is re-enabled only if it was passed in, matching the check at the start.
        If Not timer1 Is Nothing Then
            timer1.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Opens a file from the help folder under the current directory with its associated program,
    ''' maximised. Because it uses CurDir, the folder follows any change of the working directory.
    ''' The full path is also left in the shared Rub variable.
    ''' </summary>
    Public Sub loadhelp(ByVal helpfile As String)
        Rub = CurDir() & "\help\" & helpfile
        On Error GoTo L0
        Dim myProcess As New Process()
        myProcess.StartInfo.FileName = Rub
        myProcess.StartInfo.WindowStyle = ProcessWindowStyle.Maximized
        myProcess.Start()
        ' Dispose releases only the Process object's handle; the program that was opened keeps
        ' running.
        myProcess.Dispose()
        Exit Sub
' Any failure while building or starting the process lands here and shows the path that failed.
' Resume Next keeps an error in the message box from propagating.
L0:
        On Error Resume Next
        MsgBox("HELP FILES COULD NOT LOAD " & Rub)
    End Sub
    ''' <summary>
    ''' Starts a program, placed under the current directory unless pathInName is nonzero, with an
    ''' optional argument string that defaults to a single space. The wait cursor on priceform is
    ''' reset on both the success path and the failure path.
    ''' </summary>
    Public Sub loadprogram(ByVal program As String, Optional ByVal pathInName As Integer = 0, Optional ByVal Argument As String = " ")
        priceform.Cursor = Cursors.WaitCursor
        If pathInName = 0 Then
            program = CurDir() & "\" & program
        End If
        On Error GoTo L0
        Dim myProcess As New Process()
        myProcess.StartInfo.FileName = program
        myProcess.StartInfo.Arguments = Argument
        myProcess.StartInfo.WindowStyle = ProcessWindowStyle.Normal
        myProcess.Start()
        myProcess.Dispose()
        priceform.Cursor = Cursors.Default
        Exit Sub
L0:
        On Error Resume Next
        MsgBox("PROGRAM FILE COULD NOT LOAD " & program)
        priceform.Cursor = Cursors.Default
    End Sub
End Module
End Namespace
