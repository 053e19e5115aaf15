Imports System.IO

Namespace pricebook
''' <summary>
''' The documents of a part (partrec0): copies of files kept under the stock file's documents
''' folder, listed in its .Pbd file, one Docrec0 record each (the part's record number and the
''' file's name). The caller puts the part in listNameLabel. Adding the first document or deleting
''' the last one sets partrec0.Documents0, which is saved with a stored part.
''' </summary>
Public Class docmanform
    Inherits System.Windows.Forms.Form

    Public Structure docrec
        <VBFixedString(5)> Dim partrecnum0 As String
        <VBFixedString(95)> Dim docname0 As String
    End Structure
    Public Docrec0 As docrec
    Private Const docln As Integer = 100

    Friend WithEvents listNameLabel As System.Windows.Forms.Label
    Friend WithEvents docList As System.Windows.Forms.ListBox
    Friend WithEvents addBut As System.Windows.Forms.Button
    Friend WithEvents openBut As System.Windows.Forms.Button
    Friend WithEvents deleteBut As System.Windows.Forms.Button
    Friend WithEvents exitBut As System.Windows.Forms.Button
    Private slots As New List(Of Integer)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.listNameLabel = New System.Windows.Forms.Label()
        Me.docList = New System.Windows.Forms.ListBox()
        Me.addBut = New System.Windows.Forms.Button()
        Me.openBut = New System.Windows.Forms.Button()
        Me.deleteBut = New System.Windows.Forms.Button()
        Me.exitBut = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.listNameLabel.Location = New System.Drawing.Point(12, 9)
        Me.listNameLabel.Size = New System.Drawing.Size(400, 20)
        Me.docList.Location = New System.Drawing.Point(12, 34)
        Me.docList.Size = New System.Drawing.Size(400, 220)
        Dim x As Integer = 12
        For Each b As System.Windows.Forms.Button In New System.Windows.Forms.Button() {Me.addBut, Me.openBut, Me.deleteBut, Me.exitBut}
            b.Location = New System.Drawing.Point(x, 262)
            b.Size = New System.Drawing.Size(92, 28)
            x += 102
        Next
        Me.addBut.Text = "&Add"
        Me.openBut.Text = "&Open"
        Me.deleteBut.Text = "&Delete"
        Me.exitBut.Text = "E&xit"
        Me.exitBut.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton = Me.exitBut
        Me.ClientSize = New System.Drawing.Size(424, 300)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.listNameLabel, Me.docList, Me.addBut, Me.openBut, Me.deleteBut, Me.exitBut})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Documents"
        Me.ResumeLayout(False)
    End Sub

    Private ReadOnly Property IndexFile As String
        Get
            Return FILENAME & ".Pbd"
        End Get
    End Property

    Private ReadOnly Property Folder As String
        Get
            Return NetPath & "documents\" & FILENAME & "\"
        End Get
    End Property

    Private Sub docmanform_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        fillList()
    End Sub

    ''' <summary>Lists the part's records of the index; slots keeps each one's record number.</summary>
    Private Sub fillList()
        docList.Items.Clear()
        slots.Clear()
        If Not File.Exists(NetPath & IndexFile) Then Exit Sub
        FileOpen(1, NetPath & IndexFile, OpenMode.Random, OpenAccess.Default, OpenShare.LockReadWrite, docln)
        For n As Integer = 1 To CInt(LOF(1) \ docln)
            FileGet(1, Docrec0, n)
            If Val(Docrec0.partrecnum0) = Val(partrec0.recordNum0) And Trim(Docrec0.docname0) <> "" Then
                docList.Items.Add(Trim(Docrec0.docname0))
                slots.Add(n)
            End If
        Next
        FileClose(1)
    End Sub

    Private Sub addBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles addBut.Click
        Using dialog As New OpenFileDialog()
            If dialog.ShowDialog() <> DialogResult.OK Then Exit Sub
            Directory.CreateDirectory(Folder)
            Dim name As String = Path.GetFileName(dialog.FileName)
            File.Copy(dialog.FileName, Folder & name, True)
            ' A blank record of the index is used again before the file grows.
            Dim slot As Integer = 0
            Dim count As Integer = 0
            If File.Exists(NetPath & IndexFile) Then
                FileOpen(1, NetPath & IndexFile, OpenMode.Random, OpenAccess.Default, OpenShare.LockReadWrite, docln)
                count = CInt(LOF(1) \ docln)
                For n As Integer = 1 To count
                    FileGet(1, Docrec0, n)
                    If Trim(Docrec0.docname0) = "" Then slot = n : Exit For
                Next
                FileClose(1)
            End If
            If slot = 0 Then slot = count + 1
            Docrec0.partrecnum0 = Val(partrec0.recordNum0).ToString.PadRight(5)
            Docrec0.docname0 = name.PadRight(95)
            saveone(IndexFile, 0, slot, 16, docln)
        End Using
        setDocuments()
    End Sub

    Private Sub openBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles openBut.Click, docList.DoubleClick
        If docList.SelectedIndex < 0 Then Exit Sub
        Process.Start(Folder & docList.Text)
    End Sub

    Private Sub deleteBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles deleteBut.Click
        If docList.SelectedIndex < 0 Then Exit Sub
        If MsgBox("Delete " & docList.Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        If File.Exists(Folder & docList.Text) Then File.Delete(Folder & docList.Text)
        Docrec0.partrecnum0 = Space(5)
        Docrec0.docname0 = Space(95)
        saveone(IndexFile, 0, slots(docList.SelectedIndex), 16, docln)
        setDocuments()
    End Sub

    ''' <summary>
    ''' Lists the documents again and flags the part as having some or none; a stored part (partnew
    ''' 0) is saved with the flag.
    ''' </summary>
    Private Sub setDocuments()
        fillList()
        partrec0.Documents0 = If(docList.Items.Count > 0, "1", "0")
        If partnew = 0 And Val(partrec0.recordNum0) > 0 Then saveone(FILENAME & ".Pbr", 0, CInt(Val(partrec0.recordNum0)), 1, 448)
    End Sub

    Private Sub exitBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles exitBut.Click
        Me.Close()
    End Sub
End Class
End Namespace
