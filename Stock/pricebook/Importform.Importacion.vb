Imports System.IO

Namespace pricebook
Partial Public Class Importform
    Inherits System.Windows.Forms.Form

    ''' <summary>Shows the fields that Loadimportfields read from the import file's first line.</summary>
    Sub resetlistall()
        Dim count As Integer = 0
        If fieldlist IsNot Nothing Then count = Math.Max(0, Math.Min(CInt(Val(FieldsBox.Text)), fieldlist.GetUpperBound(0)))
        fieldsList.VirtualListSize = count
        fieldsList.Refresh()
    End Sub

    ''' <summary>
    ''' Takes the saved import settings (.pbi) picked from the list, as FindBut offered them; Enter
    ''' in the list comes here too, with e Nothing.
    ''' </summary>
    Private Sub FileListBox_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles fileListBox1.MouseDoubleClick
        fileListBox1.Visible = False
        mainpanel.Enabled = True
        If fileListBox1.SelectedIndex < 0 Then Exit Sub
        Dim name As String = Trim(fileListBox1.Text)
        bwNameBox.Text = Mid(name, 1, Len(name) - 4)
        loadone(name, 0, 1, 14, importLN)
        loadsettings()
        bwNameBox.Focus()
    End Sub

    Private Sub BrowseBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BrowseBut.Click
        OpenFileDialog1.FileName = Trim(FromFileBox.Text)
        OpenFileDialog1.Filter = "Delimited text|*.csv;*.txt|All files|*.*"
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then FromFileBox.Text = OpenFileDialog1.FileName
    End Sub

    ''' <summary>
    ''' Makes the stock file named in bwNameBox from the import file: a part record for each row
    ''' with a part number (MakeImportrec maps the columns) and blank sales records for the three
    ''' tax years, as a new stock file gets them.
    ''' </summary>
    Private Sub ImportBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImportBut.Click
        PartBox.Focus()
        If Trim(bwNameBox.Text) = "" Then Beep() : MsgBox("A Stock File Name has not been entered", MsgBoxStyle.Critical) : Exit Sub
        If Val(FieldsBox.Text) < 1 Then Beep() : MsgBox("Number of fields has not been entered", MsgBoxStyle.Critical) : Exit Sub
        If Trim(FromFileBox.Text) = "" Then Beep() : MsgBox("A file to import has not been Selected", MsgBoxStyle.Critical) : Exit Sub
        Dim stockname As String = BCaseF(UCase(Trim(bwNameBox.Text)), 0, 0)
        If File.Exists(NetPath & stockname & ".Pbr") Then
            If MsgBox("The " & stockname & " stock file is already there, the import writes over it!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, " IMPORT ") = MsgBoxResult.Cancel Then Exit Sub
        End If
        FILENAME = stockname
        clearsales()
        Dim delimit As Integer
        If TabOpt.Checked = True Then delimit = 9 Else delimit = 44
        Dim records As Integer = 0
        Me.Cursor = Cursors.WaitCursor
        Loadimportdata(Trim(FromFileBox.Text), FILENAME & ".Pbr", records, CInt(Val(FieldsBox.Text)), delimit)
        Me.Cursor = Cursors.Default
        If records > 0 Then records -= 1
        countbox.Text = records.ToString
        FILENAME = ""
        MsgBox(records.ToString & " parts were imported into " & stockname, MsgBoxStyle.Information, " IMPORT ")
    End Sub
End Class
End Namespace
