' A borderless window whose title bar, edge lines and two corner color pickers are built in code,
' with a diagonal gradient background painted between the two picked colors. On load it reads the
' window state and both colors from ElriVo.xml beside the executable, then restyles the form's
' top-level controls from the Principal font and color settings. On closing it writes the same
' three keys back to that file, so what the user changes in one session is restored in the next.
' Accept, Cancel and Esc close the form and leave True or False in Tag.
Option Explicit On

Namespace stock
Partial Public Class FormatoComprobante
    Dim sentFuncion As New Funcion.Funcion
    Dim veces As Integer = 1
    Dim Acceso As Boolean
    Dim Password As String
    ''' <summary>
    ''' These chrome controls are typed Object, so every property assignment in Skin is resolved by
    ''' late binding at run time; a misspelled member fails only when Skin runs, not at compile
    ''' time.
    ''' </summary>
    Dim ImagenEncabezado As Object = New PictureBox
    Dim btnMaximizar1 As Object = New PictureBox
    Dim btnCerrar As Object = New PictureBox
    Dim btnMinimizar As Object = New PictureBox
    Dim btnMaximizar2 As Object = New PictureBox
    Dim PanBtn As Object = New Panel
    Dim lblNombre As Object = New Label
    Dim PictureBox6 As Object = New PictureBox
    Dim Linea1 As Object = New Label
    Dim Linea2 As Object = New Label
    Dim Linea3 As Object = New Label
    Dim dr As SqlClient.SqlDataReader
    ''' <summary>
    ''' Color names of the two pickers, refreshed on every color change and again when closing, and
    ''' written into ElriVo.xml under the FormatoComprobanteColor1 and FormatoComprobanteColor2
    ''' keys.
    ''' </summary>
    Dim color1, color2 As String

    Public Sub New()
        InitializeComponent()
        ' Skin must follow InitializeComponent because it sizes and places its controls from
        ' Me.Size, and it fills in properties of the designer-created color pickers.
        Skin()
    End Sub

    ''' <summary>
    ''' Images come from the resources of the Madre type, not of this form. Positions are computed
    ''' once from the current form size, and the anchors then keep the pieces in place on resize.
    ''' For a 400-pixel-wide form, PanBtn sits at x=345 with width 55, Linea2 at x=398 and
    ''' BottomRightColor at x=387.
    ''' </summary>
    Public Sub Skin()
        Dim manager As New System.Resources.ResourceManager(GetType(Madre))
        PanBtn.SuspendLayout()

        Me.SuspendLayout()
        ImagenEncabezado.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
        ImagenEncabezado.Cursor = System.Windows.Forms.Cursors.Default
        ImagenEncabezado.Image = CType(manager.GetObject("ImagenEncabezado.Image"), System.Drawing.Image)
        ImagenEncabezado.Location = New System.Drawing.Point(0, 0)
        ImagenEncabezado.Name = "ImagenEncabezado"
        ImagenEncabezado.Size = New System.Drawing.Size(Me.Size.Width, 19)
        ImagenEncabezado.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        ImagenEncabezado.TabIndex = 5
        ImagenEncabezado.TabStop = False

        btnMaximizar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnMaximizar1.Cursor = System.Windows.Forms.Cursors.Default
        btnMaximizar1.Image = CType(manager.GetObject("btnMaximizar1.Image"), System.Drawing.Image)
        btnMaximizar1.Location = New System.Drawing.Point(18, 0)
        btnMaximizar1.Name = "btnMaximizar1"
        btnMaximizar1.Size = New System.Drawing.Size(19, 19)
        btnMaximizar1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        btnMaximizar1.TabIndex = 13
        btnMaximizar1.TabStop = False

        btnCerrar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnCerrar.Cursor = System.Windows.Forms.Cursors.Default
        btnCerrar.Image = CType(manager.GetObject("btnCerrar.Image"), System.Drawing.Image)
        btnCerrar.Location = New System.Drawing.Point(35, 0)
        btnCerrar.Name = "btnCerrar"
        btnCerrar.Size = New System.Drawing.Size(20, 19)
        btnCerrar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        btnCerrar.TabIndex = 12
        btnCerrar.TabStop = False

        btnMinimizar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnMinimizar.Cursor = System.Windows.Forms.Cursors.Arrow
        btnMinimizar.Image = CType(manager.GetObject("btnMinimizar.Image"), System.Drawing.Image)
        btnMinimizar.Location = New System.Drawing.Point(0, 0)
        btnMinimizar.Name = "btnMinimizar"
        btnMinimizar.Size = New System.Drawing.Size(19, 19)
        btnMinimizar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        btnMinimizar.TabIndex = 10
        btnMinimizar.TabStop = False

        btnMaximizar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        btnMaximizar2.Cursor = System.Windows.Forms.Cursors.Default
        btnMaximizar2.Image = CType(manager.GetObject("btnMaximizar2.Image"), System.Drawing.Image)
        ' btnMaximizar2 shares btnMaximizar1's spot at x=18 inside PanBtn and starts hidden, so
        ' only one of the pair shows at a time.
        btnMaximizar2.Location = New System.Drawing.Point(18, 0)
        btnMaximizar2.Name = "btnMaximizar2"
        btnMaximizar2.Size = New System.Drawing.Size(19, 19)
        btnMaximizar2.TabIndex = 9
        btnMaximizar2.TabStop = False
        btnMaximizar2.Visible = False

        PanBtn.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Right), AnchorStyles)
        PanBtn.Controls.Add(btnMaximizar1)
        PanBtn.Controls.Add(btnCerrar)
        PanBtn.Controls.Add(btnMinimizar)
        PanBtn.Controls.Add(btnMaximizar2)
        PanBtn.Cursor = System.Windows.Forms.Cursors.Default
        ' Placing the 55-pixel panel at width minus 55, with the Top and Right anchor, keeps the
        ' minimize, maximize and close images flush with the right edge.
        PanBtn.Location = New System.Drawing.Point(Me.Size.Width - 55, 0)
        PanBtn.Name = "PanBtn"
        PanBtn.Size = New System.Drawing.Size(55, 20)
        PanBtn.TabIndex = 14

        lblNombre.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblNombre.ForeColor = System.Drawing.Color.White
        lblNombre.Image = CType(manager.GetObject("lblNombre.Image"), System.Drawing.Image)
        lblNombre.Location = New System.Drawing.Point(20, 0)
        lblNombre.Name = "lblNombre"
        lblNombre.Size = New System.Drawing.Size(150, 16)
        lblNombre.TabIndex = 16
        lblNombre.Text = "Formato de Comprobante"

        PictureBox6.BackColor = Color.Transparent
        PictureBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        PictureBox6.Cursor = System.Windows.Forms.Cursors.Default
        PictureBox6.Image = CType(manager.GetObject("PictureBox6.Image"), System.Drawing.Image)
        PictureBox6.Location = New System.Drawing.Point(0, 0)
        PictureBox6.Name = "PictureBox6"
        PictureBox6.Size = New System.Drawing.Size(19, 19)
        PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        PictureBox6.TabIndex = 15
        PictureBox6.TabStop = False

        Linea1.Anchor = CType(((AnchorStyles.Bottom Or AnchorStyles.Left) Or AnchorStyles.Top), AnchorStyles)
        Linea1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Linea1.Cursor = System.Windows.Forms.Cursors.Default
        Linea1.Location = New System.Drawing.Point(0, 0)
        Linea1.Name = "Linea1"
        ' The three 2-pixel Linea labels draw a dark border on the left, right and bottom edges,
        ' since the form has no border of its own.
        Linea1.Size = New System.Drawing.Size(2, Me.Size.Height)
        Linea1.TabIndex = 272

        Linea2.Anchor = CType(((AnchorStyles.Bottom Or AnchorStyles.Right) Or AnchorStyles.Top), AnchorStyles)
        Linea2.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Linea2.Cursor = System.Windows.Forms.Cursors.SizeWE
        Linea2.Location = New System.Drawing.Point(Me.Size.Width - 2, 0)
        Linea2.Name = "Linea2"
        Linea2.Size = New System.Drawing.Size(2, Me.Size.Height)
        Linea2.TabIndex = 273

        Linea3.Anchor = CType(((AnchorStyles.Bottom Or AnchorStyles.Left) Or AnchorStyles.Right), AnchorStyles)
        Linea3.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Linea3.Cursor = System.Windows.Forms.Cursors.SizeNS
        Linea3.Location = New System.Drawing.Point(0, Me.Size.Height - 2)
        Linea3.Name = "Linea3"
        Linea3.Size = New System.Drawing.Size(Me.Size.Width, 2)
        Linea3.TabIndex = 274


        TopLeftColor.Color = System.Drawing.Color.SteelBlue
        TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        TopLeftColor.Location = New System.Drawing.Point(0, 19)
        TopLeftColor.Name = "TopLeftColor"
        TopLeftColor.Size = New System.Drawing.Size(12, 12)
        TopLeftColor.TabIndex = 277
        TopLeftColor.Text = "ColorPicker1"
        TopLeftColor.TextDisplayed = False

        BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        BottomRightColor.Color = System.Drawing.Color.PapayaWhip
        BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        BottomRightColor.Location = New System.Drawing.Point(Me.Size.Width - 13, Me.Size.Height - 13)
        BottomRightColor.Name = "BottomRightColor"
        BottomRightColor.Size = New System.Drawing.Size(12, 12)
        BottomRightColor.TabIndex = 278
        BottomRightColor.Text = "ColorPicker1"
        BottomRightColor.TextDisplayed = False


        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(Me.Size.Width, Me.Size.Height)
        ' Controls added earlier sit in front in the z-order, so ImagenEncabezado, added last,
        ' lies behind the title label, the icon and the button panel.
        Me.Controls.Add(Linea3)
        Me.Controls.Add(Linea2)
        Me.Controls.Add(Linea1)
        Me.Controls.Add(TopLeftColor)
        Me.Controls.Add(BottomRightColor)
        Me.Controls.Add(PanBtn)
        Me.Controls.Add(PictureBox6)
        Me.Controls.Add(lblNombre)
        Me.Controls.Add(ImagenEncabezado)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Text = "Formato de Comprobante"
        Me.ResumeLayout(False)

    End Sub

    ''' <summary>
    ''' Painting reads the pickers directly, so the Refresh redraws the gradient with the new color;
    ''' the names are only cached here for saving on close.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Filling the whole client rectangle replaces the solid BackColor with a gradient running from
    ''' the top-left picker's color to the bottom-right picker's color. When the client area has
    ''' zero width or height, the brush constructor throws, and the empty Catch leaves the
    ''' background unpainted for that pass.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush
        Try
            b = New System.Drawing.Drawing2D.LinearGradientBrush( _
                 Me.ClientRectangle, TopLeftColor.Color, _
                 BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(b, Me.ClientRectangle)

        Catch
        Finally
            If Not b Is Nothing Then b.Dispose()
        End Try

    End Sub


    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. A missing file makes Load
    ''' throw, and an add element lacking a key or value attribute causes a NullReferenceException.
    ''' </summary>
    Sub Configuraciones()
        Dim assem As System.Reflection.Assembly
        assem = System.Reflection.Assembly.GetExecutingAssembly
        Dim LoadedAssembyLocation As String = assem.Location
        Dim dirapp As String = LoadedAssembyLocation
        dirapp = System.IO.Path.GetDirectoryName(LoadedAssembyLocation)

        Dim Fn As New System.IO.FileInfo(dirapp & "\ElriVo.xml")
        Dim doc As System.Xml.XmlDocument = New System.Xml.XmlDocument

        doc.Load(Fn.FullName)
        ' Every add element is checked against all three keys, so if a key appears more than once,
        ' the last matching element decides the value. Any value other than "1" for
        ' FormatoComprobante gives a normal window.
        For Each foo As Xml.XmlNode In doc.Item("configuration").Item("Usuario")
            If foo.Name = "add" Then
                If foo.Attributes.GetNamedItem("key").Value = "FormatoComprobante" Then
                    If foo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If foo.Attributes.GetNamedItem("key").Value = "FormatoComprobanteColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(foo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If foo.Attributes.GetNamedItem("key").Value = "FormatoComprobanteColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(foo.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next

    End Sub


    ''' <summary>
    ''' Only the direct children of elControl are visited, not controls nested inside panels or
    ''' group boxes, and matching is by exact short type name, so derived types with other names
    ''' keep their own styling. Each visited control also gets Salir on KeyPress. The font size is
    ''' the Principal setting plus a quarter point; for example, TAMANO1 = 8 gives text boxes 8.25
    ''' pt.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim Funcion As New Funcion.Funcion
        Dim a As Single = Principal.TAMANO1 + 0.25
        Dim b As Single = Principal.TAMANO2 + 0.25
        Dim c As Single = Principal.TAMANO3 + 0.25
        Dim d As Single = Principal.TAMANO4 + 0.25
        Dim ctrl As Control

        For Each ctrl In elControl.Controls
            ' Calling this again for the same container would attach Salir a second time to each
            ' child, so each key press would run it twice.
            AddHandler ctrl.KeyPress, AddressOf Me.Salir

            If ctrl.GetType.Name = "TextBox" Or ctrl.GetType.Name = "RadioButton" Or ctrl.GetType.Name = "TxtConta" Or ctrl.GetType.Name = "ComboBox" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", a, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(Funcion.ColorRed(Principal.CONCOLOR1), Funcion.ColorGreen(Principal.CONCOLOR1), Funcion.ColorBlue(Principal.CONCOLOR1))
            End If

            If ctrl.GetType.Name = "Label" Or ctrl.GetType.Name = "GroupBox" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", b, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(Funcion.ColorRed(Principal.CONCOLOR2), Funcion.ColorGreen(Principal.CONCOLOR2), Funcion.ColorBlue(Principal.CONCOLOR2))
            End If

            If ctrl.GetType.Name = "Button" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", c, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(Funcion.ColorRed(Principal.CONCOLOR3), Funcion.ColorGreen(Principal.CONCOLOR3), Funcion.ColorBlue(Principal.CONCOLOR3))
            End If
        Next

    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim tecla As Short = CShort(Asc(e.KeyChar))
        ' Character 27 is Esc, which closes the form the same way as Cancel by setting Tag to
        ' False, except that Acceso is left unchanged.
        If tecla = 27 Then
            Me.Tag = False
            Me.Close()
        End If
    End Sub
    Private Sub FormatoComprobante_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed

    End Sub

    Private Sub FormatoComprobante_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Reading the names here makes them current even when no ColorChanged event fired during
        ' the session.
        color1 = TopLeftColor.Color.Name.ToString

        color2 = BottomRightColor.Color.Name.ToString

        Dim assem As System.Reflection.Assembly
        assem = System.Reflection.Assembly.GetExecutingAssembly
        Dim LoadedAssembyLocation As String = assem.Location
        Dim dirapp As String = LoadedAssembyLocation
        dirapp = System.IO.Path.GetDirectoryName(LoadedAssembyLocation)

        Dim Fn As New System.IO.FileInfo(dirapp & "\ElriVo.xml")
        Dim doc As System.Xml.XmlDocument = New System.Xml.XmlDocument
        doc.Load(Fn.FullName)

        ' Only existing add elements are updated; a key that is absent from the file is not
        ' created, so its setting is simply not saved.
        For Each foo As Xml.XmlNode In doc.Item("configuration").Item("Usuario")
            If foo.Name = "add" Then
                If foo.Attributes.GetNamedItem("key").Value = "FormatoComprobante" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        foo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        foo.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If
                If foo.Attributes.GetNamedItem("key").Value = "FormatoComprobanteColor1" Then
                    foo.Attributes.GetNamedItem("value").Value = color1
                End If
                If foo.Attributes.GetNamedItem("key").Value = "FormatoComprobanteColor2" Then
                    foo.Attributes.GetNamedItem("value").Value = color2
                End If

            End If
        Next


        ' The whole document is rewritten to the same path it was loaded from, keeping the other
        ' entries under Usuario as they were.
        doc.Save(Fn.FullName)

    End Sub

    ''' <summary>
    ''' The gradient depends on the color and size of the client area. Forcing a full repaint on
    ''' these events keeps it from being redrawn only in the newly exposed strips.
    ''' </summary>
    Private Sub FormatoComprobante_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.BackColorChanged
        Me.Refresh()
    End Sub

    Private Sub FormatoComprobante_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub
    Sub limpiar()
        ' Load calls this before the form is visible, when Focus has no effect, which is why Load
        ' also calls ComboBox2.Select afterwards.
        ComboBox2.Focus()
    End Sub

    Private Sub FormatoComprobante_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        limpiar()
        ' Settings are loaded before the controls are restyled, and the final Refresh paints the
        ' gradient with the colors read from the file.
        Configuraciones()
        Call AsignarEventos(Me)
        ComboBox2.Select()

        Me.Refresh()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        ' Tag carries the outcome to whoever reads the closed form: False here and on Esc, True
        ' from Aceptar. Acceso mirrors it inside the form.
        Me.Tag = False
        Acceso = False
        Me.Close()
    End Sub
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' Closing through this path still runs the Closing handler, so the accepted choice and the
        ' saved layout are both settled by the same Close call.
        Me.Tag = True
        Acceso = True
        Me.Close()
    End Sub
    ''' <summary>
    ''' Selecting from 0 to the text length marks all of the text, so the next keystroke replaces
    ''' the whole content of the focused box.
    ''' </summary>
    Private Sub SeleccionaTexto(ByRef textbox As System.Windows.Forms.TextBox)
        textbox.SelectionStart = 0
        textbox.SelectionLength = Len(textbox.Text)
        textbox.Focus()
    End Sub
    Private Sub cargarcombobox2()
        ' Calling this more than once would add the two entries again. SelectedIndex 0 makes
        ' BOLETA DE VENTA the default choice.
        ComboBox2.Items.Add("BOLETA DE VENTA")
        ComboBox2.Items.Add("FACTURA")
        ComboBox2.SelectedIndex = 0
    End Sub


    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        Dim tecla As Short = CShort(Asc(e.KeyChar))
        ' Enter (13) moves focus to Aceptar instead of accepting at once, so the user confirms
        ' with a second action on the button.
        If tecla = 13 Then
            btnAceptar.Focus()
        End If

        ' A key press whose character code is 0 is marked handled, so the combo box does not act
        ' on it.
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
End Namespace
