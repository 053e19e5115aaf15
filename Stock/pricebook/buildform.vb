Namespace pricebook
''' <summary>
''' The build list of a part (BldPartRec0): the parts and quantities it is made of, kept in the
''' stock file's build file for that part (bldfile). Add Parts closes the dialog with buildtag still
''' 1, so that listForm adds the parts picked from its list (addToBuild) and opens it again on
''' Return; Remove blanks a line; Print prints the list for BUILDamt items (xQtyCk: costs times the
''' quantity); Exit leaves build mode (buildtag 0).
''' </summary>
Public Class buildform
    Inherits System.Windows.Forms.Form

    Friend WithEvents titleLabel As System.Windows.Forms.Label
    Friend WithEvents buildList As System.Windows.Forms.ListView
    Friend WithEvents amountLabel As System.Windows.Forms.Label
    Friend WithEvents amountBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents xQtyCk As System.Windows.Forms.CheckBox
    Friend WithEvents addBut As System.Windows.Forms.Button
    Friend WithEvents removeBut As System.Windows.Forms.Button
    Friend WithEvents printBut As System.Windows.Forms.Button
    Friend WithEvents exitBut As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.titleLabel = New System.Windows.Forms.Label()
        Me.buildList = New System.Windows.Forms.ListView()
        Me.amountLabel = New System.Windows.Forms.Label()
        Me.amountBox = New System.Windows.Forms.NumericUpDown()
        Me.xQtyCk = New System.Windows.Forms.CheckBox()
        Me.addBut = New System.Windows.Forms.Button()
        Me.removeBut = New System.Windows.Forms.Button()
        Me.printBut = New System.Windows.Forms.Button()
        Me.exitBut = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.titleLabel.Location = New System.Drawing.Point(12, 9)
        Me.titleLabel.Size = New System.Drawing.Size(600, 20)
        Me.buildList.Location = New System.Drawing.Point(12, 34)
        Me.buildList.Size = New System.Drawing.Size(600, 300)
        Me.buildList.View = System.Windows.Forms.View.Details
        Me.buildList.FullRowSelect = True
        Me.buildList.MultiSelect = False
        Me.buildList.Columns.Add("Part/Barcode", 120)
        Me.buildList.Columns.Add("Catalogue", 120)
        Me.buildList.Columns.Add("Description", 290)
        Me.buildList.Columns.Add("Qty", 60)
        Me.amountLabel.Location = New System.Drawing.Point(12, 346)
        Me.amountLabel.Size = New System.Drawing.Size(90, 20)
        Me.amountLabel.Text = "Build amount"
        Me.amountBox.Location = New System.Drawing.Point(104, 344)
        Me.amountBox.Size = New System.Drawing.Size(70, 20)
        Me.amountBox.Minimum = 1
        Me.amountBox.Maximum = 99999
        Me.xQtyCk.Location = New System.Drawing.Point(190, 344)
        Me.xQtyCk.Size = New System.Drawing.Size(200, 22)
        Me.xQtyCk.Text = "Cost times build amount"
        Dim x As Integer = 12
        For Each b As System.Windows.Forms.Button In New System.Windows.Forms.Button() {Me.addBut, Me.removeBut, Me.printBut, Me.exitBut}
            b.Location = New System.Drawing.Point(x, 378)
            b.Size = New System.Drawing.Size(110, 28)
            x += 122
        Next
        Me.addBut.Text = "&Add Parts"
        Me.removeBut.Text = "&Remove"
        Me.printBut.Text = "&Print"
        Me.exitBut.Text = "E&xit"
        Me.ClientSize = New System.Drawing.Size(624, 418)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.titleLabel, Me.buildList, Me.amountLabel, Me.amountBox, Me.xQtyCk, Me.addBut, Me.removeBut, Me.printBut, Me.exitBut})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Build List"
        Me.ResumeLayout(False)
    End Sub

    Private Sub buildform_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        buildpart = UCase(Trim(BldPartRec0.partnum0))
        bldfile = FILENAME & Val(BldPartRec0.recordNum0).ToString & ".Pbb"
        titleLabel.Text = "Build list for " & Trim(BldPartRec0.partnum0) & " - " & Trim(BldPartRec0.partname0)
        If BUILDamt >= 1 Then amountBox.Value = BUILDamt
        fillList()
    End Sub

    Private Sub fillList()
        Loadbuild(bldfile, buildendi, buildln)
        buildList.Items.Clear()
        For n As Integer = 1 To buildendi
            Dim item As New ListViewItem(Trim(PartBuild0(n).partnum0))
            item.SubItems.Add(Trim(PartBuild0(n).catalogNum0))
            item.SubItems.Add(Trim(PartBuild0(n).partname0))
            item.SubItems.Add(Trim(PartBuild0(n).PartQty0))
            ' Loadbuild marks a line whose part has gone from the main file with a *.
            If Mid(PartBuild0(n).partname0, 1, 1) = "*" Then item.ForeColor = Color.Red
            buildList.Items.Add(item)
        Next
    End Sub

    Private Sub addBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles addBut.Click
        Me.Close()
    End Sub

    Private Sub removeBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles removeBut.Click
        If buildList.SelectedIndices.Count = 0 Then MsgBox("A Reccord Was Not Selected") : Exit Sub
        Dim n As Integer = buildList.SelectedIndices(0) + 1
        Buildrec0 = PartBuild0(n)
        Buildrec0.partnum0 = Space(15)
        buildFileNum = CInt(Val(PartBuild0(n).recBnum0))
        saveone(bldfile, 0, buildFileNum, 12, buildln)
        fillList()
    End Sub

    Private Sub printBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles printBut.Click
        BUILDamt = amountBox.Value
        landPort = 0
        doctype = 26
        listForm.printtype()
        Activate()
    End Sub

    Private Sub exitBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles exitBut.Click
        buildtag = 0
        Me.Close()
    End Sub
End Class
End Namespace
