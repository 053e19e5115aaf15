Namespace pricebook
''' <summary>
''' The print dialog of the reports. The caller shows one panel and reads the answer from the shared
''' values: PrintPanel puts the action in K (0 close, 1 print, 2 printer setup, 3 export, 4 start
''' again from page 1, 5 preview); formatPanel the export format in I (1 DOC, 2 JPG, 3 PDF, 4 HTML,
''' 5 XLS, 0 none); resetPanel asks which counts a stock reset clears (stkCk, backorderCk,
''' OnorderCk) and leaves CNT at 0 when it is cancelled. Every panel is hidden again on closing.
''' </summary>
Public Class utilform
    Inherits System.Windows.Forms.Form

    Friend WithEvents PrintPanel As System.Windows.Forms.Panel
    Friend WithEvents formatPanel As System.Windows.Forms.Panel
    Friend WithEvents resetPanel As System.Windows.Forms.Panel
    Friend WithEvents stkCk As System.Windows.Forms.CheckBox
    Friend WithEvents backorderCk As System.Windows.Forms.CheckBox
    Friend WithEvents OnorderCk As System.Windows.Forms.CheckBox
    Private resetOk As Boolean

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.PrintPanel = New System.Windows.Forms.Panel()
        Me.formatPanel = New System.Windows.Forms.Panel()
        Me.resetPanel = New System.Windows.Forms.Panel()
        Me.stkCk = New System.Windows.Forms.CheckBox()
        Me.backorderCk = New System.Windows.Forms.CheckBox()
        Me.OnorderCk = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        For Each p As System.Windows.Forms.Panel In New System.Windows.Forms.Panel() {Me.PrintPanel, Me.formatPanel, Me.resetPanel}
            p.Dock = System.Windows.Forms.DockStyle.Fill
            p.Visible = False
        Next
        AddButtons(Me.PrintPanel, New String() {"&Print", "Printer &Setup", "&Export", "&Reset Page", "Pre&view", "&Close"}, New Integer() {1, 2, 3, 4, 5, 0}, AddressOf PrintAction)
        AddButtons(Me.formatPanel, New String() {"&DOC", "&JPG", "&PDF", "&HTML", "&XLS", "&Cancel"}, New Integer() {1, 2, 3, 4, 5, 0}, AddressOf FormatChosen)
        Me.stkCk.Text = "Clear Stock"
        Me.backorderCk.Text = "Clear Back Orders"
        Me.OnorderCk.Text = "Clear On Order"
        Dim y As Integer = 12
        For Each c As System.Windows.Forms.CheckBox In New System.Windows.Forms.CheckBox() {Me.stkCk, Me.backorderCk, Me.OnorderCk}
            c.Checked = True
            c.Location = New System.Drawing.Point(20, y)
            c.Size = New System.Drawing.Size(160, 22)
            Me.resetPanel.Controls.Add(c)
            y += 28
        Next
        AddButtons(Me.resetPanel, New String() {"&OK", "&Cancel"}, New Integer() {1, 0}, AddressOf ResetChosen, y)
        Me.ClientSize = New System.Drawing.Size(200, 250)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.PrintPanel, Me.formatPanel, Me.resetPanel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Print"
        Me.ResumeLayout(False)
    End Sub

    Private Sub AddButtons(ByVal panel As System.Windows.Forms.Panel, ByVal captions() As String, ByVal values() As Integer, ByVal handler As EventHandler, Optional ByVal top As Integer = 12)
        For n As Integer = 0 To captions.Length - 1
            Dim b As New System.Windows.Forms.Button()
            b.Text = captions(n)
            b.Tag = values(n)
            b.Location = New System.Drawing.Point(40, top + n * 36)
            b.Size = New System.Drawing.Size(120, 30)
            AddHandler b.Click, handler
            panel.Controls.Add(b)
        Next
    End Sub

    Private Sub PrintAction(ByVal sender As Object, ByVal e As EventArgs)
        K = CInt(sender.Tag)
        Me.Close()
    End Sub

    Private Sub FormatChosen(ByVal sender As Object, ByVal e As EventArgs)
        I = CInt(sender.Tag)
        Me.Close()
    End Sub

    Private Sub ResetChosen(ByVal sender As Object, ByVal e As EventArgs)
        resetOk = CInt(sender.Tag) = 1
        Me.Close()
    End Sub

    Private Sub utilform_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If resetPanel.Visible And Not resetOk Then CNT = 0
        resetOk = False
        PrintPanel.Visible = False
        formatPanel.Visible = False
        resetPanel.Visible = False
    End Sub
End Class
End Namespace
