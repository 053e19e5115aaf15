' Lists stock parts in a virtual ListView and lets the user narrow, sort and leave the list. Each
' time the form becomes visible it copies the qualifying records of part0 (or of the current list)
' into parttemp0 and sets temparayENDI to their count. resetlistall then sorts that buffer, picks
' the row to select and sizes the virtual list. Listall_RetrieveVirtualItem draws rows from
' parttemp0 on demand, so the buffer and its count must change together. Column clicks re-sort the
' same buffer, and the exit buttons either go back to the full list or hand control to other
' forms.
Namespace pricebook
Partial Public Class listForm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Runs on every show, so each show rebuilds the list; hide events exit at once. selectOpt 0 to
	''' 4 chooses only the caption text.
	''' </summary>
	Sub listForm_VisibleChanged(sender As Object, e As System.EventArgs) Handles Me.VisibleChanged
		If Not Visible Then Exit Sub
		If selectOpt = 0 Then Text = CurDir() & "\" & " Stock ----- PART SELECTION MODE" : toplabel.Text = "PART SELECTION MODE - All parts in '" & FILENAME & "' file"
		If selectOpt = 1 Then Text = CurDir() & "\" & " Stock ----- UPDATE PART BUY PRICES MODE" : toplabel.Text = "UPDATE PART BUY PRICES MODE - All parts in '" & FILENAME & "' file"
		If selectOpt = 2 Then Text = CurDir() & "\" & " Stock ----- ADD TO STOCK QUANTITIES MODE" : toplabel.Text = "ADD TO STOCK QUANTITIES MODE - All parts in '" & FILENAME & "' file"
		If selectOpt = 3 Then Text = CurDir() & "\" & " Stock ----- CHANGE STOCK QUANTITIES MODE" : toplabel.Text = "CHANGE STOCK QUANTITIES MODE - All parts in '" & FILENAME & "' file"
		If selectOpt = 4 Then Text = CurDir() & "\" & " Stock ----- COPY PARTS MODE - From " & FILENAME & " To " & TOFILENAME : toplabel.Text = "COPY PARTS MODE - From " & FILENAME & " (listed)  To " & TOFILENAME
		' The panel is enabled again only after a list is built in cases 1 to 3, so listtype 0
		' leaves it disabled.
		listPanel.Enabled = False
		totalPanel.Visible = True
		' listtype 1 lists every real part, 2 filters all of part0, and 3 filters the current
		' parttemp0 again to narrow it.
		Select Case listtype
			Case 0
				MsgBox("listtype@ = 0 you must fix this bug")
			Case 1
				' Both arrays are used from index 1, and at most partarayENDI records are copied,
				' so the buffer cannot overflow.
				ReDim parttemp0(partarayENDI + 500)
				temparayENDI = 0
				For I = 1 To partarayENDI
					' Blank part numbers, those starting with Chr(0) and "[" entries are never
					' listed.
					If Trim(part0(I).partnum0) <> "" And Mid$(Trim(part0(I).partnum0), 1, 1) <> Chr(0) And Trim(part0(I).partnum0) <> "[" Then
						temparayENDI = temparayENDI + 1
						parttemp0(temparayENDI) = part0(I)
					End If
				Next
				resetlistall()
				listPanel.Enabled = True
			Case 2
				' Later checks overwrite earlier ones, so "With Build " wins over "Linked Parts ",
				' which wins over "To be Re-Ordered ".
				toplabel.Text = "All parts "
				If reordCk.Checked Then toplabel.Text = "To be Re-Ordered "
				If linkCk.Checked Then toplabel.Text = "Linked Parts "
				If BuildCk.Checked Then toplabel.Text = "With Build "
				If suppck.Checked Then toplabel.Text = toplabel.Text & "for Supplier " & Trim(Str(findSuppNum)) & " in '" & FILENAME & "' file"
				If catck.Checked Then toplabel.Text = toplabel.Text & "in Category " & Trim(Str(findcatnum)) & " in '" & FILENAME & "' file"
				If Trim(finddata) <> "" Then toplabel.Text = toplabel.Text & " with " & finddata
				ReDim parttemp0(partarayENDI + 500)
				temparayENDI = 0
				' An empty search becomes "-", which always matches because findin always starts
				' with "-". Only findin is upper-cased, so finddata must already be upper case to
				' match letters.
				If Trim(finddata) = "" Then finddata = "-"
				For I = 1 To partarayENDI
					If Trim(part0(I).partnum0) <> "" And Mid$(Trim(part0(I).partnum0), 1, 1) <> Chr(0) And Trim(part0(I).partnum0) <> "[" Then
						' Each failed filter jumps to label 50, skipping the add but still
						' advancing the loop.
						If suppck.Checked Then If Not Val(part0(I).SuppAct0) = findSuppNum Then GoTo 50
						If catck.Checked Then If Not Val(part0(I).categoryNum0) = findcatnum Then GoTo 50
						If BackOrderCk.Checked Then If Val(part0(I).backord0) = 0 Then GoTo 50
						' The free quantity is OnOrder - backord + Stock, and the part is kept
						' only when it is at or below ReOrderAt. Example: OnOrder 5, backord 2,
						' Stock 1 gives 4; with ReOrderAt 3 the part is skipped, and with
						' ReOrderAt 5 it is kept. If Stock is negative and minstk0 is "1", Stock
						' is left out of the sum.
						If reordCk.Checked Then
							' Unless notheldCk on priceform is ticked, parts with NormHeld below 1
							' and no back order are dropped.
							If Not priceform.notheldCk.Checked Then If Val(part0(I).NormHeld0) < 1 And Val(part0(I).backord0) < 1 Then GoTo 50
							If Val(part0(I).Stock0) < 0 And part0(I).minstk0 = "1" Then
								If (Val(part0(I).OnOrder0) - Val(part0(I).backord0) = 0 And Val(part0(I).NormHeld0) = 0) Then GoTo 50
								If Val(part0(I).OnOrder0) - Val(part0(I).backord0) > Val(part0(I).ReOrderAt0) Then GoTo 50
							Else
								If (Val(part0(I).OnOrder0) - Val(part0(I).backord0) + Val(part0(I).Stock0) = 0 And Val(part0(I).NormHeld0) = 0) Then GoTo 50
								If Val(part0(I).OnOrder0) - Val(part0(I).backord0) + Val(part0(I).Stock0) > Val(part0(I).ReOrderAt0) Then GoTo 50
							End If
						End If
						' Keeps parts that have a linked part number or whose name starts with
						' "%".
						If linkCk.Checked Then If Trim(part0(I).LinkPartNum0) = "" And Mid(Trim(part0(I).partname0), 1, 1) <> "%" Then GoTo 50
						If BuildCk.Checked Then If Val(part0(I).Build0) <> 1 Then GoTo 50
						findin = "-"
						' In linked mode this also ticks descripCk, so descriptions stay searched
						' for the later records and for later searches.
						If linkCk.Checked Then findin = findin & Trim(part0(I).LinkPartNum0) : descripCk.Checked = True
						If partnumCk.Checked Then findin = findin & Trim(part0(I).partnum0)
						If descripCk.Checked Then findin = findin & Trim(part0(I).partname0)
						If catalogCk.Checked Then findin = findin & Trim(part0(I).catalogNum0)
						If groupCk.Checked Then findin = findin & Trim(part0(I).groupNam0)
						If binCk.Checked Then findin = findin & Trim(part0(I).bin0)
						If noteCk.Checked Then findin = findin & Trim(part0(I).partnote0)
						findin = findin & " "
						' The chosen fields are joined without separators. Example: part number
						' "AB" and name "CD" give "-ABCD ", which also matches "BC".
						If InStr(UCase$(findin), finddata) > 0 Then
							temparayENDI = temparayENDI + 1
							parttemp0(temparayENDI) = part0(I)
						End If
50:
					End If
				Next
				resetlistall()
				listPanel.Enabled = True
			Case 3
				toplabel.Text = "Sub-List parts "
				If reordCk.Checked Then toplabel.Text = "To be Re-Ordered "
				If linkCk.Checked Then toplabel.Text = "Linked Parts "
				If BuildCk.Checked Then toplabel.Text = "With Build "
				If suppck.Checked Then toplabel.Text = toplabel.Text & "for Supplier " & Trim(Str(findSuppNum)) & " in '" & FILENAME & "' file "
				If catck.Checked Then toplabel.Text = toplabel.Text & "in Category " & Trim(Str(findcatnum)) & " in '" & FILENAME & "' file "
				If finddata <> "" Then toplabel.Text = toplabel.Text & "with " & finddata
				' Filters parttemp0 in place. The write index temparayENDI never passes the read
				' index I, so it only overwrites entries already read.
				Dim lastarayendi As Integer = temparayENDI
				temparayENDI = 0
				If finddata = "" Then finddata = "-"
				For I = 1 To lastarayendi
					If Trim(parttemp0(I).partnum0) <> "" And Mid$(Trim(parttemp0(I).partnum0), 1, 1) <> Chr(0) And Trim(parttemp0(I).partnum0) <> "[" Then
						If suppck.Checked Then If Not Val(parttemp0(I).SuppAct0) = findSuppNum Then GoTo 70
						If catck.Checked Then If Not Val(parttemp0(I).categoryNum0) = findcatnum Then GoTo 70
						If BackOrderCk.Checked Then If Val(parttemp0(I).backord0) = 0 Then GoTo 70
						If reordCk.Checked Then
							If Not priceform.notheldCk.Checked Then If Val(parttemp0(I).NormHeld0) < 1 And Val(parttemp0(I).backord0) < 1 Then GoTo 70
							If Val(parttemp0(I).Stock0) < 0 And parttemp0(I).minstk0 = "1" Then
								If (Val(parttemp0(I).OnOrder0) - Val(parttemp0(I).backord0) = 0 And Val(parttemp0(I).NormHeld0) = 0) Then GoTo 70
								If Val(parttemp0(I).OnOrder0) - Val(parttemp0(I).backord0) > Val(parttemp0(I).ReOrderAt0) Then GoTo 70
							Else
								If (Val(parttemp0(I).OnOrder0) - Val(parttemp0(I).backord0) + Val(parttemp0(I).Stock0) = 0 And Val(parttemp0(I).NormHeld0) = 0) Then GoTo 70
								If Val(parttemp0(I).OnOrder0) - Val(parttemp0(I).backord0) + Val(parttemp0(I).Stock0) > Val(parttemp0(I).ReOrderAt0) Then GoTo 70
							End If
						End If
						If linkCk.Checked Then If Trim(parttemp0(I).LinkPartNum0) = "" And Mid(Trim(parttemp0(I).partname0), 1, 1) <> "%" Then GoTo 70
						If BuildCk.Checked Then If Val(parttemp0(I).Build0) <> 1 Then GoTo 70
						findin = "-"
						' Unlike case 2, linked mode here does not tick descripCk.
						If linkCk.Checked Then findin = findin & Trim(parttemp0(I).LinkPartNum0)
						If partnumCk.Checked Then findin = findin & Trim(parttemp0(I).partnum0)
						If descripCk.Checked Then findin = findin & Trim(parttemp0(I).partname0)
						If catalogCk.Checked Then findin = findin & Trim(parttemp0(I).catalogNum0)
						If groupCk.Checked Then findin = findin & Trim(parttemp0(I).groupNam0)
						If binCk.Checked Then findin = findin & Trim(parttemp0(I).bin0)
						If noteCk.Checked Then findin = findin & Trim(parttemp0(I).partnote0)
						findin = findin & " "
						If InStr(UCase$(findin), finddata) > 0 Then
							temparayENDI = temparayENDI + 1
							parttemp0(temparayENDI) = parttemp0(I)
						End If
70:
					End If
				Next
				resetlistall()
				listPanel.Enabled = True
		End Select
		' Reports the count left by whichever case ran.
		CountLabel.Text = "Listed =" & Str$(temparayENDI)
		Listall.Focus()
	End Sub

	''' <summary>
	''' Also called after sorting and on exit. Errors are passed over, so an empty list leaves the
	''' selection steps without effect.
	''' </summary>
	Sub resetlistall()
		On Error Resume Next
		' Example: listnum 0 or 12 with 10 entries becomes 1.
		If listnum = 0 Or listnum > temparayENDI Then listnum = 1
		Listall.BeginUpdate()
		' ArraySort receives the column index in sort and the filled range 1 to temparayENDI.
		If temparayENDI > 1 Then ArraySort(parttemp0, sort, 1, temparayENDI)
		For I = 1 To temparayENDI
			' The selection follows the record number partrecnum through the re-sort. If the
			' record isn't found, listnum stays as it was.
			If partrecnum = Val(parttemp0(I).recordNum0) Then listnum = I : Exit For
		Next
		Listall.VirtualListSize = temparayENDI
		listindex = listnum - 1
		' MultiSelect is off while selecting so that exactly one row starts selected, then it is
		' turned back on for the user.
		Listall.MultiSelect = False
		Listall.Items(listindex).Focused = True
		Listall.Items(listindex).Selected = True
		' Scrolls to the selection only when the sort column index is below 4.
		If sort < 4 Then Listall.EnsureVisible(listindex)
		Listall.Focus()
		Listall.MultiSelect = True
		Listall.EndUpdate()
		' Turning the timer off before on restarts its 300 ms count.
		Timer1.Enabled = False
		Timer1.Interval = 300
		Timer1.Enabled = True
		Listall.Focus()
		' A buildtag of 2 goes straight on to the build action once the list is ready.
		If buildtag = 2 Then BuildBut_Click(Nothing, Nothing)
	End Sub

	''' <summary>
	''' The ListView index counts from 0 and parttemp0 from 1, hence +1 throughout. Text colour:
	''' orange if linked; if not normally held, grey with stock and firebrick without; if held, dark
	''' green below the reorder level, grey at or above it, red at zero or less.
	''' </summary>
	Private Sub Listall_RetrieveVirtualItem(ByVal sender As Object, ByVal e As System.Windows.Forms.RetrieveVirtualItemEventArgs) Handles Listall.RetrieveVirtualItem
		On Error Resume Next
		e.Item = New ListViewItem(parttemp0(e.ItemIndex + 1).recordNum0 & " ")
		If Trim(parttemp0(e.ItemIndex + 1).LinkPartNum0) <> "" Then
			e.Item.ForeColor = RGB(255, 118, 0)
		ElseIf Val(parttemp0(e.ItemIndex + 1).NormHeld0) = 0 Then
			If Val(parttemp0(e.ItemIndex + 1).Stock0) > 0 Then
				e.Item.ForeColor = RGB(74, 74, 74)
			Else
				e.Item.ForeColor = System.Drawing.Color.Firebrick
			End If
		ElseIf Val(parttemp0(e.ItemIndex + 1).Stock0) > 0 Then
			If Val(parttemp0(e.ItemIndex + 1).Stock0) < Val(parttemp0(e.ItemIndex + 1).ReOrderAt0) Then
				e.Item.ForeColor = System.Drawing.Color.DarkGreen
			Else
				e.Item.ForeColor = RGB(74, 74, 74)
			End If
		Else
			e.Item.ForeColor = System.Drawing.Color.Red
		End If
		' Rows alternate white and pale green, and a positive RollBackCode0 overrides both with
		' pale cyan.
		If (e.ItemIndex + 1) Mod 2 = 0 Then
			e.Item.BackColor = System.Drawing.Color.FromArgb(255, 255, 255)
		Else
			e.Item.BackColor = System.Drawing.Color.FromArgb(243, 255, 233)
		End If
		If Val(parttemp0(e.ItemIndex + 1).RollBackCode0) > 0 Then
			e.Item.BackColor = System.Drawing.Color.FromArgb(230, 255, 255)
		End If
		e.Item.SubItems.Add(Trim(parttemp0(e.ItemIndex + 1).partnum0) & " ")
		e.Item.SubItems.Add(" " & Trim(parttemp0(e.ItemIndex + 1).catalogNum0) & " ")
		e.Item.SubItems.Add(" " & Trim(parttemp0(e.ItemIndex + 1).groupNam0) & " ")
		e.Item.SubItems.Add(Trim(parttemp0(e.ItemIndex + 1).partname0) & " ")
		e.Item.SubItems.Add(cy & Format$(Val(parttemp0(e.ItemIndex + 1).Retail0), "0.00##"))
		e.Item.SubItems.Add(Trim(parttemp0(e.ItemIndex + 1).Stock0) & " ")
		e.Item.SubItems.Add(parttemp0(e.ItemIndex + 1).PartDate0 & " ")
		e.Item.SubItems.Add(Trim(parttemp0(e.ItemIndex + 1).bin0) & " ")
		' A supplier number above custendi is shown as an error instead of being used as an index
		' into custaray0.
		If Val(parttemp0(e.ItemIndex + 1).SuppAct0) > custendi Then
			e.Item.SubItems.Add(Val(parttemp0(e.ItemIndex + 1).SuppAct0).ToString & " " & "**ERROR IN SUPPLIER**")
		Else
			e.Item.SubItems.Add(Val(parttemp0(e.ItemIndex + 1).SuppAct0).ToString & " " & custaray0(CInt(Val(parttemp0(e.ItemIndex + 1).SuppAct0))).name0 & " ")
		End If
		e.Item.SubItems.Add(" " & parttemp0(e.ItemIndex + 1).Points0 & " ")
		e.Item.SubItems.Add(cat0(CInt(Val(parttemp0(e.ItemIndex + 1).categoryNum0))).catnam0 & " ")
		If Val(parttemp0(e.ItemIndex + 1).TempTag0) = 1 Then e.Item.SubItems.Add("Yes") Else e.Item.SubItems.Add("No")
		e.Item.SubItems.Add(" " & parttemp0(e.ItemIndex + 1).RollBackCode0 & " ")
		If Val(parttemp0(e.ItemIndex + 1).Hire0) = 2 Then
			e.Item.SubItems.Add("Out")
		ElseIf Val(parttemp0(e.ItemIndex + 1).Hire0) = 1 Then
			e.Item.SubItems.Add("Yes")
		Else
			e.Item.SubItems.Add("No")
		End If
		If UCase(parttemp0(e.ItemIndex + 1).AddValInStock0) = "Y" Then
			e.Item.SubItems.Add("Yes")
		Else
			e.Item.SubItems.Add("No")
		End If
	End Sub

	Private Sub Listall_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles Listall.ColumnClick
		If Listall.Items.Count = 0 Then Exit Sub
		' Removes the first character of the old sort column's header, which is the "*" added
		' below when that column was chosen.
		Listall.Columns(sort).Text = Mid(Listall.Columns(sort).Text, 2, Len(Listall.Columns(sort).Text) - 1)
		sort = e.Column
		Listall.Columns(sort).Text = "*" + Listall.Columns(sort).Text
		' Saves the focused part's record number so resetlistall selects the same part after
		' sorting.
		listindex = Listall.FocusedItem.Index
		listnum = listindex + 1
		partrecnum = CInt(Val(parttemp0(listnum).recordNum0))
		resetlistall()
		Listall.Focus()
	End Sub

	Private Sub Listall_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Listall.MouseEnter
		' Refreshes once while rf is 1 and the windowsXP0 flag is "1"; clearing rf stops later
		' entries from refreshing.
		If rf = 1 And Utilfile0.windowsXP0 = "1" Then
			Listall.Refresh()
			rf = 0
		End If
		If listPanel.Enabled Then Listall.Focus()
		' Shows the sender's Tag as help text.
		helpbox.Text = sender.tag
	End Sub

	Private Sub texitbut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles texitbut.Click
		Listall.Focus()
		' From a filtered list, setting listtype to 1 and calling the VisibleChanged handler
		' directly rebuilds the full list without hiding the form.
		If listtype > 1 Then
			listtype = 1
			listForm_VisibleChanged(0, e)
			exitbut.BackColor = System.Drawing.Color.Transparent
			toplabel.BackColor = System.Drawing.Color.Transparent
			exitbut.Text = "E&xit"
			If buildtag = 1 Then exitbut.Text = "&Return"
		Else
			' Makes resetlistall select the BldPartRec0 record before the form leaves.
			partrecnum = CInt(Val(BldPartRec0.recordNum0))
			resetlistall()
			If buildtag = 1 Then
				exitbut.Text = "E&xit"
				' The build form opens modally, so this form is brought back only after it closes.
				buildform.ShowDialog()
				Activate()
				BringToFront()
			ElseIf listreturn = 3 Then
				listreturn = 0
				priceform.Show()
				Hide()
			ElseIf listreturn = 2 Then
				listreturn = 0
				priceform.Show()
				Hide()
			ElseIf listreturn = 1 Then
				listreturn = 0
				priceform.Show()
				Hide()
			Else
				priceform.Show()
				Hide()
			End If
		End If
	End Sub

	''' <summary>
	''' Cycles the size. A maximised window is restored to the saved topp, Ht and wt. A window below
	''' that size is set back to it. A taller window, or Hgt under 780, is maximised. Otherwise the
	''' window fills Hgt - 20 from Top 5.
	''' </summary>
	Private Sub tmaxbut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmaxbut.Click
		Listall.Focus()
		If WindowState = FormWindowState.Maximized Then
			WindowState = FormWindowState.Normal
			Top = topp
			Height = Ht
			Width = wt
		ElseIf Height < Ht - 2 Or Width < wt - 2 Then
			Top = topp
			Height = Ht
			Width = wt
		ElseIf (Height > Ht + 1 And Not WindowState = FormWindowState.Maximized) Or Hgt < 780 Then
			WindowState = FormWindowState.Maximized
		Else
			Top = 5
			Height = Hgt - 20
			Width = wt
		End If
	End Sub

	''' <summary>
	''' Gives both exit buttons one behaviour.
	''' </summary>
	Private Sub exitbut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles exitbut.Click
		texitbut_Click(0, e)
	End Sub

#Region " Designer-generated code "
#End Region

End Class
End Namespace
