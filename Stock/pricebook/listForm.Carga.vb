' Prepares the price list window when it loads. It places the designer buttons into the hotbut
' array and sizes and positions the window from the screen size and setup flags. It places the
' panels, sets the tax and search check boxes from company setup, and loads the hotkey definitions
' and button colours. Finally it labels the last four buttons from hotkey entries 161 to 164. The
' array must be filled and the hotkeys loaded before that captioning loop reads them.
Imports VB = Microsoft.VisualBasic
Namespace pricebook
Partial Public Class listForm
    Inherits System.Windows.Forms.Form

    Private Sub listForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Slots 1 to 40 hold b1 to b40 and slots 41 to 44 hold m1 to m4, so a slot number matches
        ' its button number and the captioning loop below reaches the m buttons.
        hotbut(1) = b1
        hotbut(2) = b2
        hotbut(3) = b3
        hotbut(4) = b4
        hotbut(5) = b5
        hotbut(6) = b6
        hotbut(7) = b7
        hotbut(8) = b8
        hotbut(9) = b9
        hotbut(10) = b10
        hotbut(11) = b11
        hotbut(12) = b12
        hotbut(13) = b13
        hotbut(14) = b14
        hotbut(15) = b15
        hotbut(16) = b16
        hotbut(17) = b17
        hotbut(18) = b18
        hotbut(19) = b19
        hotbut(20) = b20
        hotbut(21) = b21
        hotbut(22) = b22
        hotbut(23) = b23
        hotbut(24) = b24
        hotbut(25) = b25
        hotbut(26) = b26
        hotbut(27) = b27
        hotbut(28) = b28
        hotbut(29) = b29
        hotbut(30) = b30
        hotbut(31) = b31
        hotbut(32) = b32
        hotbut(33) = b33
        hotbut(34) = b34
        hotbut(35) = b35
        hotbut(36) = b36
        hotbut(37) = b37
        hotbut(38) = b38
        hotbut(39) = b39
        hotbut(40) = b40
        hotbut(41) = m1
        hotbut(42) = m2
        hotbut(43) = m3
        hotbut(44) = m4
        Me.Text = CurDir() & "\ " & "Stock - " & bizName
        ' Working areas at least 1400 pixels wide get a 1400 window width; narrower ones get 1024.
        If Screen.PrimaryScreen.WorkingArea.Size.Width >= 1400 Then wt = 1400 Else wt = 1024
        Hgt = Screen.PrimaryScreen.WorkingArea.Size.Height
        ' Centres a window of height Ht vertically; with Hgt 900 and Ht 700, topp is 100.
        topp = (Hgt - Ht) / 2

        ' On screens under 780 pixels high, centring is dropped and the window sits 5 pixels from
        ' the top.
        If Hgt < 780 Then topp = 5

        ' A value of "1" maximises the window. Otherwise Maxheight0 "1" stretches it to the screen
        ' height less 20 at top 5, and any other value uses the centred Ht height.
        If pinSetup0.MaxList0 = "1" Then
            WindowState = FormWindowState.Maximized


        Else
            If pinSetup0.Maxheight0 = "1" Then
                Me.Top = 5
                Me.Height = Hgt - 20
                Me.Width = wt
            Else
                Me.Top = topp
                Me.Height = Ht
                Me.Width = wt
            End If
        End If
        If pinSetup0.scrollbut0 = "1" Then
            scrollPanel.Visible = True
            openSBarBut.Visible = False
        End If

        picturePanel.Visible = False
        picturePanel.Top = 66
        picturePanel.Left = 706
        picturePanel.Height = 210
        picturePanel.Width = 245
        PrintPanel.Top = 45 : PrintPanel.Left = 180

        findPanel.Top = 112
        findPanel.Left = 257
        ' ckexit is held at 1 only while TaxCk is set from setup, then returned to 0.
        ckexit = 1
        If Val(CompSetup0.showExTax0) = 1 Then TaxCk.Checked = True Else TaxCk.Checked = False
        ckexit = 0
        ' The label widens by about 96 pixels per hidePrices0 step from 2 to 6. Values below 2,
        ' including non-numeric text that Val reads as 0, give 69. Any other value leaves the
        ' width unchanged.
        If Val(CompSetup0.hidePrices0) < 2 Then messageLabel.Width = 69
        If CompSetup0.hidePrices0 = "2" Then messageLabel.Width = 165
        If CompSetup0.hidePrices0 = "3" Then messageLabel.Width = 262
        If CompSetup0.hidePrices0 = "4" Then messageLabel.Width = 358
        If CompSetup0.hidePrices0 = "5" Then messageLabel.Width = 454
        If CompSetup0.hidePrices0 = "6" Then messageLabel.Width = 550

        If CompSetup0.findpnum0 = "1" Then partnumCk.Checked = True Else partnumCk.Checked = False
        If CompSetup0.findDes0 = "1" Then descripCk.Checked = True Else descripCk.Checked = False
        If CompSetup0.findCatalog0 = "1" Then catalogCk.Checked = True Else catalogCk.Checked = False
        If CompSetup0.findGroup0 = "1" Then groupCk.Checked = True Else groupCk.Checked = False
        If CompSetup0.findbin0 = "1" Then binCk.Checked = True Else binCk.Checked = False
        If CompSetup0.findNote0 = "1" Then noteCk.Checked = True Else noteCk.Checked = False

        Loadhotkeys("hotkeys.fil", 0, hotln)
        colorbut(0) = priceModule.RGB(32, 32, 32)

        colorbut(1) = System.Drawing.Color.DarkSeaGreen
        colorbut(2) = System.Drawing.Color.Blue
        colorbut(3) = System.Drawing.Color.LimeGreen
        colorbut(4) = System.Drawing.Color.DeepSkyBlue
        colorbut(5) = System.Drawing.Color.DarkGray
        colorbut(6) = System.Drawing.Color.Tomato
        colorbut(7) = System.Drawing.Color.MediumOrchid
        colorbut(8) = System.Drawing.Color.DarkOrange
        colorbut(9) = System.Drawing.Color.DeepPink


        ' i - 120 maps hotkey entries 161 to 164 onto slots 41 to 44; for example, entry 163
        ' captions hotbut(43), which is m3.
        For i = 161 To 164
            hotbut(i - 120).Text = Trim(hotkey0(i).caption0)
        Next
        ' When showHkey0 is "1", the hotkey button's click handler runs once, with 0 as sender and
        ' the load event arguments.
        If CompSetup0.showHkey0 = "1" Then hotkeyBut_Click(0, e)

    End Sub
End Class
End Namespace
