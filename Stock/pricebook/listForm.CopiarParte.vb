' The list form's OK handler acts on the one row of Listall that is both focused and selected. A
' name starting with "%" runs a new search, and an active build adds the part to the build list
' instead. Otherwise the part is read from the .Pbr file into partrec0 and handled by selectOpt:
' edit, repricing, a stock change or a copy to another file. copyOne moves stock from that record
' into a matching or new record of the destination file and saves both sides. addToBuild either
' changes a build line's quantity or appends a new line, then reloads the build list. The three
' methods share form-level state (listnum, partrecnum, partrec0, partcopy0, Rub), so copyOne and
' addToBuild depend on okbut_Click having set listnum, and copyOne also on partrecnum.
Namespace pricebook
Partial Public Class listForm
    Inherits System.Windows.Forms.Form

    Private Sub okbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles okbut.Click
        Listall.Focus()
        If Listall.Items.Count = 0 Then MsgBox("No Items In List ") : Exit Sub
        If Listall.SelectedIndices.Count = 0 Then MsgBox("A Reccord Was Not Selected") : Exit Sub
        ' FocusedItem can differ from the selected row, so the next check rejects the click unless
        ' the focused row is selected and it is the only selection.
        listindex = Listall.FocusedItem.Index
        If Listall.Items.Item(listindex).Selected = False Or Listall.SelectedIndices.Count > 1 Then
            MsgBox("Record is not selected with Focus or More than one was selected.  Please Re-Select!", MsgBoxStyle.Exclamation) : Exit Sub
        End If
        ' From here on a runtime error in this handler moves on to the next statement instead of
        ' stopping it.
        On Error Resume Next
        ' List rows are 0-based while parttemp0 is 1-based, so row 0 maps to parttemp0(1).
        listnum = listindex + 1
        ' part record number selected from list
        If Mid(parttemp0(listnum).partname0, 1, 1) = "%" Then
            ' The text after "%" (up to 29 characters, trimmed, plus one trailing space) becomes
            ' the search text, and the search is limited to part number and description. For
            ' example "%BOLT" searches for "BOLT ".
            findBox.Text = Trim(Mid(parttemp0(listnum).partname0, 2, 29)) + " "
            partnumCk.Checked = True
            descripCk.Checked = True
            BackOrderCk.Checked = False
            linkCk.Checked = False
            BuildCk.Checked = False
            reordCk.Checked = False
            suppck.Checked = False
            catck.Checked = False
            Findallbut_Click(Nothing, Nothing)
            Exit Sub
        End If

        ' While a build is being made, picking a part adds it to the build rather than opening it.
        ' The part whose number equals buildpart (trimmed, upper case) is refused.
        If buildtag = 1 Then 'Building a build... Check for same number
            If buildpart = UCase(Trim(parttemp0(listnum).partnum0)) Then MsgBox("You can not put the same part in its own Build!", MsgBoxStyle.Critical, " ERROR ") : Exit Sub
            addToBuild(listnum) : Exit Sub
        End If
        ' recordNum0 holds the record's position in the .Pbr file as text, and Val turns it into
        ' the record number used by loadone and saveone.
        partrecnum = Val(parttemp0(listnum).recordNum0)
        ' LOAD RECORD by number from file
        loadone(FILENAME & ".Pbr", partarayENDI, partrecnum, 1, 448)

        ' After the change dialog, selectOpt 0 falls through the other branches to the save at the
        ' end of this handler.
        If selectOpt = 0 Then changebut_Click((0), e)

        If selectOpt = 1 Then
            If CompSetup0.soundoff0 <> "1" Then
                On Error Resume Next
                Dim sndPlayer As New System.Media.SoundPlayer("posdone.wav")
                sndPlayer.Play()
            End If

            ' Rub is reused as the number format: two decimals when TwoDesPoints is 6 or 8, four
            ' otherwise.
            If TwoDesPoints = 6 Or TwoDesPoints = 8 Then Rub = "0.00" Else Rub = "0.0000"
            ' The old buy and cost, and each price level's markup over the old cost, are taken
            ' before buy changes, so the sell prices can be rebuilt with the same markups.
            Dim CostMark As Decimal = Val(partrec0.buy0)
            Dim Cost As Decimal = Val(partrec0.cost0)
            Dim Whole As Decimal = GetMarkupF(Val(partrec0.cost0), Val(partrec0.wholeSale0), Val(partrec0.tax0), Val(partrec0.TaxBeforMarkup0))
            Dim bulk As Decimal = GetMarkupF(Val(partrec0.cost0), Val(partrec0.Bulk0), Val(partrec0.tax0), Val(partrec0.TaxBeforMarkup0))
            Dim trade As Decimal = GetMarkupF(Val(partrec0.cost0), Val(partrec0.Trade0), Val(partrec0.tax0), Val(partrec0.TaxBeforMarkup0))
            Dim retail As Decimal = GetMarkupF(Val(partrec0.cost0), Val(partrec0.Retail0), Val(partrec0.tax0), Val(partrec0.TaxBeforMarkup0))

            ' Buy is raised by PartUpPer percent. For example buy 10.00 with PartUpPer 5 gives
            ' 10.50, padded to the 10-character field.
            partrec0.buy0 = Format(Val(partrec0.buy0) + (Val(partrec0.buy0) * (PartUpPer / 100)), Rub).PadRight(10)
            ' Cost keeps its old gap above buy. For example old cost 12.00 and old buy 10.00 with
            ' new buy 10.50 give new cost 12.50.
            partrec0.cost0 = Format(Val(partrec0.buy0) + (Cost - CostMark), Rub).PadRight(10)
            ' When TwoDesPoints is 9 or more, only buy and cost change and the four sell prices
            ' are left as stored.
            If TwoDesPoints < 9 Then
                partrec0.wholeSale0 = Format(GetSellF(Val(partrec0.cost0), Whole, Val(partrec0.tax0), Val(partrec0.TaxBeforMarkup0)), Rub).PadRight(10)
                ' Setting 8 also passes each formatted price through GetRoundUp5F.
                If TwoDesPoints = 8 Then partrec0.wholeSale0 = GetRoundUp5F(Val(partrec0.wholeSale0))
                partrec0.Bulk0 = Format(GetSellF(Val(partrec0.cost0), bulk, Val(partrec0.tax0), Val(partrec0.TaxBeforMarkup0)), Rub).PadRight(10)
                If TwoDesPoints = 8 Then partrec0.Bulk0 = GetRoundUp5F(Val(partrec0.Bulk0))
                partrec0.Trade0 = Format(GetSellF(Val(partrec0.cost0), trade, Val(partrec0.tax0), Val(partrec0.TaxBeforMarkup0)), Rub).PadRight(10)
                If TwoDesPoints = 8 Then partrec0.Trade0 = GetRoundUp5F(Val(partrec0.Trade0))
                partrec0.Retail0 = Format(GetSellF(Val(partrec0.cost0), retail, Val(partrec0.tax0), Val(partrec0.TaxBeforMarkup0)), Rub).PadRight(10)
                If TwoDesPoints = 8 Then partrec0.Retail0 = GetRoundUp5F(Val(partrec0.Retail0))
            End If

            ' The part date is stored as a two-digit month, a dash and the last two digits of the
            ' year.
            partrec0.PartDate0 = Format(Month(Now), "00") & "-" & Mid(Trim(Str(Year(Now))), 3, 2)
        End If
        If selectOpt = 2 Then
            ' Put in or take parts from Stock
            If CompSetup0.NoAskQuantity0 = "1" Then
                ' Without a quantity prompt each pick adds one unit. Mid cuts the left-aligned
                ' stock text to its 8-character field, then the record is saved at the end of the
                ' handler.
                partrec0.Stock0 = Mid(Trim(Str(Val(partrec0.Stock0) + 1)) + Space(8), 1, 8)
                If CompSetup0.soundoff0 <> "1" Then
                    On Error Resume Next
                    Dim sndPlayer As New System.Media.SoundPlayer("posdone.wav")
                    sndPlayer.Play()
                End If
            Else
                ' setToQut carries the mode into partInputForm and is read afterwards; a value of
                ' 0 afterwards rebuilds the list with resetlistall. This path exits without the
                ' save below.
                partnew = 0
                setToQut = selectOpt
                partInputForm.ShowDialog()
                Listall.RedrawItems(Listall.FocusedItem.Index, Listall.FocusedItem.Index, False)
                Me.Activate()
                Me.BringToFront()
                If setToQut = 0 Then resetlistall()
                Listall.Focus()
                Timer1.Interval = 200 : Timer1.Enabled = True : Exit Sub
            End If
        End If
        ' Same as option 2 with prompting, except the input dialog is always shown.
        If selectOpt = 3 Then
            ' Put in or take parts from Stock
            partnew = 0
            setToQut = selectOpt
            partInputForm.ShowDialog()
            Listall.RedrawItems(Listall.FocusedItem.Index, Listall.FocusedItem.Index, False)
            Me.Activate()
            Me.BringToFront()
            If setToQut = 0 Then resetlistall()
            Listall.Focus()
            Timer1.Interval = 200 : Timer1.Enabled = True
            Exit Sub
        End If



        If selectOpt = 4 Then
            ' Copy Parts To Other Files
            Dim tmpi As Integer = copyarayENDI
            ' Destination records are matched on part number, trimmed and case-insensitive. A
            ' match on name and catalogue number is copied at once, a partial match asks first,
            ' and answering No keeps searching. If nothing is accepted, copyOne(0) makes a new
            ' entry.
            For I = 1 To tmpi
                If UCase(Trim(partcopy0(I).partnum0)) = UCase(Trim(partrec0.partnum0)) Then
                    If UCase(Trim(partcopy0(I).partname0)) = UCase(Trim(partrec0.partname0)) And
                    UCase(Trim(partcopy0(I).catalogNum0)) = UCase(Trim(partrec0.catalogNum0)) Then
                        copyOne(I) : Exit Sub
                    Else
                        Beep()
                        If MsgBox("A part with the same Part/barcode was found but the description or Catalogue Number was different" &
                        Chr(13) & "Do you wish to overwrite this part? " &
                        UCase(Trim(partrec0.partnum0)) &
                        Chr(13) & "FROM = " & Trim(partrec0.catalogNum0) & " " & Trim(partrec0.partname0) &
                 Chr(13) & "TO      = " & Trim(partcopy0(I).catalogNum0) & " " & Trim(partcopy0(I).partname0) &
                 Chr(13) & Chr(13) & "NOTE: NO will make a new entry if another match is not found.",
                                      MsgBoxStyle.YesNo + MsgBoxStyle.Question, " COPY ") = MsgBoxResult.Yes Then
                            copyOne(I) : Exit Sub
                        End If
                    End If
                End If
            Next
            copyOne(0) : Exit Sub
        End If

        'save record
        saveone(FILENAME & ".Pbr", partarayENDI, partrecnum, 1, 448)
        ' SAVE AN UPDATED RECORD iNTO ARRAY AND FILEArea
        parttemp0(listnum) = partrec0
        ' The list copy and the full part array are kept in step with the record just written to
        ' the file.
        part0(partrecnum) = partrec0 : Me.Listall.RedrawItems(Me.Listall.FocusedItem.Index, Me.Listall.FocusedItem.Index, False) : Listall.Focus()
        Timer1.Interval = 200 : Timer1.Enabled = True

    End Sub
    ''' <summary>
    ''' recnum is the index in partcopy0 of the destination record, or 0 to append a new destination
    ''' part.
    ''' </summary>
    Private Sub copyOne(ByVal recnum As Integer)
        ' Copy parts from one file to anther.
        If presetcopy = 6 Then
            ' When presetcopy is 6 the default quantity is the whole stock, otherwise 1.
            temptot = Val(partrec0.Stock0)
        Else
            temptot = 1
        End If
        ' With NoAskQuantity the default quantity is used as is. Otherwise it is offered in an
        ' InputBox, where empty input or Cancel leaves both files untouched and non-numeric text
        ' gives 0.
        If CompSetup0.NoAskQuantity0 = "1" Then
            temp = temptot
            If CompSetup0.soundoff0 <> "1" Then
                On Error Resume Next
                Dim sndPlayer As New System.Media.SoundPlayer("posdone.wav")
                sndPlayer.Play()
            End If
        Else
            If CompSetup0.soundoff0 <> "1" Then
                On Error Resume Next
                Dim sndPlayer As New System.Media.SoundPlayer("posqut.wav")
                sndPlayer.Play()
            End If
            Rub = InputBox("Input the Quantity to copy!" &
              Chr(13) & "Stock in destination file is " & Val(partcopy0(recnum).Stock0) &
              Chr(13) & "Stock available to be copyed " & Val(partrec0.Stock0),
              "QUANTITY", temptot.ToString)
            If Trim(Rub) = "" Then Exit Sub
            temp = Val(Rub)
        End If
        ' Only parts flagged Musthave0 "1" are stopped from copying more than they hold; other
        ' parts may go negative.
        If Val(partrec0.Stock0) < temp And partrec0.Musthave0 = "1" Then
            Beep()
            MsgBox("You are trying to copy more stock than you have! ",
              MsgBoxStyle.Critical, "SETUP IS SET TO MUST HAVE STOCK") : Exit Sub
        End If

        ' Record the number of parts. Remove those parts 
        partrec0.Stock0 = Mid(Trim(Str(Val(partrec0.Stock0) - temp)) + Space(8), 1, 8)
        ' moveOUT keeps the stock before it is clamped, so the delete test below still sees a
        ' shortage. For example stock 3 minus 5 gives -2: with minstk0 "1" the record stores 0,
        ' but moveOUT stays -2.
        Dim moveOUT As Decimal = Val(partrec0.Stock0) ' If stock goes below 0 instock
        If partrec0.minstk0 = "1" Then
            If Val(partrec0.Stock0) < 0 Then
                partrec0.Stock0 = "0       "
            End If
        End If

        ' The source record is saved to the arrays and file before partrec0 is reused to build the
        ' destination record.
        parttemp0(listnum) = partrec0
        part0(partrecnum) = partrec0
        saveone(FILENAME & ".Pbr", partarayENDI, partrecnum, 1, 448)
        ' SAVE AN UPDATED RECORD iNTO ARRAY AND FILEArea 
        If recnum > 0 Then
            ' ADDING Stock TO partNO. #, description, #Cust, MATCH 
            partrec0.Stock0 = Mid(Trim(Str(Val(partcopy0(recnum).Stock0) + temp)) + Space(8), 1, 8)
            ' The destination keeps its own record number, document, build, on-order and
            ' back-order fields. All other fields are taken from the source.
            partrec0.recordNum0 = partcopy0(recnum).recordNum0 ' match to and from files recnum0
            partrec0.Documents0 = partcopy0(recnum).Documents0
            partrec0.Build0 = partcopy0(recnum).Build0
            partrec0.OnOrder0 = partcopy0(recnum).OnOrder0
            partrec0.backord0 = partcopy0(recnum).backord0
            partcopy0(recnum) = partrec0

            ' The merged record is written into the destination .Pbr at the destination's own
            ' record number.
            saveone(TOFILENAME & ".Pbr", 0, Val(partrec0.recordNum0), 1, 448)
            ' SAVE AN UPDATED RECORD iNTO ARRAY AND FILEArea
            If presetsales = 6 Then
                ' Option set to move sales
                loadone(FILENAME & taxyear & ".Pbs", 0, partrecnum, 8, saleLn)
                ' Each load/save pair moves the source part's sales record for one year to the
                ' destination record. The years covered are taxyear, taxyear-1 and taxyear-2.
                saveone(TOFILENAME & taxyear & ".Pbs", 0, Val(partcopy0(recnum).recordNum0), 8, saleLn)
                loadone(FILENAME & Trim(Str(Val(taxyear) - 1)) & ".Pbs", 0, partrecnum, 8, saleLn)
                saveone(TOFILENAME & Trim(Str(Val(taxyear) - 1)) & ".Pbs", 0, Val(partcopy0(recnum).recordNum0), 8, saleLn)
                loadone(FILENAME & Trim(Str(Val(taxyear) - 2)) & ".Pbs", 0, partrecnum, 8, saleLn)
                saveone(TOFILENAME & Trim(Str(Val(taxyear) - 2)) & ".Pbs", 0, Val(partcopy0(recnum).recordNum0), 8, saleLn)
            Else
            End If
        Else
            ' NEW PART
            copyarayENDI = copyarayENDI + 1
            ' A new destination entry is appended as the last record. It gets the copied quantity
            ' and zero documents, builds, on-order and back-orders.
            partrec0.Stock0 = Mid(Trim(Str(temp)) + Space(8), 1, 8) ' PART STOCK NUMBER 
            partrec0.Documents0 = "0"
            partrec0.Build0 = "0"
            ' The record number is the new end index as text, for example 37 gives "37".
            partrec0.recordNum0 = Format(copyarayENDI, "####0") ' SERIAL NUMBER OF PARTS FILE
            partrec0.OnOrder0 = "0"
            partrec0.backord0 = "0"
            partcopy0(copyarayENDI) = partrec0

            saveone(TOFILENAME & ".Pbr", 0, copyarayENDI, 1, 448)
            ' SAVE AN UPDATED RECORD iNTO ARRAY AND FILEArea.
            If presetsales = 6 Then
                ' The option copy everything then do this it not then below.
                loadone(FILENAME & taxyear & ".Pbs", 0, partrecnum, 8, saleLn)
                saveone(TOFILENAME & taxyear & ".Pbs", 0, copyarayENDI, 8, saleLn)
                loadone(FILENAME & Trim(Str(Val(taxyear) - 1)) & ".Pbs", 0, partrecnum, 8, saleLn)
                saveone(TOFILENAME & Trim(Str(Val(taxyear) - 1)) & ".Pbs", 0, copyarayENDI, 8, saleLn)
                loadone(FILENAME & Trim(Str(Val(taxyear) - 2)) & ".Pbs", 0, partrecnum, 8, saleLn)
                saveone(TOFILENAME & Trim(Str(Val(taxyear) - 2)) & ".Pbs", 0, copyarayENDI, 8, saleLn)
            Else
                ' Option set everything but sales
                For K = 0 To 12
                    ' Without sales copying, the 13 monthly sales slots (0 to 12) are zeroed, and
                    ' that blank record is written to all three year files at the new position.
                    salefileRec0.salesmonth0(K).partcost0 = "0" & Space(11)
                    salefileRec0.salesmonth0(K).partSoldEx0 = "0" & Space(11)
                    salefileRec0.salesmonth0(K).partsold0 = "0" & Space(11)
                    salefileRec0.salesmonth0(K).partsoldQut0 = "0" & Space(11)
                Next
                saveone(TOFILENAME & taxyear & ".Pbs", 0, copyarayENDI, 8, saleLn)
                saveone(TOFILENAME & Trim(Str(Val(taxyear) - 1)) & ".Pbs", 0, copyarayENDI, 8, saleLn)
                saveone(TOFILENAME & Trim(Str(Val(taxyear) - 2)) & ".Pbs", 0, copyarayENDI, 8, saleLn)
            End If
        End If
        ' When delpart is 6 and the source stock reached zero or less, the source part is deleted.
        ' delpartwarn is 6 only for the length of that call.
        If delpart = 6 And moveOUT <= 0 Then delpartwarn = 6 : deletebut_Click(Nothing, Nothing) : delpartwarn = 0
        Me.Listall.RedrawItems(Me.Listall.FocusedItem.Index, Me.Listall.FocusedItem.Index, False)
        Listall.Focus() : Timer1.Interval = 200 : Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' Works on parttemp0(listnum) as set by okbut_Click, matching the build list by the part's
    ''' file record number.
    ''' </summary>
    Private Sub addToBuild(ByVal num As Integer)

        Dim tmpi As Integer = buildendi
        For I = 1 To tmpi
            If Val(PartBuild0(I).Partfilenum0) = Val(parttemp0(listnum).recordNum0) Then
                ' buildFileNum is the position of the matching build line in bldfile, used by the
                ' save below.
                buildFileNum = CInt(Val(PartBuild0(I).recBnum0))
                If CompSetup0.soundoff0 <> "1" Then
                    On Error Resume Next
                    Dim sndPlayer As New System.Media.SoundPlayer("POSREP.wav")
                    sndPlayer.Play()
                Else
                    Beep()
                End If
                ' The current quantity is offered as the default. Empty input keeps it, but the
                ' line is still saved and the list reloaded.
                Rub = InputBox("PART ALREADY IN BUILD LIST" &
                Chr(13) & "The Quantity of this Part is.", " CHANGE BUILD PART QUANTITY ", Trim(PartBuild0(I).PartQty0))
                If Rub <> "" Then
                    ' The quantity text is padded to the 6-character build field.
                    PartBuild0(I).PartQty0 = (Rub).PadRight(6)
                End If
                Buildrec0 = PartBuild0(I)
                saveone(bldfile, 0, buildFileNum, 12, buildln)
                ' Reloading refreshes PartBuild0 and buildendi from the file, so the next search
                ' sees the change.
                Loadbuild(bldfile, buildendi, buildln)
                Exit Sub
            End If
        Next
        If CompSetup0.soundoff0 <> "1" Then
            On Error Resume Next
            Dim sndPlayer As New System.Media.SoundPlayer("posqut.wav")
            sndPlayer.Play()
        End If
        ' Means did not find a match
        Buildrec0.partnum0 = (parttemp0(listnum).partnum0).PadRight(15)
        Buildrec0.catalogNum0 = (parttemp0(listnum).catalogNum0).PadRight(20)
        Buildrec0.partname0 = (parttemp0(listnum).partname0).PadRight(45)
        Buildrec0.Partfilenum0 = (parttemp0(listnum).recordNum0).PadRight(5)
        Rub = InputBox("Input the Quantity of this Part used in Build.", " BUILD PART QUANTITY ", "1", -1, -1)
        ' An empty quantity or Cancel adds nothing to the build file.
        If Rub = "" Then
            Beep()
            Exit Sub
        Else
            Buildrec0.PartQty0 = (Rub).PadRight(6)
            Savenewbuild(bldfile, 0, buildFileNum, buildln)
            Loadbuild(bldfile, buildendi, buildln)
        End If
        Exit Sub

    End Sub

End Class
End Namespace
