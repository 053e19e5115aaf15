' This form is the stock price book's start window. On load it reads the shared utility settings,
' sets the active company's data path and name, loads this computer's setup files, fills the group
' combo boxes and the list of .pbr stock files, and may ask for a PIN. The main, copy and setup
' panels all fill the form, and the button handlers show one of them at a time. The shared
' FILENAME holds the stock file now in memory, so picking the same file again skips the reload.
' Loading a file also creates this tax year's .Pbs sales file if it is not there yet.
Option Strict Off
Option Explicit On
Imports System.IO
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileSystem
Imports EaseWinControl
Imports RareFind.DigitalDocumentCreation
Namespace pricebook
Partial Public Class priceform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Setup view, shown by setupBut_Click and hidden whenever the main or copy view is chosen.
    ''' </summary>
    Friend WithEvents asetupPanel As System.Windows.Forms.Panel
    Friend WithEvents BarcodeCk As System.Windows.Forms.CheckBox
    Friend WithEvents alineleftbox As System.Windows.Forms.TextBox
    Friend WithEvents alinetopbox As System.Windows.Forms.TextBox
    Friend WithEvents noteBox2 As System.Windows.Forms.TextBox
    Friend WithEvents fileNameLabel As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents soundCk As System.Windows.Forms.CheckBox
    Friend WithEvents botdatepan As System.Windows.Forms.Label
    ''' <summary>
    ''' Main view holding the stock file list. It is disabled while the new-file overlay is open.
    ''' </summary>
    Friend WithEvents amainpanel As System.Windows.Forms.Panel
    Friend WithEvents buttonPanel As System.Windows.Forms.Panel
    ''' <summary>
    ''' Copy view, shown by ageBut_Click with a taller file list.
    ''' </summary>
    Friend WithEvents acopypanel As System.Windows.Forms.Panel
    ''' <summary>
    ''' Overlay that floats above the main view. While it is open, buttonPanel and amainpanel are
    ''' disabled until newexitbut_Click enables them again.
    ''' </summary>
    Friend WithEvents newfilepanel As System.Windows.Forms.Panel
    Friend WithEvents newOkBut As System.Windows.Forms.Button
    Friend WithEvents newlabel As System.Windows.Forms.Label
    Friend WithEvents renameBut As System.Windows.Forms.Button
    ''' <summary>
    ''' Re-enabled each time the form becomes visible.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' Checked every time the setup view opens, so that view always starts on this option.
    ''' </summary>
    Friend WithEvents OPT0 As System.Windows.Forms.RadioButton
    Friend WithEvents quantityCk As System.Windows.Forms.CheckBox
    Friend WithEvents loadnote As System.Windows.Forms.Label

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The load order matters: Util.fil must be read before the company path is set, and the path
    ''' must be set before any per-company file is loaded or listed.
    ''' </summary>
    Private Sub priceform_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Only a warning; loading goes on even on a narrow screen.
        If Screen.PrimaryScreen.WorkingArea.Size.Width < 1000 Then
            MsgBox("Screen Size is set too Small For Bizz Wizz!  Minimum size is 1024 x 768 Pixels", MsgBoxStyle.SystemModal + MsgBoxStyle.Information)
        End If

        ' The file list sits over the main view at height 315. mainbut_Click puts this height
        ' back, and the copy view makes it 418.
        fileListBx1.Location = New Point(16, 130)
        fileListBx1.Height = 315
        fileListBx1.BringToFront()

        Me.Height = 665
        Me.Width = 726

        loadnote.BringToFront()
        loadnote.Top = 200
        loadnote.Left = 195
        amainpanel.Visible = True
        acopypanel.Visible = False
        asetupPanel.Visible = False
        ' All three panels are docked to fill the same area, so Visible alone decides which one
        ' shows.
        amainpanel.Dock = System.Windows.Forms.DockStyle.Fill
        asetupPanel.Dock = System.Windows.Forms.DockStyle.Fill
        acopypanel.Dock = System.Windows.Forms.DockStyle.Fill

        LoadNoPath("Util.fil", 0, 1, 2, utln)

        computer = Trim(Utilfile0.ComputerNum0)

        ' tagCompany makes the company path and name get set only once, even if the form loads
        ' again. A CompanyNum0 of "3" selects Bpath30 and Bname30. A value outside 1 to 10 leaves
        ' NetPath and bizName as they were.
        If tagCompany = 0 Then

            If Val(Utilfile0.CompanyNum0) = 1 Then LoadNetPath(Trim(Utilfile0.Bpath10)) : bizName = Trim(Utilfile0.Bname10)
            If Val(Utilfile0.CompanyNum0) = 2 Then LoadNetPath(Trim(Utilfile0.Bpath20)) : bizName = Trim(Utilfile0.Bname20)
            If Val(Utilfile0.CompanyNum0) = 3 Then LoadNetPath(Trim(Utilfile0.Bpath30)) : bizName = Trim(Utilfile0.Bname30)
            If Val(Utilfile0.CompanyNum0) = 4 Then LoadNetPath(Trim(Utilfile0.Bpath40)) : bizName = Trim(Utilfile0.Bname40)
            If Val(Utilfile0.CompanyNum0) = 5 Then LoadNetPath(Trim(Utilfile0.Bpath50)) : bizName = Trim(Utilfile0.Bname50)
            If Val(Utilfile0.CompanyNum0) = 6 Then LoadNetPath(Trim(Utilfile0.Bpath60)) : bizName = Trim(Utilfile0.Bname60)
            If Val(Utilfile0.CompanyNum0) = 7 Then LoadNetPath(Trim(Utilfile0.Bpath70)) : bizName = Trim(Utilfile0.Bname70)
            If Val(Utilfile0.CompanyNum0) = 8 Then LoadNetPath(Trim(Utilfile0.Bpath80)) : bizName = Trim(Utilfile0.Bname80)
            If Val(Utilfile0.CompanyNum0) = 9 Then LoadNetPath(Trim(Utilfile0.Bpath90)) : bizName = Trim(Utilfile0.Bname90)
            If Val(Utilfile0.CompanyNum0) = 10 Then LoadNetPath(Trim(Utilfile0.Bpath100)) : bizName = Trim(Utilfile0.Bname100)
            tagCompany = 1
        End If

        ' A zero memo company falls back to the current company. For example, CompanyNum0 "4" with
        ' memo "0" makes the memo value "4" in memory, and memoPath becomes Bpath40.
        If Val(Utilfile0.memoCompanyNum0) = 0 Then Utilfile0.memoCompanyNum0 = Utilfile0.CompanyNum0
        If Val(Utilfile0.memoCompanyNum0) = 1 Then memoPath = Trim(Utilfile0.Bpath10)
        If Val(Utilfile0.memoCompanyNum0) = 2 Then memoPath = Trim(Utilfile0.Bpath20)
        If Val(Utilfile0.memoCompanyNum0) = 3 Then memoPath = Trim(Utilfile0.Bpath30)
        If Val(Utilfile0.memoCompanyNum0) = 4 Then memoPath = Trim(Utilfile0.Bpath40)
        If Val(Utilfile0.memoCompanyNum0) = 5 Then memoPath = Trim(Utilfile0.Bpath50)
        If Val(Utilfile0.memoCompanyNum0) = 6 Then memoPath = Trim(Utilfile0.Bpath60)
        If Val(Utilfile0.memoCompanyNum0) = 7 Then memoPath = Trim(Utilfile0.Bpath70)
        If Val(Utilfile0.memoCompanyNum0) = 8 Then memoPath = Trim(Utilfile0.Bpath80)
        If Val(Utilfile0.memoCompanyNum0) = 9 Then memoPath = Trim(Utilfile0.Bpath90)
        If Val(Utilfile0.memoCompanyNum0) = 10 Then memoPath = Trim(Utilfile0.Bpath100)


        Me.Text = CurDir() & "\ Stock - " & bizName
        LOADHEAD()


        ' Each computer has its own PIN setup file, named from its number; computer "2" reads
        ' pinSetup2.fil.
        loadone("pinSetup" & computer & ".fil", 0, 1, 26, pinsetupln)
        loadone("AllSetup.fil", 0, 1, 6, SUln)

        ' Val turns any non-numeric text into 0, so these boxes are checked only for a non-zero
        ' number.
        If Val(AllSetup0.chDatePrice0) = 0 Then chDatePriceCk.Checked = False Else chDatePriceCk.Checked = True

        If Val(AllSetup0.chDateQTY0) = 0 Then chDateQTYCk.Checked = False Else chDateQTYCk.Checked = True

        ' These two are compared with the exact text "0" instead of Val, so any other text, blank
        ' included, checks the box.
        If AllSetup0.nonStockList0 = "0" Then nonStockCk.Checked = False Else nonStockCk.Checked = True
        If AllSetup0.notheldList0 = "0" Then notheldCk.Checked = False Else notheldCk.Checked = True

        ' A blank serial, or one starting with Chr(0), is replaced by "Trial" before its first
        ' three characters are passed on.
        If Trim(Utilfile0.serialNum0) = "" Or Mid(Utilfile0.serialNum0, 1, 1) = Chr(0) Then Utilfile0.serialNum0 = "Trial"
        PUP(Mid(Utilfile0.serialNum0, 1, 3), " ", 4)

        LOADcatFile("catnames.fil", 150, 2, catln)
        LOADFile("partgroup.fil", 0, 5, pgroupln)
        For I = 1 To 99
            partInputForm.groupComboBox.Items.Add(Mid(pgroup0(I).groupname0 & Space(20), 1, 20))
            groupComboBox.Items.Add(Mid(pgroup0(I).groupname0 & Space(20), 1, 20))
            optGrpCombo.Items.Add(Mid(pgroup0(I).groupname0 & Space(20), 1, 20))
            GroupTOCombo.Items.Add(Mid(pgroup0(I).groupname0 & Space(20), 1, 20))
            groupForm.GroupTOCombo2.Items.Add(Mid(pgroup0(I).groupname0 & Space(20), 1, 20))
        Next I

        ' This computer's stock setup file is used if it exists. If not, the shared StkSetup.fil
        ' is loaded and saved under this computer's name, so the next start finds it.
        Dim file1 As New FileInfo(NetPath & "StkSetup" & computer & ".fil")
        If Not file1.Exists Then
            MsgBox("Starting new settings file Please check Setups", MsgBoxStyle.SystemModal)
            loadone("StkSetup.fil", 0, 1, 7, compsetupln)
            saveone("StkSetup" & computer & ".fil", 0, 1, 7, compsetupln)
            file1 = Nothing
        Else
            loadone("StkSetup" & computer & ".fil", 0, 1, 7, compsetupln)
        End If

        FillList(fileListBx1, NetPath, "*.pbr")
        ' The form is shown before the PIN dialog so the dialog opens over a visible window.
        Me.Show()

        ' The value 6 tells the dialog which PIN is asked for. If password is still 0 afterwards,
        ' End stops the whole application.
        If Val(pinSetup0.pinPrice0) <> 0 Then
            PasswordForm.Label2.Text = "Bizz Wizz Stock Book Pin"
            password = 6
            PasswordForm.ShowDialog()
            If password = 0 Then End
        End If

        Me.Activate()
        BringToFront()

        ' The group combo and its label follow the checkbox state set at design time.
        If groupCk.Checked = True Then
            groupComboBox.Enabled = True
            Label16.Enabled = True
        Else
            groupComboBox.Enabled = False
            Label16.Enabled = False
        End If

        If optGrpCk.Checked = True Then
            optGrpCombo.Enabled = True
        Else
            optGrpCombo.Enabled = False
        End If

        If CompSetup0.showHkey0 = "1" Then
            hotkeyCk.Checked = True
        Else
            hotkeyCk.Checked = False
        End If
        FillList(Me.FiletoBox1, NetPath, "*.pbr")

        'LOAD customer names for ship to or bill to select used everywere
        Loadcust("Snamedata.bw3", custendi, custln)
        ' The customer pointer restarts at the first record after the customer names are loaded.
        custnum = 1

        ' Thirteen elements, indices 0 to 12, so months 1 to 12 can be used directly as indices.
        ReDim salefileRec0.salesmonth0(12)
        ' While the mode is One, SetSelected(0) leaves only the first item selected. The mode then
        ' goes back to MultiExtended so several files can be picked.
        fileListBx1.SelectionMode = SelectionMode.One
        ' This check skips the preselection on an empty list, where SetSelected(0) would throw.
        If amainpanel.Enabled = True And amainpanel.Visible = True And fileListBx1.Items.Count > 0 Then
            fileListBx1.Focus()
            fileListBx1.SetSelected(0, True)
        End If
        fileListBx1.SelectionMode = SelectionMode.MultiExtended

    End Sub

    ''' <summary>
    ''' This also runs when the form comes back after Hide, for example after listForm was opened.
    ''' It clears the running arrays and totals so the next sums start from zero.
    ''' </summary>
    Private Sub priceform_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Me.Visible = False Then Exit Sub

        loaddate()
        botdatepan.Text = Format(Now, "Long Date")
        ReDim fname(0) : ReDim stk(0) : ReDim Held(0) : ReDim fname(0) : ReDim cost(0) : ReDim cost2(0) : ReDim cost3(0)
        ReDim exsold(0) : ReDim exsold2(0) : ReDim exsold3(0)
        costtot = 0 : exsoldtot = 0 : costtot2 = 0 : exsoldtot2 = 0 : costtot3 = 0 : exsoldtot3 = 0
        fileListBx1.Focus()
        Timer1.Enabled = True
        BringToFront()
    End Sub

    Private Sub AddStockBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim partpath As String
        Dim CheckFile As FileInfo

        fileListBx1.Focus()

        ' When a stock-change PIN is set, the dialog runs with code 16, and a password still 0
        ' afterwards cancels the action.
        If Val(pinSetup0.pinChangeSk0) <> 0 Then
            PasswordForm.Label2.Text = "Stock Change Pin"
            password = 16
            PasswordForm.ShowDialog()
            Me.Activate()

            BringToFront()
            If password = 0 Then Exit Sub
        End If
        ' Only one file may be opened. Multi-select is meant for the copy view.
        If fileListBx1.SelectedItems.Count > 1 Then
            MsgBox("More than One stock file was selected please select only One! ", MsgBoxStyle.Exclamation, "Selected File")
            Exit Sub
        End If

        If fileListBx1.SelectedIndex > -1 And Trim(fileListBx1.Text) <> "" Then
            partpath = Trim(fileListBx1.Text)

            ' The last four characters, the ".pbr" extension, are removed. For example,
            ' "Tools.pbr" becomes "Tools" before case handling.
            partpath = BCaseF(Mid(partpath, 1, Len(partpath) - 4), 0, 0)
            selectOpt = 2
            ' If the chosen file is already in memory, the list opens straight away without
            ' reading it again.
            If FILENAME = partpath Then
                listtype = 1
                listForm.Show()
                Hide()
            Else
                FILENAME = BCaseF(partpath, 0, 0)
                Cursor = Cursors.WaitCursor
                LOADpartFile(FILENAME & ".Pbr", partarayENDI, 448)
                CheckFile = New FileInfo(NetPath & FILENAME & taxyear & ".Pbs")

                ' A missing sales file for this tax year is created from the part file, so
                ' listForm always has one to work with.
                If Not CheckFile.Exists Then
                    MsgBox("Starting new sales file", MsgBoxStyle.Information)
                    resetsalesFile(FILENAME & ".Pbr", FILENAME & taxyear & ".Pbs", 0, 0, saleLn)
                End If
                CheckFile = Nothing

                listtype = 1
                listForm.Show()
                Cursor = Cursors.Default
                ' Hiding the form instead of closing it keeps its state. VisibleChanged resets the
                ' totals when the form shows again.
                Hide()
            End If

        Else
            MsgBox("No File was selected")
        End If
    End Sub

    Private Sub mainbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        amainpanel.Visible = True
        fileListBx1.Visible = True
        fileListBx1.Height = 315
        fileListBx1.Focus()
        acopypanel.Visible = False
        asetupPanel.Visible = False
        ' Clearing FILENAME makes the next open or setup reload the part file even if the same
        ' name is picked.
        FILENAME = ""
    End Sub

    Private Sub ageBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Val(pinSetup0.pinChangeSk0) <> 0 Then
            PasswordForm.Label2.Text = "Stock Change Pin"
            password = 16
            PasswordForm.ShowDialog()
            Me.Activate()

            BringToFront()
            If password = 0 Then Exit Sub
        End If
        acopypanel.Visible = True
        fileListBx1.Visible = True
        fileListBx1.Height = 418



        FiletoBox1.Refresh()
        amainpanel.Visible = False
        asetupPanel.Visible = False

    End Sub

    Private Sub setupBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim partpath As String
        Dim CheckFile As FileInfo

        ' The same PIN check, single-selection rule and load-if-changed logic as
        ' AddStockBut_Click, but this form stays on screen.
        If Val(pinSetup0.pinChangeSk0) <> 0 Then
            PasswordForm.Label2.Text = "Stock Change Pin"
            password = 16
            PasswordForm.ShowDialog()
            Me.Activate()

            BringToFront()
            If password = 0 Then Exit Sub
        End If

        If fileListBx1.SelectedItems.Count > 1 Then
            MsgBox("More than One stock file was selected please select only One! ", MsgBoxStyle.Exclamation, "Selected File")
            Exit Sub
        End If

        If fileListBx1.SelectedIndex > -1 And Trim(fileListBx1.Text) <> "" Then
            partpath = Trim(fileListBx1.Text)

            partpath = BCaseF(Mid(partpath, 1, Len(partpath) - 4), 0, 0)
            If FILENAME <> partpath Then
                FILENAME = BCaseF(partpath, 0, 0)
                Cursor = Cursors.WaitCursor
                LOADpartFile(FILENAME & ".Pbr", partarayENDI, 448)
                CheckFile = New FileInfo(NetPath & FILENAME & taxyear & ".Pbs")
                If Not CheckFile.Exists Then
                    MsgBox("Starting new sales file", MsgBoxStyle.Information)
                    resetsalesFile(FILENAME & ".Pbr", FILENAME & taxyear & ".Pbs", 0, 0, saleLn)
                End If
                CheckFile = Nothing
                Cursor = Cursors.Default
            End If
        Else
            MsgBox(" No Stock File was selected from list! ", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor

        ' Only usable records are copied into parttemp0. Blank ones, ones starting with Chr(0) and
        ' "[" are skipped, and 500 spare slots are added. For example, 10 records with 2 blank
        ' give temparayENDI = 8.
        ReDim parttemp0(partarayENDI + 500)
        temparayENDI = 0
        For I = 1 To partarayENDI
            If Trim(part0(I).partnum0) <> "" And Mid(Trim(part0(I).partnum0), 1, 1) <> Chr(0) And Trim(part0(I).partnum0) <> "[" Then
                temparayENDI = temparayENDI + 1
                parttemp0(temparayENDI) = part0(I)
            End If
        Next

        Cursor = Cursors.Default
        fileNameLabel.Text = FILENAME & ".Pbr  with" & Str(temparayENDI) & " record."
        ' The note for this stock file comes from its .Pbn file with the same base name.
        loadone(FILENAME & ".Pbn", 0, 1, 11, 40)
        noteBox2.Text = Trim(fileNote0.Note0)
        OPT0.Checked = True

        asetupPanel.Visible = True
        fileListBx1.Visible = False
        amainpanel.Visible = False
        acopypanel.Visible = False

        ' Each setup flag counts as on only when it is exactly "1".
        BarcodeCk.Checked = (CompSetup0.barcodechk0 = "1")
        quantityCk.Checked = (CompSetup0.NoAskQuantity0 = "1")
        soundCk.Checked = (CompSetup0.soundoff0 = "1")
        alinetopbox.Text = Trim(CompSetup0.TOPaline0)
        alineleftbox.Text = Trim(CompSetup0.LEFTaline0)
    End Sub

    Private Sub texitbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Exiting uses the same code as the main exit button.
        mainExitbut_Click(0, e)
    End Sub

    Private Sub Tminbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub tmaxbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The maximize button does not maximize. It puts back the fixed size set on load.
        Me.Height = 665
        Me.Width = 726

    End Sub

    Private Sub newFilebut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Val(pinSetup0.pinChangeSk0) <> 0 Then
            PasswordForm.Label2.Text = "Stock Change Pin"
            password = 16
            PasswordForm.ShowDialog()
            Me.Activate()

            BringToFront()
            If password = 0 Then Exit Sub
        End If
        ' The overlay is placed over the file list, and the controls behind it are disabled, so
        ' only the overlay can be used.
        newfilepanel.Top = 130
        newfilepanel.Left = 210
        newfilepanel.Visible = True
        buttonPanel.Enabled = False
        amainpanel.Enabled = False
        newfilepanel.BringToFront()
        newOkBut.Visible = True
        ' The same overlay is also used for renaming. Here the OK button shows and the rename
        ' button is hidden.
        renameBut.Visible = False
        newlabel.Text = "Start a new stock file"
    End Sub

    Private Sub newexitbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        newfilepanel.Visible = False
        buttonPanel.Enabled = True
        amainpanel.Enabled = True

        ' The setup panel is enabled again too, along with the two controls newFilebut_Click
        ' disabled.
        asetupPanel.Enabled = True
    End Sub


End Class
End Namespace
