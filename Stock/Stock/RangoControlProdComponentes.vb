' A form for choosing a range of original product codes and a detail mode, and for launching a
' report with them. It also draws its own borderless frame and a diagonal gradient background. On
' load, AsignarEventos styles the direct child controls, Limpiar and texto reset the inputs and
' captions, and Configuraciones applies the saved window state and gradient colours from an XML
' settings file. The closing handler writes the window state, plus the Color1 and Color2 strings
' kept up to date by ColorChanged, back to that file. The Mostrar button runs ArmarCondicion,
' which fills condiciones and Detalle, and then calls InformeControlProdComponentes.
Namespace stock
Partial Public Class RangoControlProdComponentes
    Inherits System.Windows.Forms.Form
    Private SentInformes As New Global.SentInformes.Informes
    Private sentFuncion As New Funcion.Funcion

#Region "Variables"
    ''' <summary>
    ''' Color1 and Color2 hold the picker colours as Color.Name text and are written to the settings
    ''' file on close. They stay Nothing until a ColorChanged event fires.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Dim actual As Integer
    ''' <summary>
    ''' These frame controls are declared without a type, so they are Object and every property set
    ''' on them in Skin is late-bound.
    ''' </summary>
    Dim ImagenEncabezado = New PictureBox
    Dim btnMaximizar1 = New PictureBox
    Dim btnCerrar = New PictureBox
    Dim btnMinimizar = New PictureBox
    Dim btnMaximizar2 = New PictureBox
    Dim PanBtn = New Panel
    Dim lblNombre = New Label
    Dim PictureBox6 = New PictureBox
    Dim Linea1 = New Label
    Dim Linea2 = New Label
    Dim Linea3 = New Label

#End Region

    ''' <summary>
    ''' Skin must run after InitializeComponent because it reads Me.Size and configures
    ''' TopLeftColor, BottomRightColor and cmdCerrar, which InitializeComponent creates.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Skin()
    End Sub

    Public Sub Skin()
        ' Images are read from the resources compiled for the Madre type, not from this form's
        ' resources, so each key such as "btnCerrar.Image" must exist there.
        Dim Imagenes As New System.Resources.ResourceManager(GetType(Madre))

        '
        ' PanBtn
        '
        Me.PanBtn.SuspendLayout()
        ' Layout is suspended while the positions below are computed from the current form size,
        ' then resumed at the end without forcing an immediate layout pass.
        Me.SuspendLayout()
        '
        ' ImagenEncabezado
        '
        ImagenEncabezado.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        ImagenEncabezado.Cursor = System.Windows.Forms.Cursors.Default
        ImagenEncabezado.Image = CType(Imagenes.GetObject("ImagenEncabezado.Image"), System.Drawing.Image)
        ImagenEncabezado.Location = New System.Drawing.Point(0, 0)
        ImagenEncabezado.Name = "ImagenEncabezado"
        ' The header strip is sized to the form width at the moment Skin runs. Its Left and Right
        ' anchors then stretch it as the form is resized.
        ImagenEncabezado.Size = New System.Drawing.Size(Me.Size.Width, 19)
        ImagenEncabezado.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        ImagenEncabezado.TabIndex = 5
        ImagenEncabezado.TabStop = False
        '
        ' btnMaximizar1
        '
        btnMaximizar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnMaximizar1.Cursor = System.Windows.Forms.Cursors.Default
        btnMaximizar1.Image = CType(Imagenes.GetObject("btnMaximizar1.Image"), System.Drawing.Image)
        btnMaximizar1.Location = New System.Drawing.Point(18, 0)
        btnMaximizar1.Name = "btnMaximizar1"
        btnMaximizar1.Size = New System.Drawing.Size(19, 19)
        btnMaximizar1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        btnMaximizar1.TabIndex = 13
        btnMaximizar1.TabStop = False
        '
        ' btnCerrar
        '
        btnCerrar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnCerrar.Cursor = System.Windows.Forms.Cursors.Default
        btnCerrar.Image = CType(Imagenes.GetObject("btnCerrar.Image"), System.Drawing.Image)
        ' The close image is placed flush with the right edge; on a 400-pixel-wide form it sits at
        ' x = 380 and is 20 pixels wide.
        btnCerrar.Location = New System.Drawing.Point(Me.Size.Width - 20, 0)
        btnCerrar.Name = "btnCerrar"
        btnCerrar.Size = New System.Drawing.Size(20, 19)
        btnCerrar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        btnCerrar.TabIndex = 12
        btnCerrar.TabStop = False
        '
        ' btnMinimizar
        '
        btnMinimizar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnMinimizar.Cursor = System.Windows.Forms.Cursors.Arrow
        btnMinimizar.Image = CType(Imagenes.GetObject("btnMinimizar.Image"), System.Drawing.Image)
        btnMinimizar.Location = New System.Drawing.Point(0, 0)
        btnMinimizar.Name = "btnMinimizar"
        btnMinimizar.Size = New System.Drawing.Size(19, 19)
        btnMinimizar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        btnMinimizar.TabIndex = 10
        btnMinimizar.TabStop = False
        '
        ' btnMaximizar2
        '
        btnMaximizar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnMaximizar2.Cursor = System.Windows.Forms.Cursors.Default
        btnMaximizar2.Image = CType(Imagenes.GetObject("btnMaximizar2.Image"), System.Drawing.Image)
        btnMaximizar2.Location = New System.Drawing.Point(18, 0)
        btnMaximizar2.Name = "btnMaximizar2"
        btnMaximizar2.Size = New System.Drawing.Size(19, 19)
        btnMaximizar2.TabIndex = 9
        btnMaximizar2.TabStop = False
        btnMaximizar2.Visible = False
        '
        ' PanBtn
        '
        PanBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Top), System.Windows.Forms.AnchorStyles)
        PanBtn.Cursor = System.Windows.Forms.Cursors.Default
        PanBtn.Location = New System.Drawing.Point(Me.Size.Width - 19, 0)
        PanBtn.Name = "PanBtn"
        PanBtn.Size = New System.Drawing.Size(19, 19)
        PanBtn.TabIndex = 14
        '
        ' lblNombre
        '
        lblNombre.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblNombre.ForeColor = System.Drawing.Color.White
        lblNombre.Image = CType(Imagenes.GetObject("lblNombre.Image"), System.Drawing.Image)
        lblNombre.Location = New System.Drawing.Point(20, 1)
        lblNombre.Name = "lblNombre"
        lblNombre.Size = New System.Drawing.Size(180, 16)
        lblNombre.TabIndex = 16
        lblNombre.Text = "Elrivo Productos/Componentes"
        '
        ' PictureBox6
        '
        PictureBox6.BackColor = System.Drawing.Color.Transparent
        PictureBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        PictureBox6.Cursor = System.Windows.Forms.Cursors.Default
        PictureBox6.Image = CType(Imagenes.GetObject("PictureBox6.Image"), System.Drawing.Image)
        PictureBox6.Location = New System.Drawing.Point(0, 0)
        PictureBox6.Name = "PictureBox6"
        PictureBox6.Size = New System.Drawing.Size(19, 19)
        PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        PictureBox6.TabIndex = 15
        PictureBox6.TabStop = False
        '
        ' Linea1
        '
        Linea1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Top), System.Windows.Forms.AnchorStyles)
        ' Linea1, Linea2 and Linea3 are 2-pixel dark grey strips that act as the left, right and
        ' bottom borders, because the form has no system border.
        Linea1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Linea1.Cursor = System.Windows.Forms.Cursors.Default
        Linea1.Location = New System.Drawing.Point(0, 0)
        Linea1.Name = "Linea1"
        Linea1.Size = New System.Drawing.Size(2, Me.Size.Height)
        Linea1.TabIndex = 272
        '
        ' Linea2
        '
        Linea2.Anchor = CType((System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Top), System.Windows.Forms.AnchorStyles)
        Linea2.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Linea2.Cursor = System.Windows.Forms.Cursors.SizeWE
        ' With a 400x300 form, Linea2 starts at x = 398 and is 300 high. Its Top, Bottom and Right
        ' anchors keep it on the right edge through resizes.
        Linea2.Location = New System.Drawing.Point(Me.Size.Width - 2, 0)
        Linea2.Name = "Linea2"
        Linea2.Size = New System.Drawing.Size(2, Me.Size.Height)
        Linea2.TabIndex = 273
        '
        ' Linea3
        '
        Linea3.Anchor = CType((System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Linea3.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Linea3.Cursor = System.Windows.Forms.Cursors.SizeNS
        ' The bottom strip starts at y = Height - 2 (298 for a 300-high form) and spans the full
        ' width. Its anchors keep it glued to the bottom.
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
        ' The 12x12 picker is placed 13 pixels in from the bottom-right corner, for example at
        ' (387, 287) on a 400x300 form. The Bottom and Right anchors keep it there.
        Me.BottomRightColor.Location = New System.Drawing.Point(Me.Size.Width - 13, Me.Size.Height - 13)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 278
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        '
        ' PanBtn
        '
        PanBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)

        '
        'cmdCerrar
        '
        Me.cmdCerrar.BackColor = System.Drawing.Color.Transparent
        ' cmdCerrar is given the same spot and size as btnCerrar, so the clickable designer
        ' control overlays the close image.
        Me.cmdCerrar.Location = New System.Drawing.Point(Me.Size.Width - 20, 0)
        Me.cmdCerrar.Size = New System.Drawing.Size(20, 19)
        Me.cmdCerrar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.cmdCerrar.TabStop = False
        '
        ' RangoControlProdComponentes
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(Me.Size.Width, Me.Size.Height)
        ' Controls added first are at the front of the z-order. The border strips and pickers
        ' therefore draw above the header, and lblNombre, added before ImagenEncabezado, shows on
        ' top of the header image.
        Me.Controls.Add(Linea3)
        Me.Controls.Add(Linea2)
        Me.Controls.Add(Linea1)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(lblNombre)
        Me.Controls.Add(ImagenEncabezado)
        Me.Controls.Add(btnCerrar)
        ' With no system border, the strips, header and close control above are the only window
        ' frame.
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Text = "Rango de Balances"
        Me.ResumeLayout(False)

    End Sub

    ''' <summary>
    ''' Both pickers share this handler. The colours are kept as Color.Name strings so that the
    ''' closing handler can save them and Configuraciones can rebuild them by name or from hex ARGB.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, _
    BottomRightColor.ColorChanged
        ' A repaint is requested so the gradient is redrawn with the new picker colour;
        ' OnPaintBackground reads the pickers directly, not Color1 or Color2.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        ' The base OnPaintBackground is not called; the gradient fill replaces the default
        ' background entirely.
        Dim Brush As Drawing.Brush = Nothing
        Try
            ' The inner Try swallows any failure while building or using the brush, for example a
            ' zero-size client rectangle while minimised, so painting never raises. The Finally
            ' still releases the brush.
            Try
                ' ForwardDiagonal runs the blend from the top-left corner (TopLeftColor) to the
                ' bottom-right corner (BottomRightColor) across the whole client area.
                Brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, _
                BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(Brush, Me.ClientRectangle)
            Catch
            End Try
        Finally
            If Not Brush Is Nothing Then Brush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched over the full client rectangle, so any size change alters every
    ''' pixel. A full refresh is forced rather than only painting the newly exposed area.
    ''' </summary>
    Private Sub Linea_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Only "add" children of
    ''' configuration/Usuario are looked at, each matched by its "key" attribute. If the file is
    ''' missing, XmlDocument.Load raises, and nothing here catches it.
    ''' </summary>
    Public Sub Configuraciones()
        Dim Configuracion As System.Reflection.Assembly
        Dim cRuta As String
        Dim Ruta As String
        Dim miconfig As System.IO.FileInfo
        Dim doc As New System.Xml.XmlDocument
        Dim child As System.Xml.XmlNode

        'Se establece la ruta a buscar
        Configuracion = System.Reflection.Assembly.GetExecutingAssembly
        ' The file is looked for next to the running assembly; if the assembly is at
        ' C:\App\Stock.exe, the path becomes C:\App\ElriVo.xml.
        cRuta = Configuracion.[Location]
        Ruta = cRuta
        Ruta = System.IO.Path.GetDirectoryName(cRuta)
        miconfig = New System.IO.FileInfo(Ruta & "\ElriVo.xml")
        doc.Load(miconfig.FullName)
        ' Every "add" element under configuration/Usuario must carry a "key" attribute, and
        ' matching ones a "value" attribute. A missing attribute makes GetNamedItem return Nothing
        ' and the property access throws.
        For Each child In doc.Item("configuration").Item("Usuario")
            If child.Name = "add" Then
                If child.Attributes.GetNamedItem("key").Value = "RangoControlProdComponentes" Then
                    ' Only the text "1" maximises the form; any other value, including "0" or an
                    ' empty string, gives the normal state.
                    If child.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If
                If child.Attributes.GetNamedItem("key").Value = "RangoControlProdComponentesColor1" Then
                    ' The saved text is turned back into a Color by Funcion.AColor and assigned to
                    ' the picker, which the background paint then uses.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(child.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If child.Attributes.GetNamedItem("key").Value = "RangoControlProdComponentesColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(child.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' Writes the window state and colours back into ElriVo.xml. Only entries that already exist
    ''' are updated; a key absent from the file is never added.
    ''' </summary>
    Private Sub RangoConciBancaria_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Configuracion As System.Reflection.Assembly
        Dim cRuta As String
        Dim Ruta As String
        Dim miconfig As System.IO.FileInfo
        Dim doc As New System.Xml.XmlDocument
        Dim child As System.Xml.XmlNode

        Configuracion = System.Reflection.Assembly.GetExecutingAssembly
        cRuta = Configuracion.[Location]
        Ruta = cRuta
        Ruta = System.IO.Path.GetDirectoryName(cRuta)
        miconfig = New System.IO.FileInfo(Ruta & "\ElriVo.xml")
        doc.Load(miconfig.FullName)
        ' This loop uses the same matching rules as Configuraciones, so the keys read at load and
        ' written here stay paired.
        For Each child In doc.Item("configuration").Item("Usuario")
            If child.Name = "add" Then
                If child.Attributes.GetNamedItem("key").Value = "RangoControlProdComponentes" Then
                    If WindowState = FormWindowState.Maximized Then
                        ' The window state is stored as "1" for maximised and "0" otherwise.
                        ' Minimised is saved as "0" and restores to normal next time.
                        child.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        child.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If child.Attributes.GetNamedItem("key").Value = "RangoControlProdComponentesColor1" Then
                    ' Color1 and Color2 are the Color.Name strings captured in ColorChanged, not
                    ' values read from the pickers at this point.
                    child.Attributes.GetNamedItem("value").Value = Color1
                End If
                If child.Attributes.GetNamedItem("key").Value = "RangoControlProdComponentesColor2" Then
                    child.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        ' The whole document is saved back over the same file, so other entries under
        ' configuration are kept as they were loaded.
        doc.Save(miconfig.FullName)

    End Sub


#Region "Funciones y Subs"
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short = Asc(e.KeyChar)
        Select Case tecla
            ' Code 27 is Escape, so pressing Escape in any control that has this handler closes
            ' the form and triggers the settings save.
            Case 27
                Me.Close()
        End Select
    End Sub

    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim fun As New Funcion.Funcion
        ' Each font size is the global size from Principal plus 0.25 point; a TAMANO1 of 8 gives
        ' 8.25.
        Dim TamCombo1 As Single = Principal.TAMANO1 + 0.25 ' Textbox  y Otros
        Dim TamCombo2 As Single = Principal.TAMANO2 + 0.25 ' Labels y Otros
        Dim TamCombo3 As Single = Principal.TAMANO3 + 0.25 ' Boton
        Dim TamCombo4 As Single = Principal.TAMANO4 + 0.25

        ' Only the direct children of the given control are visited. Controls nested inside a
        ' GroupBox or panel get no Escape handler and no styling.
        For Each ctrl As Windows.Forms.Control In elControl.Controls
            AddHandler ctrl.KeyPress, AddressOf Salir
            ' Matching is by exact runtime type name, so a subclass with a different name is not
            ' styled, except the named TxtConta type.
            If ctrl.GetType.Name = "TextBox" Or ctrl.GetType.Name = "RadioButton" _
            Or ctrl.GetType.Name = "TxtConta" Or ctrl.GetType.Name = "ComboBox" Then
                ctrl.Font = New Font("Microsoft Sans Serif", TamCombo1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The fore colour is rebuilt from the red, green and blue parts that Funcion
                ' extracts from the global CONCOLOR setting for this control group.
                ctrl.ForeColor = Color.FromArgb(fun.ColorRed(Principal.CONCOLOR1), fun.ColorGreen(Principal.CONCOLOR1), fun.ColorBlue(Principal.CONCOLOR1))
            End If
            If ctrl.GetType.Name = "Label" Or ctrl.GetType.Name = "GroupBox" Then
                ctrl.Font = New Font("Microsoft Sans Serif", TamCombo2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(fun.ColorRed(Principal.CONCOLOR2), fun.ColorGreen(Principal.CONCOLOR2), fun.ColorBlue(Principal.CONCOLOR2))
            End If
            If ctrl.GetType.Name = "CheckBox" Then
                ctrl.Font = New Font("Microsoft Sans Serif", TamCombo1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(fun.ColorRed(Principal.CONCOLOR4), fun.ColorGreen(Principal.CONCOLOR4), fun.ColorBlue(Principal.CONCOLOR4))
            End If
            If ctrl.GetType.Name = "Button" Then
                ctrl.Font = New Font("Microsoft Sans Serif", TamCombo3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(fun.ColorRed(Principal.CONCOLOR3), fun.ColorGreen(Principal.CONCOLOR3), fun.ColorBlue(Principal.CONCOLOR3))
            End If
        Next
    End Sub

    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        ' The text "0" means there is nothing to show; any other text is passed to the WinPopup1
        ' control with its display options.
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True    'con veces
            WinPopup1.WinPopupGosthSpeed = 25     'Velocidad
            WinPopup1.WinPopupAutoShow = True    'efecto
            WinPopup1.WinPopupGosth = True   'estilo
        End If
    End Sub

    Public Sub Limpiar()
        ' Both codes and both description labels are emptied, and each Tag goes back to 0, which
        ' the lookup handlers use to mean that no product is chosen.
        TextBox1.Text = "" : TextBox2.Text = "" : Label18.Text = "" : Label30.Text = "" 
        ' campo_clave_tablas is reset to 0 so the key left by an earlier lookup no longer applies.
        ' RadioButton2 being checked makes ArmarCondicion choose Detalle = 2.
        campo_clave_tablas = 0 : TextBox1.Tag = 0 : TextBox2.Tag = 0 
        TextBox1.Focus() : RadioButton2.Checked = True
    End Sub
    Public Sub texto()

        Label1.Text = "Desde Codigo Original"
        Label13.Text = "Hasta Codigo Original"
        ' The ampersand makes the next letter an Alt accelerator, so Alt+M runs Mostrar and Alt+L
        ' runs Limpiar.
        cmdActualiza.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
    End Sub
#End Region

    Private Sub RangoConciBancaria_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Configuraciones runs last so the saved window state and colours override the designer
        ' values. AsignarEventos runs first so Limpiar's focus call lands on an already styled
        ' form.
        AsignarEventos(Me) : Limpiar() : texto() : Configuraciones()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        ' Code 13 is Enter, which moves on to the upper bound box; the key is not suppressed here.
        If tecla = 13 Then TextBox2.Focus()
        If tecla = 42 Then '*
            ' A '*' opens the product lookup searched on CODIGOORIGINAL. When it returns, its
            ' result is read from the shared fields campo_clave_tablas, campo_numero_tablas and
            ' campo_descripcion_tablas.
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOORIGINAL", "Buscar Codigo Original", "", "", "", "CODIGOBARRA", "Cod.producto", "", "", "", "", "", "")
            ' A key of "0" means the lookup ended with no selection, so the box, its Tag and its
            ' description are cleared.
            If campo_clave_tablas = "0" Then
                TextBox1.Tag = 0 : TextBox1.Text = "" : Label18.Text = ""
            Else
                TextBox1.Tag = campo_clave_tablas : TextBox1.Text = campo_numero_tablas : Label18.Text = campo_descripcion_tablas
            End If
            ' Setting tecla to 0 marks the '*' as consumed, so the Handled line below keeps it
            ' from being typed into the box.
            tecla = 0
        End If

        If tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Short = Asc(e.KeyChar) : Dim numeros As Object
        ' Only letters (including Spanish accented letters and ñ), digits, the symbols / & # @ *,
        ' backspace, Enter and space are allowed in the upper bound box.
        numeros = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789*" & Chr(8) & Chr(13) & " "
        ' Any other character turns tecla into 0 and is swallowed. Typing '-' finds no match in
        ' the list, so InStr gives 0 and the key is dropped.
        If InStr(numeros, Chr(tecla)) = 0 Then tecla = 0
        ' Enter moves focus to the Mostrar button so a second Enter runs the report.
        If tecla = 13 Then cmdActualiza.Focus()

        If tecla = 42 Then '*
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOORIGINAL", "Buscar Codigo Original", "", "", "", "CODIGOBARRA", "Cod.producto", "", "", "", "", "", "")
            If campo_clave_tablas = "0" Then
                TextBox2.Tag = 0 : TextBox2.Text = "" : Label30.Text = ""
            Else
                TextBox2.Tag = campo_clave_tablas : TextBox2.Text = campo_numero_tablas : Label30.Text = campo_descripcion_tablas
            End If
            tecla = 0
        End If


        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            ' Up and Down both switch to the other code box, since there are only two inputs.
            Case Keys.Up : TextBox2.Focus()
            Case Keys.Down : TextBox2.Focus()
        End Select

    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox1.Focus()
            Case Keys.Down : TextBox1.Focus()
        End Select

    End Sub


    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar() : TextBox1.Focus()
    End Sub
    Public Function Validaciones() As Boolean
        ' Both checks have empty bodies and the function returns True on every path, so
        ' cmdActualiza_Click always goes on to build the condition.
        If TextBox1.Text.Trim = "" Then
        End If
        If TextBox2.Text.Trim.Length = 0 Then
        End If
        Return True
    End Function


    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
    End Sub

    Private Sub cmdActualiza_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdActualiza.Click
        If Validaciones() = True Then
            ' ArmarCondicion runs first, so condiciones and Detalle reflect the current inputs
            ' when InformeControlProdComponentes is called.
            ArmarCondicion() : InformeControlProdComponentes()
        End If
    End Sub

    ''' <summary>
    ''' condiciones is a SQL fragment that starts with "AND " and uses the alias P, so it is meant
    ''' to be appended after an existing WHERE clause.
    ''' </summary>
    Dim condiciones As String = ""
    Dim Detalle As Long
    Private Sub ArmarCondicion()
        ' The condition is rebuilt from scratch each time, so no bound from an earlier click
        ' carries over.
        condiciones = ""
        ' Single quotes are doubled before the values are put inside SQL literals. From "A10" to
        ' "B'2" gives "AND P.CODIGOORIGINAL >= 'A10' AND P.CODIGOORIGINAL <= 'B''2' ".
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND P.CODIGOORIGINAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' AND P.CODIGOORIGINAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
        ' With only one box filled, just that bound is applied; with both boxes empty, condiciones
        ' stays "" and no code bound is added.
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then condiciones = condiciones & "AND P.CODIGOORIGINAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' "
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND P.CODIGOORIGINAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
        ' Detalle is 1 when RadioButton1 is checked and 2 otherwise, which includes the state that
        ' Limpiar sets.
        If RadioButton1.Checked = True Then
            Detalle = 1
        Else
            Detalle = 2
        End If
    End Sub
    Private Function funFecha() As String
        Dim sFecha As String
        ' Obtiene el número de día de Now
        sFecha = Format(Now, "dd")
        ' Concatena el separador "/" para el formato típico
        ' aunque la Bios de los ordenadores podría estar en modo USA
        sFecha = sFecha & "/" & Format(Now, "MM")
        ' Siempre 4 dígitos para el año
        sFecha = sFecha & "/" & Format(Now, "yyyy")
        funFecha = sFecha
    End Function
    Private Sub cmdCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCerrar.Click
        ' Closing through this control raises the Closing event, so the window state and colours
        ' are saved just as they are for Escape.
        Me.Close()
    End Sub
    Private Sub CheckedListBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
            ' Up does nothing here, and Down sends focus to the first code box.
            Case Keys.Down : TextBox1.Focus()
        End Select

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
End Class
End Namespace
