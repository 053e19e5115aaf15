Namespace pricebook
''' <summary>
''' Edits hot key hotindex of listForm's hot key pages (hotkey0, saved in hotkeys.fil): its
''' caption and colour (0 to 9), the text it types, whether that adds to what earlier keys typed,
''' what it does with it (1 select the part, 2 find in all, 3 find in the list), the fields the find
''' looks in, and whether it goes back to the full list first.
''' </summary>
Public Class HotKeyEditForm
    Inherits System.Windows.Forms.Form

    Public hotindex As Integer
    Friend WithEvents captionBox As System.Windows.Forms.TextBox
    Friend WithEvents findBox As System.Windows.Forms.TextBox
    Friend WithEvents colorBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents modeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents exstendCk As System.Windows.Forms.CheckBox
    Friend WithEvents fullListCk As System.Windows.Forms.CheckBox
    Friend WithEvents partnumCk As System.Windows.Forms.CheckBox
    Friend WithEvents descripCk As System.Windows.Forms.CheckBox
    Friend WithEvents catalogCk As System.Windows.Forms.CheckBox
    Friend WithEvents groupCk As System.Windows.Forms.CheckBox
    Friend WithEvents noteCk As System.Windows.Forms.CheckBox
    Friend WithEvents okBut As System.Windows.Forms.Button
    Friend WithEvents cancelBut As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.captionBox = New System.Windows.Forms.TextBox()
        Me.findBox = New System.Windows.Forms.TextBox()
        Me.colorBox = New System.Windows.Forms.NumericUpDown()
        Me.modeCombo = New System.Windows.Forms.ComboBox()
        Me.exstendCk = New System.Windows.Forms.CheckBox()
        Me.fullListCk = New System.Windows.Forms.CheckBox()
        Me.partnumCk = New System.Windows.Forms.CheckBox()
        Me.descripCk = New System.Windows.Forms.CheckBox()
        Me.catalogCk = New System.Windows.Forms.CheckBox()
        Me.groupCk = New System.Windows.Forms.CheckBox()
        Me.noteCk = New System.Windows.Forms.CheckBox()
        Me.okBut = New System.Windows.Forms.Button()
        Me.cancelBut = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.captionBox.MaxLength = 30
        Me.findBox.MaxLength = 30
        Me.colorBox.Maximum = 9
        Me.modeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.modeCombo.Items.AddRange(New Object() {"1 Select the part", "2 Find in all", "3 Find in the list"})
        Dim y As Integer = 12
        For Each row As Object() In New Object()() {New Object() {"Caption", Me.captionBox}, New Object() {"Types", Me.findBox}, New Object() {"Colour", Me.colorBox}, New Object() {"Does", Me.modeCombo}}
            Dim l As New System.Windows.Forms.Label()
            l.Text = CStr(row(0))
            l.Location = New System.Drawing.Point(12, y + 3)
            l.Size = New System.Drawing.Size(70, 20)
            Dim c As System.Windows.Forms.Control = CType(row(1), System.Windows.Forms.Control)
            c.Location = New System.Drawing.Point(90, y)
            c.Size = New System.Drawing.Size(200, 20)
            Me.Controls.Add(l)
            Me.Controls.Add(c)
            y += 28
        Next
        Me.exstendCk.Text = "Adds to the keys typed before"
        Me.fullListCk.Text = "Back to the full list first"
        Me.partnumCk.Text = "Find in part numbers"
        Me.descripCk.Text = "Find in descriptions"
        Me.catalogCk.Text = "Find in catalogue numbers"
        Me.groupCk.Text = "Find in groups"
        Me.noteCk.Text = "Find in notes"
        For Each c As System.Windows.Forms.CheckBox In New System.Windows.Forms.CheckBox() {Me.exstendCk, Me.fullListCk, Me.partnumCk, Me.descripCk, Me.catalogCk, Me.groupCk, Me.noteCk}
            c.Location = New System.Drawing.Point(90, y)
            c.Size = New System.Drawing.Size(200, 22)
            Me.Controls.Add(c)
            y += 24
        Next
        Me.okBut.Text = "OK"
        Me.okBut.Location = New System.Drawing.Point(90, y + 8)
        Me.okBut.Size = New System.Drawing.Size(90, 28)
        Me.cancelBut.Text = "Cancel"
        Me.cancelBut.Location = New System.Drawing.Point(200, y + 8)
        Me.cancelBut.Size = New System.Drawing.Size(90, 28)
        Me.cancelBut.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.AcceptButton = Me.okBut
        Me.CancelButton = Me.cancelBut
        Me.Controls.Add(Me.okBut)
        Me.Controls.Add(Me.cancelBut)
        Me.ClientSize = New System.Drawing.Size(310, y + 48)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Hot Key"
        Me.ResumeLayout(False)
    End Sub

    Private Sub HotKeyEditForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Text = "Hot Key " & hotindex
        With hotkey0(hotindex)
            captionBox.Text = Trim(.caption0)
            findBox.Text = Trim(.finddata0)
            colorBox.Value = Math.Min(9, Math.Max(0, CInt(Val(.color0))))
            modeCombo.SelectedIndex = Math.Min(2, Math.Max(0, CInt(Val(.hotmode0)) - 1))
            exstendCk.Checked = Val(.exstend0) = 1
            fullListCk.Checked = .fullList0 = "1"
            partnumCk.Checked = .findpartnum0 = "1"
            descripCk.Checked = .findpartdes0 = "1"
            catalogCk.Checked = .findpartcatalog0 = "1"
            groupCk.Checked = .findpartgroup0 = "1"
            noteCk.Checked = .findpartnote0 = "1"
        End With
        captionBox.Focus()
    End Sub

    Private Sub okBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles okBut.Click
        With hotkey0(hotindex)
            .caption0 = captionBox.Text.PadRight(30)
            .finddata0 = findBox.Text.PadRight(30)
            .color0 = colorBox.Value.ToString
            .hotmode0 = (modeCombo.SelectedIndex + 1).ToString
            .exstend0 = If(exstendCk.Checked, "1", "0")
            .fullList0 = If(fullListCk.Checked, "1", "0")
            .findpartnum0 = If(partnumCk.Checked, "1", "0")
            .findpartdes0 = If(descripCk.Checked, "1", "0")
            .findpartcatalog0 = If(catalogCk.Checked, "1", "0")
            .findpartgroup0 = If(groupCk.Checked, "1", "0")
            .findpartnote0 = If(noteCk.Checked, "1", "0")
        End With
        saveone("hotkeys.fil", 0, hotindex, 25, hotln)
        Me.Close()
    End Sub
End Class
End Namespace
