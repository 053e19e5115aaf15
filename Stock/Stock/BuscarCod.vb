' Shows a borderless "Buscar Código" dialog where the user types a code, checks it against a table
' through Funcion lookups, and hands the outcome to the caller through ResultadoBusqueda and
' DialogResult. The constructor runs InitializeComponent and then Skin, which builds a painted
' title bar and edge lines sized from the form's designer size. Two colour pickers drive a
' diagonal gradient background. Configuraciones loads their colours from ElriVo.xml on Load,
' ColorChanged records any change, and Closing writes them back. Option Compare Text makes every
' string "=" below case-insensitive, including XML keys and control type names.
Option Compare Text

Imports Funcion.Funcion
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.IO
Imports System.Xml


Namespace stock
Partial Public Class BuscarCod

    ''' <summary>
    ''' sentFuncion runs both code lookups in btAceptar_Click and Textbuscar_KeyPress.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion, veces As Integer = 1
    Dim codusu As New Funcion.Funcion(), MDI As New MDIStock2()
    Dim b As Integer
    Private ImagenEncabezado As Object = New System.Windows.Forms.PictureBox()
    Private btnMaximizar1 As Object = New System.Windows.Forms.PictureBox()
    Private btnCerrar As Object = New System.Windows.Forms.PictureBox()
    Private btnMinimizar As Object = New System.Windows.Forms.PictureBox()
    Private btnMaximizar2 As Object = New System.Windows.Forms.PictureBox()
    Private PanBtn As Object = New System.Windows.Forms.Panel()
    Private lblNombre As Object = New System.Windows.Forms.Label()
    Private PictureBox6 As Object = New System.Windows.Forms.PictureBox()
    Private Linea1 As Object = New System.Windows.Forms.Label()
    Private Linea2 As Object = New System.Windows.Forms.Label()
    Private Linea3 As Object = New System.Windows.Forms.Label()
    Dim dr As SqlDataReader
    Public sentencia_where As String = ""
    Dim Direccion As Object
    Dim Tira As String
    Dim items As Integer = 0
    ''' <summary>
    ''' Set only by Accept or Enter. Closing reads it to choose OK or Cancel, so it is the single
    ''' source of the dialog result.
    ''' </summary>
    Private encontrado As Boolean
    ''' <summary>
    ''' Color names taken from the pickers in ColorChanged. They stay Nothing until a colour change
    ''' event fires, and Closing writes them to the XML as they are.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    Private funcionbuscarcuenta As New Funcion.Funcion

    Public Sub New()
        MyBase.New()
        'Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        Skin()

    End Sub

    Public Sub Skin()
        ' Every header image is read from the resources of Madre, not of this form, so those
        ' resource names must exist there.
        Dim resources As New System.Resources.ResourceManager(GetType(Madre))
        ' These chrome fields are declared As Object, so every property set in this method is
        ' late-bound. A misspelled member or wrong value type fails only at run time.
        PanBtn.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImagenEncabezado
        '
        ImagenEncabezado.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        ImagenEncabezado.Cursor = System.Windows.Forms.Cursors.Default
        ImagenEncabezado.Image = CType(resources.GetObject("ImagenEncabezado.Image"), System.Drawing.Image)
        ImagenEncabezado.Location = New System.Drawing.Point(0, 0)
        ImagenEncabezado.Name = "ImagenEncabezado"
        ImagenEncabezado.Size = New System.Drawing.Size(Me.Size.Width, 19)
        ImagenEncabezado.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        ImagenEncabezado.TabIndex = 5
        ImagenEncabezado.TabStop = False
        '
        'btnMaximizar1
        '
        btnMaximizar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnMaximizar1.Cursor = System.Windows.Forms.Cursors.Default
        btnMaximizar1.Image = CType(resources.GetObject("btnMaximizar1.Image"), System.Drawing.Image)
        btnMaximizar1.Location = New System.Drawing.Point(18, 0)
        btnMaximizar1.Name = "btnMaximizar1"
        btnMaximizar1.Size = New System.Drawing.Size(19, 19)
        btnMaximizar1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        btnMaximizar1.TabIndex = 13
        btnMaximizar1.TabStop = False
        '
        'btnCerrar
        '
        btnCerrar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnCerrar.Cursor = System.Windows.Forms.Cursors.Default
        btnCerrar.Image = CType(resources.GetObject("btnCerrar.Image"), System.Drawing.Image)
        ' Placed from the right edge. For example, a form 300 wide puts the 20-wide close image at
        ' x = 280, flush with the border.
        btnCerrar.Location = New System.Drawing.Point(Me.Size.Width - 20, 0)
        btnCerrar.Name = "btnCerrar"
        btnCerrar.Size = New System.Drawing.Size(20, 19)
        btnCerrar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        btnCerrar.TabIndex = 12
        btnCerrar.TabStop = True
        '
        'btnMinimizar
        '
        btnMinimizar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnMinimizar.Cursor = System.Windows.Forms.Cursors.Arrow
        btnMinimizar.Image = CType(resources.GetObject("btnMinimizar.Image"), System.Drawing.Image)
        btnMinimizar.Location = New System.Drawing.Point(0, 0)
        btnMinimizar.Name = "btnMinimizar"
        btnMinimizar.Size = New System.Drawing.Size(19, 19)
        btnMinimizar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        btnMinimizar.TabIndex = 10
        btnMinimizar.TabStop = False
        '
        'btnMaximizar2
        '
        btnMaximizar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnMaximizar2.Cursor = System.Windows.Forms.Cursors.Default
        btnMaximizar2.Image = CType(resources.GetObject("btnMaximizar2.Image"), System.Drawing.Image)
        btnMaximizar2.Location = New System.Drawing.Point(18, 0)
        btnMaximizar2.Name = "btnMaximizar2"
        btnMaximizar2.Size = New System.Drawing.Size(19, 19)
        btnMaximizar2.TabIndex = 9
        btnMaximizar2.TabStop = False
        ' This second maximise image starts hidden. It is configured like the others but is never
        ' added to Controls here.
        btnMaximizar2.Visible = False
        '
        'PanBtn
        '
        PanBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        PanBtn.Cursor = System.Windows.Forms.Cursors.Default
        PanBtn.Location = New System.Drawing.Point(Me.Size.Width - 19, 0)
        PanBtn.Name = "PanBtn"
        PanBtn.Size = New System.Drawing.Size(19, 19)
        PanBtn.TabIndex = 14
        '
        'lblNombre
        '
        lblNombre.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblNombre.ForeColor = System.Drawing.Color.White
        lblNombre.Image = CType(resources.GetObject("lblNombre.Image"), System.Drawing.Image)
        lblNombre.Location = New System.Drawing.Point(20, 1)
        lblNombre.Name = "lblNombre"
        lblNombre.Size = New System.Drawing.Size(180, 16)
        lblNombre.TabIndex = 16
        lblNombre.Text = "Buscar Código"
        '
        'PictureBox6
        '
        PictureBox6.BackColor = System.Drawing.Color.Transparent
        PictureBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        PictureBox6.Cursor = System.Windows.Forms.Cursors.Default
        PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        PictureBox6.Location = New System.Drawing.Point(0, 0)
        PictureBox6.Name = "PictureBox6"
        PictureBox6.Size = New System.Drawing.Size(19, 19)
        PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        PictureBox6.TabIndex = 15
        PictureBox6.TabStop = False
        '
        'Linea1
        '
        Linea1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Linea1.BackColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Linea1.Cursor = System.Windows.Forms.Cursors.Default
        Linea1.Location = New System.Drawing.Point(0, 0)
        Linea1.Name = "Linea1"
        ' Linea1, Linea2 and Linea3 form a 2-pixel dark frame on the left, right and bottom. Their
        ' anchors keep them on those edges as the form resizes.
        Linea1.Size = New System.Drawing.Size(2, Me.Size.Height)
        Linea1.TabIndex = 272
        '
        'Linea2
        '
        Linea2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Linea2.BackColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Linea2.Cursor = System.Windows.Forms.Cursors.SizeWE
        Linea2.Location = New System.Drawing.Point(Me.Size.Width - 2, 0)
        Linea2.Name = "Linea2"
        Linea2.Size = New System.Drawing.Size(2, Me.Size.Height)
        Linea2.TabIndex = 273
        '
        'Linea3
        '
        Linea3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Linea3.BackColor = System.Drawing.Color.FromArgb(64, 64, 64)
        Linea3.Cursor = System.Windows.Forms.Cursors.SizeNS
        Linea3.Location = New System.Drawing.Point(0, Me.Size.Height - 2)
        Linea3.Name = "Linea3"
        Linea3.Size = New System.Drawing.Size(Me.Size.Width, 2)
        Linea3.TabIndex = 274
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.Color.SteelBlue
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        Me.TopLeftColor.Location = New System.Drawing.Point(0, 19)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(12, 12)
        Me.TopLeftColor.TabIndex = 277
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.Color.PapayaWhip
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.BottomRightColor.Location = New System.Drawing.Point(Me.Size.Width - 13, Me.Size.Height - 13)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 278
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        '
        'Formulario
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(230, 230, 230)
        ' With FormBorderStyle None, the client area equals the whole form, so the outer size is
        ' copied straight across.
        Me.ClientSize = New System.Drawing.Size(Me.Size.Width, Me.Size.Height)
        ' Controls added earlier sit in front in the z-order. The frame lines and pickers
        ' therefore draw above the header image and close button. Only these eight chrome items
        ' are added.
        Me.Controls.Add(Linea3)
        Me.Controls.Add(Linea2)
        Me.Controls.Add(Linea1)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(lblNombre)
        Me.Controls.Add(ImagenEncabezado)
        Me.Controls.Add(btnCerrar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        ' False skips an immediate layout pass, and the anchors take effect on the next resize.
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' A single handler serves both pickers, so a change to either colour repaints and re-reads
    ''' both names.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Changes in color trigger the repainting of the background
        Me.Refresh()
        ' Color.Name gives the known colour name, or the ARGB value in hex for other colours,
        ' which Configuraciones turns back into a colour with Funcion.AColor. These two calls
        ' must stay paired for the saved colours to round-trip.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the whole client area as a gradient running from TopLeftColor at the upper left to
    ''' BottomRightColor at the lower right.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Draw gradient background
        Dim b As Brush
        ' An empty ClientRectangle, as when the form is minimised, makes the LinearGradientBrush
        ' constructor throw. The empty Catch then leaves the background unpainted instead of
        ' failing the paint.
        Try
            b = New System.Drawing.Drawing2D.LinearGradientBrush( _
            Me.ClientRectangle, _
            TopLeftColor.Color, _
            BottomRightColor.Color, _
            System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            ' b stays Nothing when the constructor throws, so it is disposed only when it was
            ' actually created.
            If Not b Is Nothing Then
                b.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The gradient depends on the client size, so a full Refresh is forced or stale bands would
    ''' remain after resizing.
    ''' </summary>
    Private Sub BuscarCod_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Redraw background if form is resized
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads per-user settings from ElriVo.xml in the folder of the executing assembly. The file
    ''' and its configuration/Usuario element must exist, or Load throws.
    ''' </summary>
    Sub Configuraciones()

        'CARGAR DEFINICIONES A TABLA XML EN EL USUARIO

        Dim strExeFilePath As String = Assembly.GetExecutingAssembly().Location

        Dim strWorkPath As String = Path.GetDirectoryName(strExeFilePath)

        Dim fi As New FileInfo(strWorkPath & "\ElriVo.xml")

        Dim xmlDoc As New XmlDocument()
        xmlDoc.Load(fi.FullName)

        Dim xmlNode As XmlNode


        ' Walks the direct children of Usuario. Only "add" elements are examined, and each one
        ' needs both key and value attributes, because GetNamedItem returns Nothing for a missing
        ' attribute and .Value would then throw.
        For Each xmlNode In xmlDoc("configuration")("Usuario")

            If xmlNode.Name = "add" Then

                If xmlNode.Attributes.GetNamedItem("key").Value = "BuscarCodigo" Then
                    If xmlNode.Attributes.GetNamedItem("value").Value = "1" Then

                    End If
                    If xmlNode.Attributes.GetNamedItem("value").Value = "2" Then

                    End If

                End If
                ' The stored text goes through Funcion.AColor, the counterpart of the Color.Name
                ' strings saved on Closing.
                If xmlNode.Attributes.GetNamedItem("key").Value = "BuscarCodColor1" Then
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(xmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xmlNode.Attributes.GetNamedItem("key").Value = "BuscarCodColor2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(xmlNode.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next

    End Sub

    Private Sub texto()
        Label22.Text = "Ingrese Código"
    End Sub


    ''' <summary>
    ''' A new parametros is built on every read, with CodBuscar copied from txtResultado. After a
    ''' successful search it holds the numeric code. It holds "nothingCod" for empty input and
    ''' "nothing" for Cancel or Escape. It holds "" when the code was not found, because Load
    ''' cleared it and nothing sets it on that path.
    ''' </summary>
    Public ReadOnly Property ResultadoBusqueda() As parametros
        Get

            Dim pasarCodBuscar As New parametros()
            pasarCodBuscar.CodBuscar = txtResultado.Text
            Return (pasarCodBuscar)

        End Get
    End Property

    ''' <summary>
    ''' Applies fonts and fore colours to the direct children of elControl only, not to controls
    ''' nested in containers. Matching uses the exact runtime type name, so subclasses with other
    ''' names are left untouched.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim funcion As New Funcion.Funcion
        Dim TAMANOLETRA1 As Single
        Dim TAMANOLETRA2 As Single
        Dim TAMANOLETRA3 As Single
        Dim TAMANOLETRA4 As Single

        ' Each size is the configured value plus 0.25 point; for example, a TAMANO1 of 8 gives
        ' 8.25. CDbl throws if the value is not numeric.
        TAMANOLETRA1 = CDbl(TAMANO1) + 0.25
        TAMANOLETRA2 = CDbl(TAMANO2) + 0.25
        TAMANOLETRA3 = CDbl(TAMANO3) + 0.25
        TAMANOLETRA4 = CDbl(TAMANO4) + 0.25

        For Each ctl As System.Windows.Forms.Control In elControl.Controls

            If ctl.GetType.Name = "TextBox" Or ctl.GetType.Name = "RadioButton" Or ctl.GetType.Name = "TxtConta" Or ctl.GetType.Name = "ComboBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", TAMANOLETRA1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' Each CONCOLOR value is split into red, green and blue through the Funcion colour
                ' helpers before FromArgb rebuilds it.
                ctl.ForeColor = System.Drawing.Color.FromArgb(funcion.ColorRed(CONCOLOR1), funcion.ColorGreen(CONCOLOR1), funcion.ColorBlue(CONCOLOR1))
            End If
            If ctl.GetType.Name = "Label" Or ctl.GetType.Name = "GroupBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", TAMANOLETRA2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(funcion.ColorRed(CONCOLOR2), funcion.ColorGreen(CONCOLOR2), funcion.ColorBlue(CONCOLOR2))
            End If
            If ctl.GetType.Name = "CheckBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", TAMANOLETRA1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(funcion.ColorRed(CONCOLOR4), funcion.ColorGreen(CONCOLOR4), funcion.ColorBlue(CONCOLOR4))
            End If
            If ctl.GetType.Name = "Button" Then
                ctl.Font = New Font("Microsoft Sans Serif", TAMANOLETRA3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(funcion.ColorRed(CONCOLOR3), funcion.ColorGreen(CONCOLOR3), funcion.ColorBlue(CONCOLOR3))
            End If

        Next
    End Sub

    Sub limpiar()

        Textbuscar.Text = ""

    End Sub

    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click

        ' Form.ActiveForm is whichever form is active at that moment, which for this modal dialog
        ' is itself. txtResultado is set after Close, and ResultadoBusqueda is read later, so the
        ' caller still sees "nothing".
        Form.ActiveForm.Close()
        txtResultado.Text = "nothing"

    End Sub

    ''' <summary>
    ''' The order matters: results are cleared first, fonts and colours are applied, the label text
    ''' is set, and then the saved gradient colours are loaded before focus moves to the search box.
    ''' </summary>
    Private Sub BuscarCod_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Textbuscar.Text = ""
        txtResultado.Text = ""
        AsignarEventos(Me)
        texto()
        Configuraciones()
        Textbuscar.Focus()
    End Sub

    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptar.Click
        Dim resultado As Long
        Dim resultado_string As Boolean
        ' Both lookups run before the empty check. The Long from Validar_Tabla becomes the
        ' returned code, while the Boolean from Validar_Tabla_cod_string alone decides whether it
        ' counts as found.
        resultado = sentFuncion.Validar_Tabla(CodigoBus, NombretablaBus, DescripcionBus, Textbuscar.Text, EmpCodigo, True)
        resultado_string = sentFuncion.Validar_Tabla_cod_string(CodigoBus, NombretablaBus, DescripcionBus, Textbuscar.Text, EmpCodigo)

        Dim formulario As New AnalisisPresupuesto

        If Textbuscar.Text <> "" Then


            If resultado_string = True Then

                encontrado = True
                ' The Long is converted implicitly to text. For example, if the lookup returns
                ' 1234, ResultadoBusqueda.CodBuscar is "1234" and Closing reports OK.
                txtResultado.Text = resultado
                Form.ActiveForm.Close()
            Else
                encontrado = False
                ' On a miss, txtResultado keeps the "" set in Load, and encontrado False makes
                ' Closing return Cancel.
                Form.ActiveForm.Close()
            End If
        Else
            Form.ActiveForm.Close()
            txtResultado.Text = "nothingCod"
        End If

    End Sub

    Private Sub Textbuscar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Textbuscar.KeyPress
        Dim resultado As Long
        Dim resultado_string As Boolean
        ' KeyPress fires before the typed character enters the box. On Enter, though, the text is
        ' already complete because Enter adds no character.
        resultado = sentFuncion.Validar_Tabla(CodigoBus, NombretablaBus, DescripcionBus, Textbuscar.Text, EmpCodigo, True)
        resultado_string = sentFuncion.Validar_Tabla_cod_string(CodigoBus, NombretablaBus, DescripcionBus, Textbuscar.Text, EmpCodigo)
        Dim tecla As Short = Asc(e.KeyChar)

        Dim formulario As New AnalisisPresupuesto

        ' Enter (13) repeats the Accept logic and Escape (27) repeats Cancel, so the dialog works
        ' from the keyboard alone.
        If tecla = 13 Then

            If Textbuscar.Text <> "" Then
                If resultado_string = True Then
                    encontrado = True
                    txtResultado.Text = resultado
                    Form.ActiveForm.Close()
                Else
                    encontrado = False
                    Form.ActiveForm.Close()
                End If
            Else
                Form.ActiveForm.Close()
                txtResultado.Text = "nothingCod"
            End If
        End If
        If tecla = 27 Then
            Form.ActiveForm.Close()
            txtResultado.Text = "nothing"
        End If

        ' A key char of code 0 is marked handled so the text box ignores it.
        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Closing runs on every close, whichever path triggered it. DialogResult comes only from
    ''' encontrado, so empty input, a code not found, Cancel and Escape all return Cancel. The
    ''' colours are written back on every close, so ElriVo.xml must exist beside the assembly with
    ''' a configuration/Usuario element, or closing throws.
    ''' </summary>
    Private Sub BuscarCod_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If encontrado Then
            Me.DialogResult = DialogResult.OK
        Else
            Me.DialogResult = DialogResult.Cancel
        End If


        Dim strExeFilePath As String = Assembly.GetExecutingAssembly().Location

        Dim strWorkPath As String = Path.GetDirectoryName(strExeFilePath)

        Dim fi As New FileInfo(strWorkPath & "\ElriVo.xml")

        Dim xmlDoc As New XmlDocument()
        xmlDoc.Load(fi.FullName)

        Dim xmlNode As XmlNode
        ' The same configuration/Usuario walk as Configuraciones, but only the two colour keys are
        ' rewritten. Every other entry keeps its value.
        For Each xmlNode In xmlDoc("configuration")("Usuario")
            If xmlNode.Name = "add" Then
                If xmlNode.Attributes.GetNamedItem("key").Value = "BuscarCodColor1" Then

                    xmlNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xmlNode.Attributes.GetNamedItem("key").Value = "BuscarCodColor2" Then

                    xmlNode.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        ' The whole document is saved over the original file on every close, including Cancel and
        ' Escape.
        xmlDoc.Save(fi.FullName)

    End Sub

    Private Sub Textbuscar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Textbuscar.TextChanged

    End Sub
End Class
End Namespace
