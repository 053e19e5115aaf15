' Shows a supplier list (catlistType 0) or a category list (catlistType 1) in a virtual ListView
' and hands the chosen record number back through the shared custnum or catnum. When the form
' becomes visible it loads and styles for the current mode, then resetlistall sorts the backing
' array by the active column and reselects the record held in listrecnum. RetrieveVirtualItem
' builds each row on demand from custaray0 or incCat0, always at ItemIndex + 1. OK, Exit and All
' hide the form; in supplier mode each one re-sorts custaray0 by column 0 first.
Namespace pricebook
Partial Public Class catsuppform
    ''' <summary>
    ''' sort is the column index used for sorting, whose header carries a leading "*"; listrecnum is
    ''' the record number to reselect after a re-sort.
    ''' </summary>
    Dim sort As Integer, listrecnum As Integer
    Private Sub partinputform_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Utilfile0.windowsXP0 = "1" Then listcats.GridLines = False Else listcats.GridLines = True

    End Sub
    Private Sub catsuppform_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Visible Then
            If catlistType = 0 Then
                ' Seeding listrecnum from the current custnum makes the list open on the supplier
                ' already chosen.
                listrecnum = custnum
                Loadcust("Snamedata.bw3", custendi, custln)
                Text = "                                          SUPPLIERS LIST"
                Me.BackColor = RGB(241, 221, 158)
                okbut.FlatAppearance.BorderColor = RGB(205, 166, 84)
                exitbut.FlatAppearance.BorderColor = RGB(205, 166, 84)
                okbut.FlatAppearance.MouseDownBackColor = RGB(205, 166, 84)
                exitbut.FlatAppearance.MouseDownBackColor = RGB(205, 166, 84)
                okbut.FlatAppearance.MouseOverBackColor = RGB(251, 240, 180)
                exitbut.FlatAppearance.MouseOverBackColor = RGB(251, 240, 180)
            End If
            If catlistType = 1 Then
                listrecnum = catnum
                LOADcatFile("catnames.fil", 150, 2, catln)
                Text = "                                           CATEGORY LIST"
                Me.BackColor = RGB(215, 238, 187)
                okbut.FlatAppearance.BorderColor = Color.Green
                exitbut.FlatAppearance.BorderColor = Color.Green
                okbut.FlatAppearance.MouseDownBackColor = Color.Green
                exitbut.FlatAppearance.MouseDownBackColor = Color.Green
                okbut.FlatAppearance.MouseOverBackColor = Color.Honeydew
                exitbut.FlatAppearance.MouseOverBackColor = Color.Honeydew
            End If
            resetlistall()
        End If
    End Sub
    Sub resetlistall()
        ' Runtime errors are skipped, so the routine carries on, for example when the list has no
        ' rows and Items(listindex) cannot be reached.
        On Error Resume Next
        dim a as array
        If catlistType = 0 Then
            ' A position of 0 or past the end falls back to the first record.
            If catlistnum = 0 Or catlistnum > custendi Then catlistnum = 1
            listcats.BeginUpdate()
            listcats.VirtualListSize = custendi
            ' Only elements 1 to custendi are sorted, because the arrays are used 1-based.
            If custendi > 1 Then
                a= custaray0
                ArraySort(a, sort, 1, custendi)
                custaray0 =DirectCast( a,cust()) 
            End If
            ' This finds where the remembered record landed after sorting; if it is absent,
            ' catlistnum keeps its earlier value.
            For I = 1 To custendi
                If listrecnum = Val(custaray0(I).custnum0) Then
                    catlistnum = I
                    Exit For
                End If
            Next
        Else
            ' The category list shows cat0 entries 101 to 150, so I = 1 copies cat0(101) and I =
            ' 50 copies cat0(150).
            For I = 1 To 50
                incCat0(I) = cat0(I + 100)
            Next
            If catlistnum = 0 Or catlistnum > 50 Then catlistnum = 1
            listcats.BeginUpdate()
            listcats.VirtualListSize = 50
             a= incCat0
            ArraySort(a, sort, 1, 50)
            incCat0 = DirectCast( a,catarray()) 
            For I = 1 To 50
                If listrecnum = Val(incCat0(I).catrec0) Then
                    catlistnum = I
                    Exit For
                End If
            Next
        End If
        ' catlistnum is 1-based and ListView rows are 0-based, so position 5 selects row 4.
        listindex = catlistnum - 1
        listcats.MultiSelect = False
        listcats.Items(listindex).Focused = True
        listcats.Items(listindex).Selected = True
        listcats.EnsureVisible(listindex)
        listcats.Focus()
        listcats.EndUpdate()


    End Sub
    ''' <summary>
    ''' Rows are built only when the ListView asks for them; row 0 reads array element 1. Even
    ''' 1-based positions get the darker shade.
    ''' </summary>
    Private Sub listcats_RetrieveVirtualItem(ByVal sender As Object, ByVal e As System.Windows.Forms.RetrieveVirtualItemEventArgs) Handles listcats.RetrieveVirtualItem
        If catlistType = 0 Then
            e.Item = New ListViewItem(Format(Val(custaray0(e.ItemIndex + 1).custnum0), "0"))
            e.Item.ForeColor = RGB(64, 0, 0)
            If (e.ItemIndex + 1) Mod 2 = 0 Then e.Item.BackColor = Color.FromArgb(250, 245, 220) Else e.Item.BackColor = Color.FromArgb(255, 250, 240)
            e.Item.SubItems.Add(Trim(custaray0(e.ItemIndex + 1).name0))
        Else
            e.Item = New ListViewItem(incCat0(e.ItemIndex + 1).catrec0)
            e.Item.ForeColor = RGB(0, 64, 0)
            If (e.ItemIndex + 1) Mod 2 = 0 Then e.Item.BackColor = Color.FromArgb(235, 250, 225) Else e.Item.BackColor = Color.FromArgb(243, 255, 233)
            ' A name of "XXX" is displayed as a blank.
            If Trim(incCat0(e.ItemIndex + 1).catnam0) = "XXX" Then
                e.Item.SubItems.Add(" ")
            Else
                e.Item.SubItems.Add(Trim(incCat0(e.ItemIndex + 1).catnam0))
            End If
        End If
    End Sub
    Private Sub listcats_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles listcats.ColumnClick
        ' This strips the "*" from the old sort header by keeping characters 2 onward, before the
        ' marker moves to the clicked column.
        listcats.Columns(sort).Text = Mid(listcats.Columns(sort).Text, 2, Len(listcats.Columns(sort).Text) - 1)
        sort = (e.Column)
        listcats.Columns(sort).Text = "*" + listcats.Columns(sort).Text
        ' With no focused row, the header changes but nothing is re-sorted until resetlistall next
        ' runs.
        If listcats.FocusedItem Is Nothing Then Exit Sub
        listindex = listcats.FocusedItem.Index
        ' The focused row's record number is captured before sorting, so resetlistall can reselect
        ' the same record at its new position.
        If catlistType = 0 Then listrecnum = Val(custaray0(listindex + 1).custnum0) Else listrecnum = Val(incCat0(listindex + 1).catrec0)
        resetlistall()
        listcats.Focus()
    End Sub
    Private Sub exitbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles exitbut.Click
        ' custaray0 is left sorted by column 0 whatever column was active.
        If catlistType = 0 And custendi > 1 Then
            dim a as array= custaray0
            ArraySort(a, 0, 1, custendi)
            custaray0 = DirectCast(a,cust())        
        End If
        custnum = 0
        catnum = 0
        allBut.Visible = False
        listcats.Select()
        Hide()
    End Sub
    Private Sub listcats_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles listcats.KeyDown
        If e.Alt Then Exit Sub
        Dim First As Integer, work As Integer
        ' Enter works like the OK button.
        If e.KeyData = Keys.Enter Then
            okbut_Click(0, e)
            Exit Sub
        End If
        If e.KeyData = Keys.Space Then keysfind = ""
        ' Only KeyValue 48 to 90 extends the search. Space clears the buffer and then exits here,
        ' since 32 is below 48.
        If e.KeyValue > 90 Or e.KeyValue < 48 Then Exit Sub
        ' Keys build an upper-cased prefix; typing A then B searches for "AB".
        keysfind = UCase(keysfind + Chr(e.KeyValue))
        First = 0
        ' Setting SuppressKeyPress stops the ListView from acting on the key itself.
        e.SuppressKeyPress = 1
newlook:
        Labelfind.Text = keysfind
        listcats.BeginUpdate()
        H = -1
        ' A row matches when its first column or its upper-cased second column starts with the
        ' buffer. The first column is padded with 30 spaces so short text still gives a
        ' full-length prefix.
        For I = H + 1 To listcats.Items.Count - 1
            If Strings.Left(Trim(listcats.Items(I).Text) + Space(30), Len(keysfind)) = keysfind Then
                H = I
                work = I
                Exit For
            End If
            If Strings.Left(UCase(listcats.Items(I).SubItems(1).Text), Len(keysfind)) = keysfind Then
                H = I
                work = I
                Exit For
            End If
        Next
        ' work is a local set to 0 at the start of each call, so on a miss row 0 is selected.
        listcats.Items(work).Focused = True
        listcats.Items(work).Selected = True
        listcats.EndUpdate()
        listcats.Focus()
        listcats.EnsureVisible(work)
        ' On a first-pass miss, the buffer restarts from the latest key alone, it beeps and
        ' searches once more; First stops a third pass. For example, "AZ" not found becomes a
        ' search for "Z".
        If H <> -1 Or First <> 0 Then Exit Sub
        keysfind = Chr(e.KeyValue)
        First = 1
        Beep()
        GoTo newlook

    End Sub
    Private Sub okbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles okbut.Click
        ' Without a focused row, the form stays open and nothing changes.
        If listcats.FocusedItem Is Nothing Then Exit Sub
        listindex = listcats.FocusedItem.Index
        If catlistType = 0 Then
            ' The record number of the focused row becomes custnum; the array is then put back
            ' into column-0 order.
            listrecnum = Val(custaray0(listindex + 1).custnum0)
            custnum = listrecnum
            If custendi > 1 Then
                dim a as array= custaray0
                ArraySort(a, 0, 1, custendi)
                custaray0 = DirectCast(a,cust())        
            End If
        Else
            ' Category mode only sets catnum; incCat0 is not re-sorted.
            listrecnum = Val(incCat0(listindex + 1).catrec0)
            catnum = listrecnum

        End If
        allBut.Visible = False
        listcats.Select()
        Hide()

    End Sub
    Private Sub listcats_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles listcats.DoubleClick
        ' Double-clicking a row has the same effect as pressing OK.
        okbut_Click(0, e)
    End Sub
    Private Sub upBut_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles upBut.MouseDown
        keyRepeat("{UP}", listcats, Nothing)
    End Sub
    Private Sub DnBut_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DnBut.MouseDown
        keyRepeat("{DOWN}", listcats, Nothing)
    End Sub
    Private Sub PUpBut_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles PUpBut.MouseDown
        keyRepeat("{PGUP}", listcats, Nothing)
    End Sub
    Private Sub PDnBut_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles PDnBut.MouseDown
        keyRepeat("{PGDN}", listcats, Nothing)
    End Sub

    ''' <summary>
    ''' Releasing or leaving any of the four scroll buttons clears keyrept and gives focus back to
    ''' the list.
    ''' </summary>
    Private Sub upBut_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles upBut.MouseUp, PUpBut.MouseUp, PDnBut.MouseUp, DnBut.MouseUp
        keyrept = 0
        listcats.Focus()
    End Sub
    Private Sub upBut_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles upBut.MouseLeave, PUpBut.MouseLeave, PDnBut.MouseLeave, DnBut.MouseLeave
        keyrept = 0
        listcats.Focus()
    End Sub
    Private Sub allBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles allBut.Click
        If listcats.FocusedItem IsNot Nothing Then listindex = listcats.FocusedItem.Index
        If catlistType = 0 Then
            ' custnum is set to -1 here, unlike 0 from Exit or a record number from OK; catnum is
            ' left unchanged in either mode.
            custnum = -1
            If custendi > 1 Then
                dim a as array= custaray0
                ArraySort(a, 0, 1, custendi)
                custaray0 = DirectCast(a,cust())        
            End If
        End If
        listcats.Select()
        allBut.Visible = False
        Hide()
    End Sub

End Class
End Namespace
