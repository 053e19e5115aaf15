' Builds and prints product labels. A product is found either by typing its barcode or through the
' MdBuscador search dialog. AsignarDataBindsBuscar then briefly binds hidden text boxes to the
' returned DataSets to copy the code, description, colour, size, currency symbol and IVA-adjusted
' price into the temp fields. apretarbuscar hands those fields to WriteTextToRichTextBox3, which
' lays out RichTextBoxEx3 with the logo and a Code 128 barcode from bar128. PrintDocument2 prints
' it on the printer in ComboBox1, using the paper and margins that papelcabecera applies before
' each setup, preview or print. The data folder, logo, paper index, printer index and gradient
' colours are read from and saved to ElriVo.xml by LeerDatos and GrabarDatos.
Imports BD.ABD
Imports System.Data.SqlClient
Imports Funcion.Funcion
Imports System.Drawing.Printing
Imports System.Xml
Imports System.IO

Namespace stock
Partial Public Class PamETISQL

    ''' <summary>
    ''' These header controls are declared As Object, so every property set on them in Skin is
    ''' late-bound: a misspelt member compiles and only fails when the form is constructed.
    ''' </summary>
    Private ImagenEncabezado As Object = New System.Windows.Forms.PictureBox
    Private btnMaximizar1 As Object = New System.Windows.Forms.PictureBox
    Private btnCerrar As Object = New System.Windows.Forms.PictureBox
    Private btnMinimizar As Object = New System.Windows.Forms.PictureBox
    Private btnMaximizar2 As Object = New System.Windows.Forms.PictureBox
    Private PanBtn As Object = New System.Windows.Forms.Panel
    Private lblNombre As Object = New System.Windows.Forms.Label
    Private PictureBox6 As Object = New System.Windows.Forms.PictureBox
    Private Linea1 As Object = New System.Windows.Forms.Label
    Private Linea2 As Object = New System.Windows.Forms.Label
    Private Linea3 As Object = New System.Windows.Forms.Label
    ''' <summary>
    ''' Names of the two gradient colours, written only by ColorChanged and saved by GrabarDatos
    ''' under the keys Color1 and Color2.
    ''' </summary>
    Dim Color1, Color2 As String
    Dim ser As BD.ABD
    Dim cnn As SqlClient.SqlConnection
    Dim dr As SqlClient.SqlDataReader
    Dim cmd As SqlClient.SqlCommand
    ''' <summary>
    ''' Filled by AsignarDataBindsBuscar from the last product lookup and read by apretarbuscar to
    ''' build the tag. tempPrecio is set to an empty string when the price cannot be computed, and
    ''' apretarbuscar stops on that.
    ''' </summary>
    Dim tempDescripcion, tempColor, tempTalle, tempPrecio, tempSimbolo, tempCodigo As String
    Dim sentFuncionETI As New Funcion.Funcion
    Dim ds As New DataSet
    ''' <summary>
    ''' Holds the DataSet that the hidden text boxes are currently bound to; each lookup disposes it
    ''' and replaces it.
    ''' </summary>
    Dim DsMover As New DataSet
    Public TipoCliente As String
    Public CodMoneda As String
    Public Prioridad As String

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
        ' Skin sizes its controls from Me.Size and configures TopLeftColor, BottomRightColor and
        ' cmdCerrar, so it has to run after InitializeComponent has set up the form and those
        ' controls.
        Skin()
        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' Draws a custom window frame in code: a stretched header image, a title label, 2-pixel dark
    ''' border lines on the left, right and bottom, and two tiny colour pickers that set the
    ''' background gradient. Positions are taken from the form size at this moment, and the anchors
    ''' keep them aligned when the form is later resized.
    ''' </summary>
    Sub Skin()
        ' Header images are loaded from the resources of the Madre type, so each resource name
        ' used below must exist there, with the same casing.
        Dim elRecursor As New Resources.ResourceManager(GetType(Madre))
        PanBtn.SuspendLayout()
        Me.SuspendLayout()
        ImagenEncabezado.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
        ImagenEncabezado.Cursor = Cursors.Default
        ImagenEncabezado.Image = CType(elRecursor.GetObject("ImagenEncabezado.Image"), System.Drawing.Image)
        ImagenEncabezado.Location = New System.Drawing.Point(0, 0)
        ImagenEncabezado.Name = "ImagenEncabezado"
        ' The header spans the full current width and is 19 pixels high; the close button and the
        ' button panel are placed against the right edge using the same width.
        ImagenEncabezado.Size = New System.Drawing.Size(Me.Size.Width, 19)
        ImagenEncabezado.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        ImagenEncabezado.TabIndex = 5
        ImagenEncabezado.TabStop = False
        btnMaximizar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnMaximizar1.Cursor = System.Windows.Forms.Cursors.Default
        btnMaximizar1.Image = CType(elRecursor.GetObject("btnMaximizar1.Image"), System.Drawing.Image)
        btnMaximizar1.Location = New System.Drawing.Point(18, 0)
        btnMaximizar1.Name = "btnMaximizar1"
        btnMaximizar1.Size = New System.Drawing.Size(19, 19)
        btnMaximizar1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        btnMaximizar1.TabIndex = 13
        btnMaximizar1.TabStop = False
        btnCerrar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnCerrar.Cursor = System.Windows.Forms.Cursors.Default
        btnCerrar.Image = CType(elRecursor.GetObject("btnCerrar.Image"), System.Drawing.Image)
        btnCerrar.Location = New System.Drawing.Point(Me.Size.Width - 20, 0)
        btnCerrar.Name = "btnCerrar"
        btnCerrar.Size = New System.Drawing.Size(20, 19)
        btnCerrar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        btnCerrar.TabIndex = 12
        btnCerrar.TabStop = False
        btnMinimizar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnMinimizar.Cursor = System.Windows.Forms.Cursors.Arrow
        btnMinimizar.Image = CType(elRecursor.GetObject("btnMinimizar.Image"), System.Drawing.Image)
        btnMinimizar.Location = New System.Drawing.Point(0, 0)
        btnMinimizar.Name = "btnMinimizar"
        btnMinimizar.Size = New System.Drawing.Size(19, 19)
        btnMinimizar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        btnMinimizar.TabIndex = 10
        btnMinimizar.TabStop = False
        btnMaximizar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnMaximizar2.Cursor = System.Windows.Forms.Cursors.Default
        btnMaximizar2.Image = CType(elRecursor.GetObject("btnMaximizar2.Image"), System.Drawing.Image)
        btnMaximizar2.Location = New System.Drawing.Point(18, 0)
        btnMaximizar2.Name = "btnMaximizar2"
        btnMaximizar2.Size = New System.Drawing.Size(19, 19)
        btnMaximizar2.TabIndex = 9
        btnMaximizar2.TabStop = False
        btnMaximizar2.Visible = False
        PanBtn.Anchor = AnchorStyles.Right Or AnchorStyles.Top
        PanBtn.Cursor = System.Windows.Forms.Cursors.Default
        PanBtn.Location = New System.Drawing.Point(Me.Size.Width - 19, 0)
        PanBtn.Name = "PanBtn"
        PanBtn.Size = New System.Drawing.Size(19, 19)
        PanBtn.TabIndex = 14
        lblNombre.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblNombre.ForeColor = System.Drawing.Color.White
        lblNombre.Image = CType(elRecursor.GetObject("lblNombre.Image"), System.Drawing.Image)
        lblNombre.Location = New System.Drawing.Point(20, 1)
        lblNombre.Name = "lblNombre"
        lblNombre.Size = New System.Drawing.Size(180, 16)
        lblNombre.TabIndex = 16
        lblNombre.Text = "Elrivo PamETI-SQL"
        PictureBox6.BackColor = System.Drawing.Color.Transparent
        PictureBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        PictureBox6.Cursor = System.Windows.Forms.Cursors.Default
        PictureBox6.Image = CType(elRecursor.GetObject("PictureBox6.Image"), System.Drawing.Image)
        PictureBox6.Location = New System.Drawing.Point(0, 0)
        PictureBox6.Name = "PictureBox6"
        PictureBox6.Size = New System.Drawing.Size(19, 19)
        PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        PictureBox6.TabIndex = 15
        PictureBox6.TabStop = False
        ' Linea1, Linea2 and Linea3 are 2-pixel strips in RGB 64,64,64 along the left, right and
        ' bottom edges. The right and bottom strips show resize cursors.
        Linea1.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Bottom
        Linea1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Linea1.Cursor = System.Windows.Forms.Cursors.Default
        Linea1.Location = New System.Drawing.Point(0, 0)
        Linea1.Name = "Linea1"
        Linea1.Size = New System.Drawing.Size(2, Me.Size.Height)
        Linea1.TabIndex = 272
        Linea2.Anchor = AnchorStyles.Right Or AnchorStyles.Top Or AnchorStyles.Bottom
        Linea2.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Linea2.Cursor = System.Windows.Forms.Cursors.SizeWE
        Linea2.Location = New System.Drawing.Point(Me.Size.Width - 2, 0)
        Linea2.Name = "Linea2"
        Linea2.Size = New System.Drawing.Size(2, Me.Size.Height)
        Linea2.TabIndex = 273
        Linea3.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom
        Linea3.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Linea3.Cursor = System.Windows.Forms.Cursors.SizeNS
        Linea3.Location = New System.Drawing.Point(0, Me.Size.Height - 2)
        Linea3.Name = "Linea3"
        Linea3.Size = New System.Drawing.Size(Me.Size.Width, 2)
        Linea3.TabIndex = 274
        ' These two pickers supply the start and end colours that OnPaintBackground reads; they
        ' sit in the top-left corner under the header and in the bottom-right corner.
        TopLeftColor.Color = System.Drawing.Color.SteelBlue
        TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        TopLeftColor.Location = New System.Drawing.Point(0, 19)
        TopLeftColor.Name = "TopLeftColor"
        TopLeftColor.Size = New System.Drawing.Size(12, 12)
        TopLeftColor.TabIndex = 277
        TopLeftColor.Text = "ColorPicker1"
        TopLeftColor.TextDisplayed = False
        BottomRightColor.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        BottomRightColor.Color = System.Drawing.Color.PapayaWhip
        BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        BottomRightColor.Location = New System.Drawing.Point(Me.Size.Width - 13, Me.Size.Height - 13)
        BottomRightColor.Name = "BottomRightColor"
        BottomRightColor.Size = New System.Drawing.Size(12, 12)
        BottomRightColor.TabIndex = 278
        BottomRightColor.Text = "ColorPicker1"
        BottomRightColor.TextDisplayed = False
        PanBtn.Anchor = AnchorStyles.Right Or AnchorStyles.Top
        cmdCerrar.BackColor = System.Drawing.Color.Transparent
        cmdCerrar.Location = New System.Drawing.Point(Me.Size.Width - 20, 0)
        cmdCerrar.Size = New System.Drawing.Size(20, 19)
        cmdCerrar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        cmdCerrar.TabStop = False
        AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(Me.Size.Width, Me.Size.Height)
        ' Only the controls added here become part of the form.
        Me.Controls.Add(Linea3)
        Me.Controls.Add(Linea2)
        Me.Controls.Add(Linea1)
        Me.Controls.Add(TopLeftColor)
        Me.Controls.Add(BottomRightColor)
        Me.Controls.Add(lblNombre)
        Me.Controls.Add(ImagenEncabezado)
        Me.Controls.Add(btnCerrar)
        ' With the system border removed, the header image and cmdCerrar take the place of the
        ' normal caption bar and close box.
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Text = "PamETI-SQL"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Character offset for paging RichTextBoxEx3; the BeginPrint handlers reset it to zero and
    ''' PrintPage compares it with the text length.
    ''' </summary>
    Dim m_nFirstCharOnPage As Integer

    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
        ' Every time the printing job begins, start printing at 
        ' at the top of the first page.
        m_nFirstCharOnPage = 0

    End Sub

    Private Sub PrintDocument2_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument2.BeginPrint
        ' Every time the printing job begins, start printing at 
        ' at the top of the first page.
        m_nFirstCharOnPage = 0

    End Sub

    Private Sub PrintDocument3_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
        ' Every time the printing job begins, start printing at 
        ' at the top of the first page.
        m_nFirstCharOnPage = 0

    End Sub

    ''' <summary>
    ''' Another page is requested while m_nFirstCharOnPage is below RichTextBoxEx3.TextLength, so an
    ''' empty box ends the job after a single page.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage

        'If we haven't reached the end of the RichTextBox then print another page
        If m_nFirstCharOnPage < RichTextBoxEx3.TextLength Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False

        End If

    End Sub

    Private Sub PrintDocument2_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument2.EndPrint

    End Sub

    ''' <summary>
    ''' Both pickers share this handler. Refresh repaints the gradient at once, and the colour names
    ''' are kept so that GrabarDatos can save them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        Me.Refresh()
        ' Color.Name gives the known colour name for named colours and a hexadecimal ARGB string
        ' for custom ones; that text is what ends up in the XML file.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor at the top left to
    ''' BottomRightColor at the bottom right, in place of the default background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim brush As Brush

        ' LinearGradientBrush throws when the rectangle has zero width or height, as it does when
        ' the form is minimised; the empty Catch then skips painting for that pass.
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush _
        (Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            ' If the constructor threw, brush stays Nothing, and this check keeps Dispose from
            ' being called on it.
            If Not (brush Is Nothing) Then
                brush.Dispose()

            End If
        End Try

    End Sub

    ''' <summary>
    ''' Routes every status message on this form through the WinPopup1 control; each call overwrites
    ''' the previous text and re-enables auto show and auto hide.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)

        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_desplegar
        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupGosth = True

    End Sub

    ''' <summary>
    ''' Only the visible entry fields are emptied. The temp fields keep the last lookup, which
    ''' apretarbuscar may reuse.
    ''' </summary>
    Public Sub Limpiar()
        'Limpiamos los variables usadas en el detalle
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TxtMoneda1.Text = ""

        Mensaje("Campos limpiados correctamente")
    End Sub

    ''' <summary>
    ''' Runs once when the form is loaded: it hides the binding helper boxes, picks a label printer,
    ''' loads saved settings and applies the paper setup.
    ''' </summary>
    Private Sub SampleFrame_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' These boxes are only targets for the temporary bindings in AsignarDataBindsBuscar and
        ' are never meant to be seen.
        txtDescripcion.Visible = False
        txtColor.Visible = False
        txtTalle.Visible = False
        txtPrecio.Visible = False
        txtSimbolo.Visible = False
        txtCodigo.Visible = False
        txtIVA.Visible = False
        txtCoeficiente.Visible = False
        TxtMoneda2.Visible = False

        ' Checking this button raises its CheckedChanged handler, which sets TextLogo to logo2;
        ' LeerDatos runs later and replaces that path with Campo2 if the file has it.
        RadioButton2.Checked = True

        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda1.TxtMonedaDecimales = 0
        lugar.Text = 1

        Dim fecha As Date
        fecha = Now

        Dim FECHA_ENCABEZADO As String
        FECHA_ENCABEZADO = Format(fecha, "dd")
        FECHA_ENCABEZADO = FECHA_ENCABEZADO + "/" + Format(fecha, "MM")
        FECHA_ENCABEZADO = FECHA_ENCABEZADO + "/" + Format(fecha, "yyyy")

        'Cargar combo con impresora instalada
        Dim OdbcCom As Odbc.OdbcCommand
        Dim OdbcRdr As Odbc.OdbcDataReader
        Dim OdbcCon As Odbc.OdbcConnection
        Dim TextSql As String
        Dim PD As New Printing.PrintDocument

        Dim IMPRESORA As String = PD.PrinterSettings.PrinterName
        Dim Printer As String
        Dim ImpresoraDefault As Boolean = False
        ' Every installed printer is listed. The first one whose name starts with ZEBRA in any
        ' case is selected and has papelcabecera applied; later matches are only listed.
        For Each Printer In PrinterSettings.InstalledPrinters

            ComboBox1.Items.Add(Printer)
            Dim p As String = Mid(Printer, 1, 5).ToUpper

            If Not ImpresoraDefault Then
                ' Mid returns the whole name when it is shorter than five characters, so a name
                ' such as ZEB never matches.
                If Mid(Printer, 1, 5).ToUpper = "ZEBRA" Then
                    ComboBox1.SelectedIndex = ComboBox1.Items.IndexOf(Printer)
                    papelcabecera()
                    ImpresoraDefault = True
                End If
            End If
        Next
        ' Starts in the short 240-pixel layout; Button13 switches between this height and 352.
        Size = New System.Drawing.Size(488, 240)

        ' Settings are read after the printer list is filled, so the index stored as Campo4 can
        ' select an entry and override the ZEBRA choice.
        LeerDatos()
        If Not ImpresoraDefault Then
            Mensaje("No se ha encontrado la impresora Zebra TLP2844, establezcala como predeterminada")
        End If
        ' Applied again because LeerDatos may have changed the selected printer and the paper
        ' index.
        papelcabecera()

    End Sub


    ''' <summary>
    ''' Looks up a department description in the dBase table tdpto located in the folder named by
    ''' TextDir, over the ODBC dBase driver.
    ''' </summary>
    Public Function departamento(ByVal temp As String)
        Dim SentenciaSQL As String
        Dim Directorio As String = TextDir.Text.Trim

        Dim resultado As String

        Dim OdbcCom As Odbc.OdbcCommand
        Dim OdbcDat As Odbc.OdbcDataReader
        Dim OdbcCon As Odbc.OdbcConnection

        Dim codigo As Integer

        Dim CadenaConexion As String = "Driver={Microsoft dBase Driver (*.dbf)};DBQ=" & Directorio
        OdbcCon = New Odbc.OdbcConnection(CadenaConexion)

        temp = temp.Trim

        ' The trimmed text is converted to Integer before any connection is opened, so non-numeric
        ' input throws here without touching the database. For example, " 12 " becomes 12, and the
        ' query matches CODIGO against '12'.
        codigo = temp

        SentenciaSQL = "SELECT descri FROM tdpto WHERE CODIGO LIKE('" & codigo & "')"

        ' The reader is closed by the inner Finally and the connection by the outer Finally, even
        ' when the read throws.
        OdbcCon.Open()
        Try
        OdbcCom = New Odbc.OdbcCommand(SentenciaSQL, OdbcCon)

        OdbcDat = OdbcCom.ExecuteReader
        Try
            Do While OdbcDat.Read
                ' Every row overwrites resultado, so the last matching row wins; with no match the
                ' function returns Nothing.
                resultado = OdbcDat.Item("DESCRI")
            Loop
        Finally
            OdbcDat.Close()
        End Try
        Finally
            OdbcCon.Close()
        End Try

        Return (resultado)

    End Function

    ''' <summary>
    ''' Left-pads the trimmed code with spaces to eight characters. For example, "42" becomes six
    ''' spaces followed by 42; a code of eight or more characters is returned unchanged.
    ''' </summary>
    Public Function CodEmpleado(ByVal emp As String)

        emp = emp.Trim

        Dim codigo As String
        codigo = ""

        Do While Len(codigo) < 8 - Len(emp)
            codigo = codigo & " "
        Loop

        codigo = codigo & emp.Trim
        Return (codigo)
    End Function

    ''' <summary>
    ''' Produces the date as eight digits, day then month then four-digit year, with no separators.
    ''' </summary>
    Public Function CodFecha(ByVal fech As String)
        Dim codigo As String
        Dim fecha As Date
        ' The string is converted to Date using the current culture's date format, so the same
        ' text can give a different day and month on another machine.
        fecha = fech
        codigo = Format(fecha, "dd")
        codigo = codigo + Format(fecha, "MM")
        codigo = codigo + Format(fecha, "yyyy")
        Return (codigo)
    End Function

    ''' <summary>
    ''' Uppercases the trimmed line code and left-pads it with spaces to four characters; for
    ''' example, "ab" becomes two spaces followed by AB.
    ''' </summary>
    Public Function CodLinea(ByVal lin As String)

        lin = UCase(lin.Trim)

        Dim codigo As String
        codigo = ""

        Do While Len(codigo) < 4 - Len(lin)
            codigo = codigo & " "
        Loop

        codigo = codigo & UCase(lin.Trim)
        Return (codigo)
    End Function

    ''' <summary>
    ''' Working variables for bar128, kept at class level and declared As Object, so the arithmetic
    ''' in bar128 is late-bound.
    ''' </summary>
    Dim lcRet, lcStart, lcStop, lcCheck, lnAsc, lnI, lnLong, lnCheckSum, aa As Object
    Dim items As Integer
    Dim b As String
    Dim c As String

    ''' <summary>
    ''' Set by apretarbuscar to the untrimmed product barcode just before it is encoded.
    ''' </summary>
    Public codigobarra As String

    ''' <summary>
    ''' Wraps the text in the start and stop characters and a modulo-103 check character, producing
    ''' a string meant for the BarCode 128 font used in WriteTextToRichTextBox3.
    ''' </summary>
    Function bar128(ByVal temp As String)

        lcStart = Chr(136)
        lcStop = Chr(138)
        ' The checksum is seeded with the start character's value less 32; each data character
        ' then adds its own value less 32, times its 1-based position.
        lnCheckSum = Asc(lcStart) - 32

        lcRet = temp

        'Loop the string and section out each char
        lnLong = Len(lcRet)
        For lnI = 1 To lnLong
            lnAsc = Asc(Mid(lcRet, lnI, 1)) - 32
            ' A character whose value less 32 falls outside 0 to 99 is replaced in the string by a
            ' space, so it is printed as a space and adds 0 to the sum.
            If Not (lnAsc >= 0 And lnAsc <= 99) Then
                lcRet = Mid(lcRet, 1, lnI - 1) & " " & Mid(lcRet, lnI + 1)
                lnAsc = Asc(Mid(lcRet, lnI, 1)) - 32
            End If
            lnCheckSum = lnCheckSum + (lnAsc * lnI)
        Next

        ' For example, for "AB": 104 + 33*1 + 34*2 = 205, 205 Mod 103 = 102, plus 32 gives a check
        ' character of Chr(134).
        aa = lnCheckSum Mod 103
        aa = aa + 32

        lcCheck = Chr(aa)
        ' The replacements below apply to the whole assembled string, including the check
        ' character. A checksum remainder of 0 gives a space, which is then swapped like any other
        ' space, and remainders of 95 and 96 give &H7F and &H80.
        lcRet = lcStart + lcRet + lcCheck + lcStop

        'Clean up any chars that are invalid for code128
        lcRet = Replace(lcRet, " ", Chr(232), 1)
        lcRet = Replace(lcRet, Chr(&H7F), Chr(192), 1)
        lcRet = Replace(lcRet, Chr(&H80), Chr(193), 1)

        Return (lcRet)
    End Function
    ''' <summary>
    ''' Lays out the label in RichTextBoxEx3 at the caret, after clearing it. temp1 is the product
    ''' code, temp2 the description, temp3 the price text, temp4 the currency symbol and temp5 the
    ''' encoded barcode.
    ''' </summary>
    Private Sub WriteTextToRichTextBox3(ByVal temp1 As String, ByVal temp2 As String, ByVal temp3 As String, ByVal temp4 As String, ByVal temp5 As String)

        RichTextBoxEx3.Clear()

        RichTextBoxEx3.SelectionFont = New Font("Times New Roman", 2, FontStyle.Bold)
        RichTextBoxEx3.SelectedText = "      ________________________________________________________________________________________________________________     " & vbCr

        RichTextBoxEx3.SelectionFont = New Font("Arial", 8, FontStyle.Bold)

        Try
            ' Substring throws when the description is shorter than 30 characters, and the empty
            ' Catch keeps it whole; so the effect is to cut descriptions to at most 30 characters.
            temp2 = temp2.Substring(0, 30)
        Catch
            'minimo 20
        End Try

        RichTextBoxEx3.SelectedText = "     " + temp2 & "                                  " & vbCr

        RichTextBoxEx3.SelectionAlignment = HorizontalAlignment.Left
        RichTextBoxEx3.SelectionFont = New Font("Times New Roman", 10, FontStyle.Bold)
        RichTextBoxEx3.SelectedText = "     "

        ' The logo is pasted at the current caret, between the padding and the colour and size
        ' text, so this call must stay at this point in the sequence.
        PasteMyBitmap(TextLogo.Text)

        RichTextBoxEx3.SelectedText = "  "
        RichTextBoxEx3.SelectionFont = New Font("Times New Roman", 8, FontStyle.Bold)

        ' TextBox4 holds the colour and TextBox3 the size, as AsignarDataBindsBuscar fills them.
        RichTextBoxEx3.SelectedText = " " + TextBox4.Text.Trim + "  " + TextBox3.Text
        RichTextBoxEx3.SelectionFont = New Font("Times New Roman", 1, FontStyle.Bold)
        RichTextBoxEx3.SelectedText = "       ." & vbCr

        RichTextBoxEx3.SelectionAlignment = HorizontalAlignment.Left
        RichTextBoxEx3.SelectionFont = New Font("Times New Roman", 7, FontStyle.Bold)

        Dim tempcantidad As Integer
        ' The numeric value of the symbol text is kept before temp4 is replaced by the printed
        ' currency label; it later selects the padding width.
        tempcantidad = Val(temp4)

        ' A symbol whose numeric value is 1 prints U$S. and sets two decimals on TxtMoneda1; any
        ' other value, including non-numeric text, prints Gs. with no decimals.
        If Val(temp4) = 1 Then
            TxtMoneda1.TxtMonedaDecimales = 2
            temp4 = "   U$S."
        Else
            temp4 = "   Gs."
            TxtMoneda1.TxtMonedaDecimales = 0
        End If
        RichTextBoxEx3.SelectionFont = New Font("Times New Roman", 10, FontStyle.Bold)
        RichTextBoxEx3.SelectedText = " " + temp4

        RichTextBoxEx3.SelectionFont = New Font("Times New Roman", 12, FontStyle.Bold)
        RichTextBoxEx3.SelectedText = "  " + temp3 + "-"
        RichTextBoxEx3.SelectionFont = New Font("Times New Roman", 10.25, FontStyle.Bold Or FontStyle.Underline, GraphicsUnit.Point, CType(0, Byte))

        Dim temp0 As Integer
        Dim linea As String
        Dim contador As Integer
        Dim gfg As Integer

        ' The underscore run before the code shrinks as the code and price grow, to keep the line
        ' a roughly fixed width. The loop runs from 0 to gfg, giving gfg+1 underscores, or none
        ' when gfg is negative.
        contador = temp1.Length
        contador = contador + 2

        If Val(tempcantidad) = 1 Then

            ' For example, with the Gs. branch, a 6-character code and a 6-character price:
            ' contador = 8, gfg = 11 - 8 + 9 - 6 = 6, giving seven underscores before the code.
            gfg = 9 - contador + 9 - temp3.Length
            For temp0 = 0 To gfg
                linea = linea & "_"
            Next
        Else
            gfg = 11 - contador + 9 - temp3.Length
            For temp0 = 0 To gfg
                linea = linea & "_"
            Next
        End If

        temp1 = linea + temp1
        RichTextBoxEx3.SelectedText = temp1 + "_" & vbCr
        RichTextBoxEx3.SelectedText = "          "

        ' The barcode only renders as bars if a font named BarCode 128 is installed; otherwise
        ' Windows substitutes another font and the raw characters are printed.
        RichTextBoxEx3.SelectionFont = New Font("BarCode 128", 24, FontStyle.Regular, GraphicsUnit.Point)
        RichTextBoxEx3.SelectedText = temp5

        RichTextBoxEx3.SelectionFont = New Font("Times New Roman", 1, FontStyle.Bold)
        RichTextBoxEx3.SelectedText = "    ." & vbCr

    End Sub
    ''' <summary>
    ''' Loads the image file, places it on the clipboard and pastes it into RichTextBoxEx3 at the
    ''' caret. It returns False only when the box cannot accept the bitmap format.
    ''' </summary>
    Private Function PasteMyBitmap(ByVal Filename As String) As Boolean

        'Create a bitmap object and write it to the clipboard
        Dim bmImage As System.Drawing.Bitmap = Image.FromFile(Filename)
        Try
        ' This replaces whatever the user had on the clipboard. Image.FromFile runs before the
        ' Try, so a missing or unreadable logo file throws out of this function.
        Clipboard.SetDataObject(bmImage, True)

        'Get the clipboard in a RichTextBox friendly format
        Dim myFormat As DataFormats.Format
        myFormat = DataFormats.GetFormat(DataFormats.Bitmap)

        'Paste the bitmap into the RichTextBox, if possible
        If RichTextBoxEx3.CanPaste(myFormat) Then

            RichTextBoxEx3.Paste(myFormat)
            Return True
        Else
            'Alert the user if the image could not be pasted
            MessageBox.Show("El formato de la imágen no está soportado por el objeto.")
            Return False
        End If
        Finally
            ' The pasted copy stays in the RichTextBox, so the loaded bitmap can be released here
            ' whichever branch returned.
            bmImage.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Returns the index in RichTextBoxEx3 where the characters are first found from start onward,
    ''' or -1 when they are not found, the search text is empty or start is negative.
    ''' </summary>
    Public Function FindMyText(ByVal text As Char(), ByVal start As Integer) As Integer

        ' Initialize the return value to -1 by default.
        Dim returnValue As Integer = -1

        ' Ensure that a search string and a valid starting point are specified.
        If text.Length > 0 And start >= 0 Then
            Dim indexToText As Integer = RichTextBoxEx3.Find(text, start)

            ' Determine whether the text was found in RichTextBoxEx3.
            If indexToText >= 0 Then
                returnValue = indexToText
            End If
        End If

        Return returnValue

    End Function

    ''' <summary>
    ''' Points PrintDocument2 at the printer named in ComboBox1 and applies the paper size and zero
    ''' margins. Every setup, preview and print button calls it first, so the current combo and
    ''' paper index always take effect.
    ''' </summary>
    Public Sub papelcabecera()

        PrintDocument2.PrinterSettings.PrinterName = ComboBox1.Text

        Try
            ' NumericUpDown5 is used as an index into the printer's PaperSizes list. An index the
            ' printer lacks is ignored by the empty Catch, which leaves the previous paper size in
            ' place.
            PrintDocument2.DefaultPageSettings.PaperSize = _
                PrintDocument2.PrinterSettings.PaperSizes(Convert.ToInt32(NumericUpDown5.Value))
        Catch
        End Try

        ' Zero margins let the label content start at the very corner of the paper.
        Dim marg As New Margins(0, 0, 0, 0)
        PrintDocument2.DefaultPageSettings.Margins = marg

    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        apretarbuscar()
        NumericUpDown3.Focus()
    End Sub

    ''' <summary>
    ''' Builds the label for the product in TextBox2. It rejects an empty code, looks the product up
    ''' if needed, and stops without output when the lookup left no price.
    ''' </summary>
    Sub apretarbuscar()
        RichTextBoxEx3.Clear()
        If TextBox2.Text.Trim = "" Then
            Mensaje("El campo Código del Producto esta vacio, vuelva a introducirlo!")
            TextBox2.Focus()
        Else

            ' A fresh lookup runs only when both the description and the size boxes are empty.
            ' Otherwise the label is built from the temp fields of the last lookup, which is the
            ' case after TextBox2_Validated has already filled TextBox1.
            If TextBox1.Text = "" And TextBox3.Text = "" Then
                AsignarDataBindsBuscar(sentFuncionETI.Descripcion_Tabla("CODPRODUCTO", _
                                                                        "PRODUCTOS", _
                                                                        "CODIGOBARRA", _
                                                                        TextBox2.Text.Trim(), _
                                                                        Principal.EmpCodigo))
            End If

            ' An empty tempPrecio means AsignarDataBindsBuscar failed to price the product and has
            ' already cleared the fields, so no label is drawn.
            If tempPrecio = "" Then Exit Sub

            TextBox1.Text = TextBox1.Text.Trim
            TextBox2.Text = TextBox2.Text.Trim
            TextBox3.Text = TextBox3.Text.Trim
            TextBox4.Text = TextBox4.Text.Trim

            Dim codigo As String
            codigo = ""

            Do While Len(codigo) < 9 - Len(TextBox1.Text)
                codigo = codigo & " "
            Loop
            codigo = codigo & TextBox1.Text.Trim

            Dim temp As String
            temp = ""

            Do While Len(temp) < 5 - Len(TextBox2.Text)
                temp = temp & " "
            Loop
            temp = temp & TextBox2.Text.Trim

            Dim temp4 As String
            Dim temp5 As String
            Dim temp6 As String

            Dim temp7 As String
            temp7 = ""
            If TextBox2.Text.Trim.Length < 15 Then
                For i = 0 To 14 - TextBox2.Text.Trim.Length
                    temp7 = temp7 + " "
                Next
                temp7 = temp7 + TextBox2.Text.Trim
            End If

            ' From here on, the label text comes only from the lookup fields: barcode,
            ' description, price and currency symbol.
            codigo = tempCodigo

            temp = tempDescripcion
            temp4 = tempPrecio
            temp5 = tempSimbolo

            temp = temp.Trim

            temp4 = temp4.Trim
            temp5 = temp5.Trim

            ' bar128 receives the barcode as stored, while the human-readable line below it
            ' receives the trimmed copy.
            codigobarra = codigo

            codigo = codigo.Trim


            WriteTextToRichTextBox3(codigo, temp, temp4, temp5, bar128(codigobarra))
            Label22.Text = items

        End If
    End Sub
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click

        papelcabecera()
        PageSetupDialog2.ShowDialog()

    End Sub

    ''' <summary>
    ''' The job is printed only when the preview dialog returns OK.
    ''' </summary>
    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click

        papelcabecera()
        If PrintPreviewDialog2.ShowDialog = DialogResult.OK Then
            PrintDocument2.Print()

        End If
    End Sub

    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click

        ' An index below zero means no printer was selected, either because none matched or
        ' because none is installed.
        If ComboBox1.SelectedIndex < 0 Then
            Mensaje("No ha seleccionado la impresora correcta o no tiene una instalada")
        Else

            papelcabecera()

            Dim b As Integer
            b = MsgBox("Desea imprimir los datos", MsgBoxStyle.YesNo, "Etiquetas Obvatro")

            ' 6 is the value MsgBox returns for Yes; the copy count comes from NumericUpDown3 and
            ' is converted to Short.
            If b = 6 Then
                PrintDocument2.PrinterSettings.Copies = Convert.ToInt16(NumericUpDown3.Value)
                PrintDocument2.Print()
            End If

            ' The offer to clear the fields appears whether or not the user chose to print.
            Limpiare()

        End If

    End Sub

    Public Sub Limpiare()

        ' This local form shadows the Mensaje method, so inside this Sub the name Mensaje refers
        ' to the dialog.
        Dim Mensaje As New frmMensaje
        Mensaje.lblMensaje.Text = "Desea limpiar los campos?"
        Mensaje.ShowDialog()

        If Mensaje.DialogResult = DialogResult.Yes Then
            Limpiar()
            TextBox2.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Restores the default data folder, logo path, paper index and first printer; these are
    ''' written to ElriVo.xml only when Button21 runs GrabarDatos.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        TextDir.Text = "G:\Tiendas"
        TextLogo.Text = "C:\Obvatro\logo1.gif"
        NumericUpDown5.Text = 1
        ComboBox1.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Saves the current settings back to ElriVo.xml and confirms with a popup.
    ''' </summary>
    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        GrabarDatos()
        Mensaje("Registro grabado correctamente")
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml beside the executable. Each "add" node under configuration/Usuario needs
    ''' key and value attributes. Keys that are absent leave their fields unchanged, and a missing
    ''' file throws.
    ''' </summary>
    Sub LeerDatos()
        Dim ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim archivo As String = ensamblado.Location
        Dim directorio As String = archivo
        directorio = System.IO.Path.GetDirectoryName(archivo)
        Dim configfile As New FileInfo(directorio & "\ElriVo.xml")
        Dim doc As XmlDocument
        doc = New XmlDocument()
        doc.Load(configfile.FullName)
        Dim node As XmlNode
        For Each node In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "Campo1" Then
                    TextDir.Text = node.Attributes.GetNamedItem("value").Value.ToString
                End If
                If node.Attributes.GetNamedItem("key").Value = "Campo2" Then
                    TextLogo.Text = node.Attributes.GetNamedItem("value").Value.ToString
                End If
                If node.Attributes.GetNamedItem("key").Value = "Campo3" Then
                    NumericUpDown5.Text = node.Attributes.GetNamedItem("value").Value.ToString
                End If
                If node.Attributes.GetNamedItem("key").Value = "Campo4" Then
                    ' The stored text is converted implicitly to Integer. A value at or beyond the
                    ' number of installed printers makes SelectedIndex throw, which stops the rest
                    ' of the file from loading.
                    ComboBox1.SelectedIndex = node.Attributes.GetNamedItem("value").Value.ToString
                End If
                If node.Attributes.GetNamedItem("key").Value = "Color1" Then
                    TopLeftColor.Color = Drawing.Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = "Color2" Then
                    BottomRightColor.Color = Drawing.Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the current settings back into the existing add nodes of ElriVo.xml. A key with no
    ''' node in the file is not created, and a missing file throws at Load.
    ''' </summary>
    Private Sub GrabarDatos()
        Dim ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim archivo As String = ensamblado.Location
        Dim directorio As String = archivo
        directorio = System.IO.Path.GetDirectoryName(archivo)
        Dim configfile As New FileInfo(directorio & "\ElriVo.xml")
        Dim doc As XmlDocument
        doc = New XmlDocument()
        doc.Load(configfile.FullName)
        Dim node As XmlNode
        For Each node In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "Campo1" Then
                    node.Attributes.GetNamedItem("value").Value = TextDir.Text
                End If
                If node.Attributes.GetNamedItem("key").Value = "Campo2" Then
                    node.Attributes.GetNamedItem("value").Value = TextLogo.Text
                End If
                If node.Attributes.GetNamedItem("key").Value = "Campo3" Then
                    ' The paper index and the printer index are stored as numeric text, which is
                    ' the form LeerDatos converts back.
                    node.Attributes.GetNamedItem("value").Value = NumericUpDown5.Value
                End If
                If node.Attributes.GetNamedItem("key").Value = "Campo4" Then
                    node.Attributes.GetNamedItem("value").Value = ComboBox1.SelectedIndex
                End If

                If node.Attributes.GetNamedItem("key").Value = "Color1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        ' The whole document is rewritten to the same path beside the executable, so that folder
        ' must be writable.
        doc.Save(configfile.FullName)
    End Sub
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click

        ' Switches between the 240 and 352 pixel heights at a fixed width of 488.
        If Me.Size.Height < 352 Then
            Me.Size = New System.Drawing.Size(488, 352)
        Else
            Me.Size = New System.Drawing.Size(488, 240)
        End If
        Me.Refresh()

    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        buscar()
    End Sub

    ''' <summary>
    ''' Opens the product search over PRODUCTOS joined with TALLE and COLOR, showing the
    ''' description, colour and size joined by dashes and keyed by CODPRODUCTO, then loads the
    ''' chosen product.
    ''' </summary>
    Public Sub buscar()

        Dim tempDs As New DataSet

        MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS P LEFT OUTER JOIN TALLE T ON T.NUMTALLE = P.NUMTALLE AND T.CODEMPRESA = P.TAL_CODEMPRESA LEFT OUTER JOIN COLOR C ON P.NUMCOLOR = C.NUMCOLOR", "RTRIM(P.DESPRODUCTO) + ' - ' + ISNULL(RTRIM(C.DESCOLOR),'') + ' - ' + ISNULL(RTRIM(T.DESTALLE),'')", "P.CODPRODUCTO", "P.CODIGOBARRA", "Productos", "P.CODEMPRESA =", "", "", "", "", "", "", "", "", "", "")

        ' A key of 0 means nothing was chosen, so the fields are left as they were.
        If Not MdBuscador.Campo_clave_tablas = 0 Then

            TextBox2.Tag = MdBuscador.Campo_clave_tablas
            TextBox2.Text = MdBuscador.Campo_numero_tablas
            TextBox1.Text = MdBuscador.Campo_descripcion_tablas
            ' The lookup then overwrites TextBox2 with the barcode and TextBox1 with the database
            ' description.
            AsignarDataBindsBuscar(TextBox2.Tag)

        End If

    End Sub


    ''' <summary>
    ''' Takes a product key and loads the product's fields and priced value into the temp fields and
    ''' the entry boxes. Each DataSet is bound to hidden text boxes just long enough to read the
    ''' first row, and the bindings are cleared again so the next DataSet can be bound without
    ''' conflict.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Int64)

        '**************************************PRECIO

        TxtMoneda1.TxtMonedaDecimales = 0

        ' Bindings from any earlier lookup must be removed before DsMover is replaced; otherwise
        ' the boxes would keep pointing at the old DataSet.
        txtCodigo.DataBindings.Clear()
        txtDescripcion.DataBindings.Clear()
        txtColor.DataBindings.Clear()
        txtTalle.DataBindings.Clear()
        txtSimbolo.DataBindings.Clear()
        txtIVA.DataBindings.Clear()

        txtPrecio.DataBindings.Clear()
        TextBox2.DataBindings.Clear()

        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentFuncionETI.DsDescripcionProducto(parametro_busqueda, Principal.EmpCodigo)

        ' Adding a Binding copies the column value of the table's current row, which is the first
        ' row, into each box's Text; TextBox2 receives the product key in its Tag.
        txtCodigo.DataBindings.Add(New Binding("Text", DsMover, "Table.CODIGOBARRA"))
        TextBox2.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODPRODUCTO"))
        txtDescripcion.DataBindings.Add(New Binding("Text", DsMover, "Table.DESPRODUCTO"))
        txtColor.DataBindings.Add(New Binding("Text", DsMover, "Table.DESCOLOR"))
        txtTalle.DataBindings.Add(New Binding("Text", DsMover, "Table.DESTALLE"))
        txtSimbolo.DataBindings.Add(New Binding("Text", DsMover, "Table.SIMBOLO"))
        txtIVA.DataBindings.Add(New Binding("Text", DsMover, "Table.CODIVA"))

        ' Values are copied out while the bindings are live; once they are cleared, only these
        ' strings remain.
        tempCodigo = txtCodigo.Text.Trim
        tempDescripcion = txtDescripcion.Text.Trim
        tempColor = txtColor.Text.Trim
        tempTalle = txtTalle.Text.Trim
        tempSimbolo = txtSimbolo.Text.Trim

        TextBox1.Text = tempDescripcion
        TextBox2.Text = tempCodigo
        TextBox3.Text = tempTalle
        TextBox4.Text = tempColor

        ' Released before the second DataSet, the price, replaces DsMover.
        txtCodigo.DataBindings.Clear()
        txtDescripcion.DataBindings.Clear()
        txtColor.DataBindings.Clear()
        txtTalle.DataBindings.Clear()
        txtSimbolo.DataBindings.Clear()
        txtIVA.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        txtPrecio.DataBindings.Clear()

        DsMover.Dispose()
        DsMover.Clear()

        Dim CodTipoCliente As String
        Dim CodMoneda As Int64

        ' The customer type and currency are resolved first, because the price query needs both.
        ' The currency is the one on the product's price row with priority 1.
        CodTipoCliente = sentFuncionETI.Validar_Tabla("CODTIPOCLIENTE", _
                                                      "TIPOCLIENTE", _
                                                      "NUMTIPOCLIENTE = '2' OR NUMTIPOCLIENTE ", _
                                                      "DET", Principal.EmpCodigo)

        CodMoneda = sentFuncionETI.Validar_Tabla("CODMONEDA", _
                                                 "PRECIO", _
                                                 "CODPRIORIDAD = 1 AND CODPRODUCTO", _
                                                 TextBox2.Tag, Principal.EmpCodigo)

        ' The price query uses the same product key, the company and branch from Principal, the
        ' customer type and the currency.
        DsMover = sentFuncionETI.DsPrecioProducto(parametro_busqueda,
                                                  Principal.EmpCodigo, Principal.SucCodigo,
                                                 CodTipoCliente, CodMoneda, 1)

        txtPrecio.Text = "0"
        ' The bind and clear pair copies PRECIOVENTA from the first price row into txtPrecio and
        ' then detaches it.
        txtPrecio.DataBindings.Add(New Binding("Text", DsMover, "Table.PRECIOVENTA"))
        txtPrecio.DataBindings.Clear()


        '*************************************************IVA
        Dim PrecioM As Decimal
        Dim CoeficienteIVA As String

        ' The IVA coefficient for the product's IVA code, which came from the first binding pass
        ' through txtIVA.
        CoeficienteIVA = sentFuncionETI.Descripcion_Tabla("COHEFICIENTE", "IVA", "CODIVA", txtIVA.Text, Principal.EmpCodigo)

        TxtMoneda2.TxtMonedaDecimales = 2
        TxtMoneda2.Text = ""
        ' The coefficient is formatted through TxtMoneda2 with two decimals, and its displayed
        ' text is what multiplies the price below.
        TxtMoneda2.TextoSQL(CoeficienteIVA)
        CoeficienteIVA = TxtMoneda2.Text

        Try
            ' Convert.ToDecimal throws on a blank or non-numeric price, and so does multiplying by
            ' a coefficient text that is not a number. Either way the catch clears the fields,
            ' empties tempPrecio and leaves, so no tag is built with a zero price.
            PrecioM = Convert.ToDecimal(txtPrecio.Text) * CoeficienteIVA
        Catch ex As Exception
            Mensaje("La prenda no tiene precio cargado, imposible continuar")
            Limpiar()
            TextBox2.Focus()
            tempPrecio = ""
            Exit Sub
        End Try
        ' Math.Round with 0 digits sends half-way values to the even neighbour. For example, a
        ' price of 9995 times a coefficient of 1.1 gives 10994.5, which rounds to 10994.
        txtPrecio.Text = Math.Round(PrecioM, Convert.ToInt16(0))

        TxtMoneda1.TxtMonedaDecimales = 0
        TxtMoneda1.Text = ""
        TxtMoneda1.TextoSQL(Math.Round(PrecioM, Convert.ToInt16(0)))

        ' tempPrecio is taken from the formatted display of TxtMoneda1, with no decimals, so the
        ' label shows it exactly as formatted there.
        tempPrecio = TxtMoneda1.Text
        txtPrecio.DataBindings.Clear()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        buscar()
    End Sub

    Private Sub cmdCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each radio button sets a fixed logo path, which PasteMyBitmap reads when the label is next
    ''' built.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        TextLogo.Text = "C:\Obvatro\logo1.gif"
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        TextLogo.Text = "C:\Obvatro\logo2.gif"
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        TextLogo.Text = "C:\Obvatro\logo3.gif"
    End Sub

    ''' <summary>
    ''' Enter moves focus through the entry order: TextBox1, TextBox2, TxtMoneda1, TextBox3,
    ''' TextBox4 and then Button11, which builds the label.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        ' A NUL key character is swallowed so it never reaches the box; the same check appears in
        ' every KeyPress handler here.
        If KeyAscii = 0 Then

            e.Handled = True
        End If

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then

            TxtMoneda1.Focus()
        End If


        If KeyAscii = 0 Then

            e.Handled = True
        End If

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If


        If KeyAscii = 0 Then

            e.Handled = True
        End If

    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            Button11.Focus()
        End If


        If KeyAscii = 0 Then

            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' The arrow keys wrap around the fields: Up from the description goes to TextBox4 and Down
    ''' goes to TextBox2.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select

    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then

            TextBox3.Focus()
        End If


        If KeyAscii = 0 Then

            e.Handled = True
        End If

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Runs the same lookup as apretarbuscar when the focus leaves the code box, without drawing
    ''' the label. Filling TextBox1 here is what lets a later Button11 click skip a second query.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim = "" Then
            Mensaje("El campo Código del Producto esta vacio, vuelva a introducirlo!")
            TextBox2.Focus()
        Else

            If TextBox1.Text = "" And TextBox3.Text = "" Then
                AsignarDataBindsBuscar(sentFuncionETI.Descripcion_Tabla("CODPRODUCTO", _
                                                                        "PRODUCTOS", _
                                                                        "CODIGOBARRA", _
                                                                        TextBox2.Text.Trim(), _
                                                                        Principal.EmpCodigo))
            End If

        End If

    End Sub

    ''' <summary>
    ''' Enter in the copy count moves focus to Button18, so the whole entry sequence can be
    ''' completed from the keyboard up to printing.
    ''' </summary>
    Private Sub NumericUpDown3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            Button18.Focus()
        End If


        If KeyAscii = 0 Then

            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub
End Class
End Namespace
