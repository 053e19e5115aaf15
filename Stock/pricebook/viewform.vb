Namespace pricebook
''' <summary>
''' The print preview of the reports (listForm.printtype's action 5): it shows listForm's
''' PrintDocument1 from its first page. It also draws the sales graphs that the preview, the
''' printer and the export ask for by doctype: the three tax years' monthly sales of a file or of
''' the listed parts (YYgraphTot), of one part (partgraph), and each category's year (YYgraphCatTot),
''' from the totals that the caller loaded into salearay0.
''' </summary>
Public Class viewform
    Inherits System.Windows.Forms.Form

    Friend WithEvents previewControl As System.Windows.Forms.PrintPreviewControl
    Friend WithEvents closeBut As System.Windows.Forms.Button
    Private ReadOnly yearColors() As Color = {Color.SteelBlue, Color.SeaGreen, Color.Goldenrod}

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.previewControl = New System.Windows.Forms.PrintPreviewControl()
        Me.closeBut = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.previewControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.previewControl.Zoom = 0.75
        Me.closeBut.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.closeBut.Text = "&Close"
        Me.closeBut.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton = Me.closeBut
        Me.ClientSize = New System.Drawing.Size(700, 760)
        Me.Controls.Add(Me.previewControl)
        Me.Controls.Add(Me.closeBut)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Print Preview"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>Starts the report again from its first page, as the print does.</summary>
    Private Sub viewform_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        J = 0 : I = 0 : pageNum = 1 : stkShow = 0
        temptot = 0 : negtot = 0 : postot = 0 : tot = 0 : subtot = 0 : Gtot = 0
        alinex = Val(CompSetup0.LEFTaline0) * 3.935
        aliney = Val(CompSetup0.TOPaline0) * 3.935
        previewControl.Document = listForm.PrintDocument1
        previewControl.InvalidatePreview()
    End Sub

    Private Sub closeBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles closeBut.Click
        Me.Close()
    End Sub

    ''' <summary>The monthly sales of the three tax years in salearay0(0 to 2), months 1 to 12.</summary>
    Public Sub YYgraphTot(ByVal e As Object)
        Dim title As String = "Monthly sales of the listed parts"
        If doctype = 20 Then title = "Monthly sales of the '" & FILENAME & "' file"
        MonthGraph(e, title)
    End Sub

    ''' <summary>One part's monthly sales of the three tax years, in salearay0(0 to 2).</summary>
    Public Sub partgraph(ByVal e As Object)
        MonthGraph(e, "Monthly sales of " & Trim(partrec0.partnum0) & " " & Trim(partrec0.partname0))
    End Sub

    ''' <summary>
    ''' Each category's sales over the year: category c of the year y back stands in
    ''' salearay0(c + 50 * y), month 0. Categories with no sales in any of the years are left out.
    ''' </summary>
    Public Sub YYgraphCatTot(ByVal e As Object)
        Dim labels As New List(Of String)
        Dim values As New List(Of Decimal())
        For c As Integer = 1 To 50
            Dim v() As Decimal = {salearay0(c).salemonth0(0).sold, salearay0(c + 50).salemonth0(0).sold, salearay0(c + 100).salemonth0(0).sold}
            If v(0) <> 0 Or v(1) <> 0 Or v(2) <> 0 Then
                labels.Add(Trim(cat0(c + 100).catnam0))
                values.Add(v)
            End If
        Next
        BarGraph(e, "Yearly sales by category", labels, values)
    End Sub

    Private Sub MonthGraph(ByVal e As Object, ByVal title As String)
        Dim labels As New List(Of String)
        Dim values As New List(Of Decimal())
        For m As Integer = 1 To 12
            labels.Add(MonthName(m))
            values.Add(New Decimal() {salearay0(0).salemonth0(m).sold, salearay0(1).salemonth0(m).sold, salearay0(2).salemonth0(m).sold})
        Next
        BarGraph(e, title, labels, values)
    End Sub

    ''' <summary>
    ''' A bar for each year of each row, scaled to the largest value, with the years' colours named
    ''' at the top. The graph is one page, so it ends the document (pageNum 0).
    ''' </summary>
    Private Sub BarGraph(ByVal e As Object, ByVal title As String, ByVal labels As List(Of String), ByVal values As List(Of Decimal()))
        listForm.PrintTopBox(e, title, 0)
        PFontName = "Arial" : PFontSize = 8 : PFontBold = False : PFontItalic = False
        PForeColor = Color.Black : PDrawWidth = 0.5
        Dim top As Single = 75
        For y As Integer = 0 To 2
            PFillColor = yearColors(y)
            PrintRectangle(e, 200 + y * 170, top, 12, 12, 0, 0)
            PrintText(e, "Tax year " & Trim(Str(Val(taxyear) - y)), 218 + y * 170, top, True)
        Next
        top += 30
        Dim max As Decimal = 0
        For Each v As Decimal() In values
            For Each x As Decimal In v
                If x > max Then max = x
            Next
        Next
        If max = 0 Then max = 1
        Dim rowHeight As Single = Math.Min(60, 900 / Math.Max(1, labels.Count))
        Dim barHeight As Single = (rowHeight - 6) / 3
        Dim graphTop As Single = top
        For n As Integer = 0 To labels.Count - 1
            PrintText(e, labels(n), 15, top + rowHeight / 2 - 8, True)
            For y As Integer = 0 To 2
                Dim width As Single = CSng(Math.Max(values(n)(y), 0) / max * 450)
                PFillColor = yearColors(y)
                If width > 0 Then PrintRectangle(e, 170, top + y * barHeight, width, barHeight - 1, 0, 0)
                If barHeight >= 12 Then PrintText(e, cy & Format(values(n)(y), "0.00"), 175 + width, top + y * barHeight, True)
            Next
            top += rowHeight
        Next
        PDrawWidth = 1
        PrintLine(e, 170, graphTop, 170, top)
        pageNum = 0
    End Sub
End Class
End Namespace
