' Builds a report filter window for a range of colour codes. The window draws its own title strip,
' borders and a diagonal gradient background whose two end colours the user picks with corner
' colour pickers. On load it styles its child controls, resets the criteria, sets captions and
' then restores the window state and gradient colours from an XML settings file next to the
' running assembly; on closing it writes them back. Typing in the two code boxes is checked
' against the COLOR table, with '*' opening a lookup dialog. The Mostrar button validates the
' range, builds the SQL fragment in condiciones and passes it to the colour listing.
Imports System.Reflection
Imports System.IO
Imports System.Xml
Imports System.Data.Sql
Imports System.Data.SqlClient

Namespace stock
Partial Public Class RangoColor

    ''' <summary>
    ''' The frame pieces are declared As Object, so every property set on them in Skin is resolved
    ''' by late binding at run time, not checked when the code is built.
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
    Dim SentInformes As New SentInformes.Informes

    Dim sentFuncion As New Funcion.Funcion
    Dim ann As New Funcion.Sistema
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Holds the SQL fragment built by ArmarCondicion. InformeColor reads it afterwards, so it must
    ''' be rebuilt before each report.
    ''' </summary>
    Dim condiciones As String = ""
    Dim tipoFecha As String
    Dim canDecimales As Int32
#Region " Código generado por el Diseñador de Windows Forms "

    ''' <summary>
    ''' Skin runs after InitializeComponent because it reads Me.Size and the designer-created
    ''' pickers and cmdCerrar, which exist only after that call.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
        Skin()

    End Sub

#End Region

    ''' <summary>
    ''' Lays out the custom frame from the form's size at the moment it runs. Positions are fixed
    ''' numbers, not recalculated later; only the Anchor settings move pieces when the form is
    ''' resized. For example, with a width of 400 btnCerrar sits at x 380, and BottomRightColor sits
    ''' 13 pixels in from the right and bottom edges.
    ''' </summary>
    Sub Skin()
        ' Images come from the resources of the Madre type, so every resource name read below must
        ' exist there or GetObject returns nothing for it.
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Madre))
        PanBtn.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImagenEncabezado
        '
        Me.ImagenEncabezado.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ImagenEncabezado.Cursor = System.Windows.Forms.Cursors.Default
        Me.ImagenEncabezado.Image = CType(resources.GetObject("ImagenEncabezado.Image"), System.Drawing.Image)
        Me.ImagenEncabezado.Location = New System.Drawing.Point(0, 0)
        Me.ImagenEncabezado.Name = "ImagenEncabezado"
        ' The header strip is 19 pixels high and as wide as the form. Its left, top and right
        ' anchors let it stretch when the form widens.
        Me.ImagenEncabezado.Size = New System.Drawing.Size(Me.Size.Width, 19)
        Me.ImagenEncabezado.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.ImagenEncabezado.TabIndex = 5
        Me.ImagenEncabezado.TabStop = False
        '
        'btnMaximizar1
        '
        Me.btnMaximizar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnMaximizar1.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnMaximizar1.Image = CType(resources.GetObject("btnMaximizar1.Image"), System.Drawing.Image)
        Me.btnMaximizar1.Location = New System.Drawing.Point(18, 0)
        Me.btnMaximizar1.Name = "btnMaximizar1"
        Me.btnMaximizar1.Size = New System.Drawing.Size(19, 19)
        Me.btnMaximizar1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.btnMaximizar1.TabIndex = 13
        Me.btnMaximizar1.TabStop = False
        '
        'btnCerrar
        '
        Me.btnCerrar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnCerrar.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCerrar.Image = CType(resources.GetObject("btnCerrar.Image"), System.Drawing.Image)
        Me.btnCerrar.Location = New System.Drawing.Point(Me.Size.Width - 20, 0)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(20, 19)
        Me.btnCerrar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.btnCerrar.TabIndex = 12
        Me.btnCerrar.TabStop = False
        '
        'btnMinimizar
        '
        Me.btnMinimizar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnMinimizar.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.btnMinimizar.Image = CType(resources.GetObject("btnMinimizar.Image"), System.Drawing.Image)
        Me.btnMinimizar.Location = New System.Drawing.Point(0, 0)
        Me.btnMinimizar.Name = "btnMinimizar"
        Me.btnMinimizar.Size = New System.Drawing.Size(19, 19)
        Me.btnMinimizar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.btnMinimizar.TabIndex = 10
        Me.btnMinimizar.TabStop = False
        '
        'btnMaximizar2
        '
        Me.btnMaximizar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnMaximizar2.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnMaximizar2.Image = CType(resources.GetObject("btnMaximizar2.Image"), System.Drawing.Image)
        Me.btnMaximizar2.Location = New System.Drawing.Point(18, 0)
        Me.btnMaximizar2.Name = "btnMaximizar2"
        Me.btnMaximizar2.Size = New System.Drawing.Size(19, 19)
        Me.btnMaximizar2.TabIndex = 9
        Me.btnMaximizar2.TabStop = False
        Me.btnMaximizar2.Visible = False
        '
        'PanBtn
        '
        Me.PanBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanBtn.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanBtn.Location = New System.Drawing.Point(Me.Size.Width - 19, 0)
        Me.PanBtn.Name = "PanBtn"
        Me.PanBtn.Size = New System.Drawing.Size(19, 19)
        Me.PanBtn.TabIndex = 14
        '
        'lblNombre
        '
        Me.lblNombre.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNombre.ForeColor = System.Drawing.Color.White
        Me.lblNombre.Image = CType(resources.GetObject("lblNombre.Image"), System.Drawing.Image)
        Me.lblNombre.Location = New System.Drawing.Point(20, 1)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(180, 16)
        Me.lblNombre.TabIndex = 16
        Me.lblNombre.Text = ""
        '
        'PictureBox6
        '
        Me.PictureBox6.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox6.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(19, 19)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox6.TabIndex = 15
        Me.PictureBox6.TabStop = False
        '
        'Linea1
        '
        Me.Linea1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        ' Linea1, Linea2 and Linea3 are 2-pixel dark grey strips forming the left, right and
        ' bottom borders. Their anchors keep them on their edges when the form is resized.
        Me.Linea1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Linea1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea1.Location = New System.Drawing.Point(0, 0)
        Me.Linea1.Name = "Linea1"
        Me.Linea1.Size = New System.Drawing.Size(2, Me.Size.Height)
        Me.Linea1.TabIndex = 272
        '
        'Linea2
        '
        Me.Linea2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Linea2.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        ' The horizontal-resize cursor on the right strip and the vertical-resize cursor on the
        ' bottom strip only change the pointer shape; the shown code attaches no drag handling to
        ' them.
        Me.Linea2.Cursor = System.Windows.Forms.Cursors.SizeWE
        Me.Linea2.Location = New System.Drawing.Point(Me.Size.Width - 2, 0)
        Me.Linea2.Name = "Linea2"
        Me.Linea2.Size = New System.Drawing.Size(2, Me.Size.Height)
        Me.Linea2.TabIndex = 273
        '
        'Linea3
        '
        Me.Linea3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Linea3.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Linea3.Cursor = System.Windows.Forms.Cursors.SizeNS
        Me.Linea3.Location = New System.Drawing.Point(0, Me.Size.Height - 2)
        Me.Linea3.Name = "Linea3"
        Me.Linea3.Size = New System.Drawing.Size(Me.Size.Width, 2)
        Me.Linea3.TabIndex = 274
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.Color.SteelBlue
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        ' Placed at y 19, just under the 19-pixel header, so the top-left picker is not hidden by
        ' it.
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
        ' Anchored bottom-right so this picker follows the lower right corner when the form is
        ' resized.
        Me.BottomRightColor.Location = New System.Drawing.Point(Me.Size.Width - 13, Me.Size.Height - 13)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 278
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        '
        'PanBtn
        '
        Me.PanBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        'cmdCerrar
        '
        Me.cmdCerrar.BackColor = System.Drawing.Color.Transparent
        ' cmdCerrar gets the same spot as btnCerrar, at the form width minus 20, so the clickable
        ' close control overlaps the close image.
        Me.cmdCerrar.Location = New System.Drawing.Point(Me.Size.Width - 20, 0)
        Me.cmdCerrar.Size = New System.Drawing.Size(20, 19)
        Me.cmdCerrar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.cmdCerrar.TabStop = False
        '
        'Madre
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        ' Only the controls added below are placed on the form. FormBorderStyle None removes the
        ' system caption and border, leaving the drawn strips as the visible frame.
        Me.ClientSize = New System.Drawing.Size(Me.Size.Width, Me.Size.Height)
        Me.Controls.Add(Me.Linea3)
        Me.Controls.Add(Me.Linea2)
        Me.Controls.Add(Me.Linea1)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.lblNombre)
        Me.Controls.Add(Me.ImagenEncabezado)
        Me.Controls.Add(Me.btnCerrar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Text = "RangoCargoContacto"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Both pickers share this handler. Refresh repaints the whole form so the gradient reflects
    ''' the new colour at once.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        ' Color1 and Color2 are filled only here, and RangoColor_Closing writes them back to the
        ' settings file. The names are read back with Funcion.AColor in Configuraciones.
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Replaces the normal background fill with a diagonal gradient from the top-left picker colour
    ''' to the bottom-right one. MyBase is not called, so BackColor is never painted.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush = Nothing
        Try
            ' LinearGradientBrush throws when the rectangle has zero width or height, as when the
            ' form is minimised. The empty Catch lets that paint pass draw nothing instead of
            ' failing.
            b = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is disposed in Finally, so it is released even when creation or filling
            ' fails. The Nothing check covers the case where the constructor threw.
            If Not b Is Nothing Then b.Dispose()
        End Try
    End Sub

    Private Sub RangoColor_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' A plain resize would repaint only the newly exposed area, leaving the old gradient
        ' stretched wrongly. Refresh redraws the full client area with a gradient that matches the
        ' new size.
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads the settings file beside the executing assembly and applies the saved state for this
    ''' window. Load throws if the file is missing or is not valid XML. Every add node under
    ''' configuration/Usuario must carry a key attribute, and matching ones a value attribute, or
    ''' GetNamedItem returns Nothing and the read fails.
    ''' </summary>
    Sub Configuraciones()
        Dim ensamblado As Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim stLinea As String = ensamblado.Location

        Dim ruta As String = stLinea

        ruta = Path.GetDirectoryName(stLinea)

        Dim archivo As New FileInfo(ruta & "\OndaNet.xml")


        Dim xDoc As New XmlDocument
        xDoc.Load(archivo.FullName)


        'Guarda en el vector la lista de elementos del nodo tabla
        For Each xNodox As XmlNode In xDoc.Item("configuration").Item("Usuario")

            ' Child nodes that are not add elements, such as comments, have another Name and are
            ' skipped.
            If xNodox.Name = "add" Then

                '// obtengo las propiedades
                If xNodox.Attributes.GetNamedItem("key").Value = "RangoColor" Then
                    ' Only the exact text "1" maximises the window; any other value, such as "0"
                    ' or an empty value, gives the normal state.
                    If xNodox.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal

                    End If
                End If
                If xNodox.Attributes.GetNamedItem("key").Value = "RangoColorColor1" Then
                    ' The stored colour name is converted back to a Color by Funcion.AColor. That
                    ' name is the one taken from Color.Name in ColorChanged.
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(xNodox.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xNodox.Attributes.GetNamedItem("key").Value = "RangoColorColor2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(xNodox.Attributes.GetNamedItem("value").Value.ToString)

                End If
            End If

        Next

    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones: it loads the same file, overwrites the value of each matching key,
    ''' then saves the whole document. Keys missing from the file are not added, so a setting is
    ''' kept only if its add node already exists.
    ''' </summary>
    Private Sub RangoColor_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ensamblado As Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim stLinea As String = ensamblado.Location

        Dim ruta As String = stLinea

        ruta = Path.GetDirectoryName(stLinea)

        Dim archivo As New FileInfo(ruta & "\OndaNet.xml")


        Dim xDoc As New XmlDocument
        xDoc.Load(archivo.FullName)


        For Each xNodox As XmlNode In xDoc.Item("configuration").Item("Usuario")

            If xNodox.Name = "add" Then

                '// obtengo las propiedades
                If xNodox.Attributes.GetNamedItem("key").Value = "RangoColor" Then
                    ' The window state is saved as "1" for maximised and "0" for anything else,
                    ' the same coding Configuraciones reads.
                    If Me.WindowState = FormWindowState.Maximized Then
                        xNodox.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xNodox.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xNodox.Attributes.GetNamedItem("key").Value = "RangoColorColor1" Then
                    xNodox.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If xNodox.Attributes.GetNamedItem("key").Value = "RangoColorColor2" Then
                    xNodox.Attributes.GetNamedItem("value").Value = Me.Color2

                End If

            End If

        Next
        ' Save rewrites the whole file, so the other entries under configuration are written back
        ' as they were loaded.
        xDoc.Save(archivo.FullName)

    End Sub
    ''' <summary>
    ''' Styles the direct children of elControl and hooks each one's KeyPress to Salir. Nested
    ''' controls, such as those inside a GroupBox or panel, are not visited, so they keep their own
    ''' font and Esc does not close the form from them.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Windows.Forms.Control)

        Dim Funcion As New Funcion.Funcion

        ' Each size is the value from stock.Principal plus a quarter point. For example, a stored
        ' 8 gives an 8.25 point font.
        Dim TAMANO1 As Single = CDbl(stock.Principal.TAMANO1) + 0.25
        Dim TAMANO2 As Single = CDbl(stock.Principal.TAMANO2) + 0.25
        Dim TAMANO3 As Single = CDbl(stock.Principal.TAMANO3) + 0.25
        Dim TAMANO4 As Single = CDbl(stock.Principal.TAMANO4) + 0.25

        For Each x As Windows.Forms.Control In elControl.Controls
            AddHandler x.KeyPress, AddressOf Salir

            ' Controls are matched by exact type name, not by inheritance, so a class derived from
            ' TextBox under another name is left unstyled.
            If x.GetType.Name = "TextBox" Or x.GetType.Name = "RadioButton" Or x.GetType.Name = "TxtConta" Or x.GetType.Name = "FlatComboBox" Or x.GetType.Name = "CheckedListBox" Or x.GetType.Name = "TxtMoneda" Then
                x.Font = New Font("Microsoft Sans Serif", TAMANO1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The colour is built from the red, green and blue parts that Funcion extracts
                ' from the stored CONCOLOR1 value. Each part is converted to Byte, so it must be
                ' within 0 to 255.
                x.ForeColor = System.Drawing.Color.FromArgb(CType(CType(Funcion.ColorRed(stock.Principal.CONCOLOR1), Byte), Integer), CType(CType(Funcion.ColorGreen(stock.Principal.CONCOLOR1), Byte), Integer), CType(CType(Funcion.ColorBlue(stock.Principal.CONCOLOR1), Byte), Integer))

            End If

            If x.GetType.Name = "Label" Or x.GetType.Name = "GroupBox" Then
                x.Font = New Font("Microsoft Sans Serif", TAMANO2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                x.ForeColor = System.Drawing.Color.FromArgb(CType(CType(Funcion.ColorRed(stock.Principal.CONCOLOR2), Byte), Integer), CType(CType(Funcion.ColorGreen(stock.Principal.CONCOLOR2), Byte), Integer), CType(CType(Funcion.ColorBlue(stock.Principal.CONCOLOR2), Byte), Integer))
            End If

            ' Check boxes use the input font size but their own colour, CONCOLOR4.
            If x.GetType.Name = "CheckBox" Then
                x.Font = New Font("Microsoft Sans Serif", TAMANO1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                x.ForeColor = System.Drawing.Color.FromArgb(CType(CType(Funcion.ColorRed(stock.Principal.CONCOLOR4), Byte), Integer), CType(CType(Funcion.ColorGreen(stock.Principal.CONCOLOR4), Byte), Integer), CType(CType(Funcion.ColorBlue(stock.Principal.CONCOLOR4), Byte), Integer))


            End If
            If x.GetType.Name = "Button" Then
                x.Font = New Font("Microsoft Sans Serif", TAMANO3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                x.ForeColor = System.Drawing.Color.FromArgb(CType(CType(Funcion.ColorRed(stock.Principal.CONCOLOR3), Byte), Integer), CType(CType(Funcion.ColorGreen(stock.Principal.CONCOLOR3), Byte), Integer), CType(CType(Funcion.ColorBlue(stock.Principal.CONCOLOR3), Byte), Integer))
            End If


        Next
    End Sub
    ''' <summary>
    ''' Attached to each direct child by AsignarEventos, so pressing Escape (character code 27)
    ''' closes the form from any of them.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub


    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        ' The text "0" means there is nothing to show, so no popup properties are changed.
        If mensaje_desplegar = "0" Then Exit Sub
        ' ESTO ES UN MENSAJE POP UP
        Me.WinPopup1.WinPopupTitulo = "OndaNet"
        Me.WinPopup1.WinPopupMensaje = mensaje_desplegar
        Me.WinPopup1.WinPopupAutoHide = True
        Me.WinPopup1.WinPopupGosthSpeed = 25
        Me.WinPopup1.WinPopupAutoShow = True
        Me.WinPopup1.WinPopupGosth = True

    End Sub

    Sub texto()

        Label1.Text = "Desde Color"
        Label2.Text = "Hasta Color"
        Label5.Text = "Ordenado por"

        ' Tooltips for the show and clear buttons. The label captions above give the range and
        ' sort-order prompts.
        Me.Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Me.Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")


    End Sub

    ''' <summary>
    ''' Resets the criteria. The combo is emptied before CARGARCOMBOBOX1 so repeated clears do not
    ''' pile up duplicate entries.
    ''' </summary>
    Sub limpiar()

        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.Label3.Text = ""
        Me.Label4.Text = ""
        Me.FlatComboBox1.Items.Clear()
        Call CARGARCOMBOBOX1()
        ' Index 0 selects CODIGO, so ORDER BY always has a valid column even if the user never
        ' touches the combo.
        Me.FlatComboBox1.SelectedIndex = 0

    End Sub


    ''' <summary>
    ''' The two entries are used directly as column names in the ORDER BY clause built by
    ''' ArmarCondicion.
    ''' </summary>
    Private Sub CARGARCOMBOBOX1()
        Me.FlatComboBox1.Items.Add("CODIGO")
        Me.FlatComboBox1.Items.Add("DESCRIPCION")

    End Sub

    ''' <summary>
    ''' Selects the whole text and focuses the box, so the user's next keystroke replaces the wrong
    ''' value.
    ''' </summary>
    Private Sub SeleccionaTexto(ByRef textbox As TextBox)
        textbox.SelectionStart = 0
        textbox.SelectionLength = Len(textbox.Text)
        textbox.Focus()

    End Sub

    ''' <summary>
    ''' The combo must be filled by limpiar before anything reads it. Configuraciones runs last, so
    ''' the saved window state and colours override the designer defaults.
    ''' </summary>
    Private Sub RangoColor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)
        Call limpiar()
        Call texto()
        Call Configuraciones()

    End Sub

    ''' <summary>
    ''' Returns False only when both codes are filled and the first is greater. If either box is
    ''' blank, the range check is skipped and True is returned.
    ''' </summary>
    Function Validaciones()

        If (TextBox1.Text.Trim.Length() <> 0) And (TextBox2.Text.Trim.Length() <> 0) Then

            ' The codes are compared as text, not as numbers. For example, Desde "2" and Hasta
            ' "10" is rejected because "2" sorts after "1".
            If TextBox1.Text.Trim > TextBox2.Text.Trim Then
                Me.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                SeleccionaTexto(TextBox2)
                Return False
            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Builds the SQL fragment read by InformeColor. The range filter on V.NUMCOLOR is added only
    ''' when both boxes are filled, and an ORDER BY on the combo text is always appended.
    ''' </summary>
    Sub ArmarCondicion()

        condiciones = ""

        If (TextBox1.Text.Trim.Length() <> 0) And (TextBox2.Text.Trim.Length() <> 0) Then
            ' Single quotes are doubled so a code such as A'1 is written as 'A''1' inside the SQL
            ' literal. The fragment begins with AND and ends with a space before ORDER BY.
            condiciones = condiciones & "AND V.NUMCOLOR >= '" & TextBox1.Text.Trim().Replace("'", "''") & "' AND V.NUMCOLOR <= '" & TextBox2.Text.Trim().Replace("'", "''") & "' "
        End If

        condiciones = condiciones & "ORDER BY " & FlatComboBox1.Text

    End Sub

    ''' <summary>
    ''' The up and down arrows both move focus to the other code box, since the form has only two
    ''' fields.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select

    End Sub


    ''' <summary>
    ''' Enter moves focus to the Mostrar button, and '*' (code 42) opens a lookup over the COLOR
    ''' table for the current company.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If

        If KeyAscii = 42 Then 'ASTERISCO

            Dim elBuscador As New Buscar
            Dim funcionBuscar As New Funcion.Funcion

            elBuscador.Text = "Color"
            elBuscador.Cargar_Datos(funcionBuscar.Buscar("NUMCOLOR", "NUMCOLOR", "DESCOLOR", "COLOR", stock.Principal.EmpCodigo, 1))
            elBuscador.ShowDialog()

            ' After a successful pick, Tag holds the chosen code. The box text and Label4 are then
            ' filled with the code and its description, looked up again from the table by that
            ' code.
            If elBuscador.DialogResult = System.Windows.Forms.DialogResult.OK Then
                Dim row As parametros = elBuscador.ResultadoBusqueda
                Me.TextBox2.Tag = row.CodBuscar
                Me.TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMCOLOR", "COLOR", "NUMCOLOR", TextBox2.Tag, stock.Principal.EmpCodigo)
                Me.Label4.Text = sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", TextBox2.Tag, stock.Principal.EmpCodigo)
            End If

            elBuscador.Dispose()
            ' Marking the key handled keeps the asterisk from being typed into the box.
            e.Handled = True

        End If

        ' Characters whose Asc value is 0 are swallowed.
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same lookup as the Hasta box, but Enter moves on to TextBox2 and the description goes to
    ''' Label3.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If

        If KeyAscii = 42 Then 'ASTERISCO

            Dim elBuscador As New Buscar
            Dim funcionBuscar As New Funcion.Funcion

            elBuscador.Text = "Color"
            elBuscador.Cargar_Datos(funcionBuscar.Buscar("NUMCOLOR", "NUMCOLOR", "DESCOLOR", "COLOR", stock.Principal.EmpCodigo, 1))
            elBuscador.ShowDialog()

            If elBuscador.DialogResult = System.Windows.Forms.DialogResult.OK Then
                Dim row As parametros = elBuscador.ResultadoBusqueda
                Me.TextBox1.Tag = row.CodBuscar
                Me.TextBox1.Text = sentFuncion.Descripcion_Tabla("NUMCOLOR", "COLOR", "NUMCOLOR", TextBox1.Tag, stock.Principal.EmpCodigo)
                Me.Label3.Text = sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", TextBox1.Tag, stock.Principal.EmpCodigo)
            End If

            elBuscador.Dispose()
            e.Handled = True

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub

    ''' <summary>
    ''' The report runs only when the range check passes. ArmarCondicion must run before
    ''' InformeColor, because the report reads the condiciones field it fills.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click

        If Validaciones() = True Then
            ArmarCondicion()
            'Aqui va el informe
            Call InformeColor()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call limpiar()
    End Sub

    Private Sub cmdCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Blank input and "0" skip the database check. Otherwise Tag is overwritten with the result of
    ''' Validar_Tabla_cod_string, replacing any code a lookup stored there, and a False result shows
    ''' a message, clears the description and returns focus to the box.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated

        If TextBox1.Text <> "0" And TextBox1.Text.Trim.Length() <> 0 Then
            TextBox1.Tag = sentFuncion.Validar_Tabla_cod_string("NUMCOLOR", "COLOR", "NUMCOLOR", TextBox1.Text, stock.Principal.EmpCodigo)
            If TextBox1.Tag = False Then
                Me.Mensaje("El Color no existe, Verifique!!!")
                Me.Label3.Text = ""
                TextBox1.Focus()

            Else
                Me.Label3.Text = sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", TextBox1.Text, stock.Principal.EmpCodigo)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Same check as for TextBox1, applied to the Hasta code with its description in Label4.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated

        If TextBox2.Text <> "0" And TextBox2.Text.Trim.Length() <> 0 Then
            TextBox2.Tag = sentFuncion.Validar_Tabla_cod_string("NUMCOLOR", "COLOR", "NUMCOLOR", TextBox2.Text, stock.Principal.EmpCodigo)
            If TextBox2.Tag = False Then
                Me.Mensaje("El Color no existe, Verifique!!!")
                Me.Label4.Text = ""
                TextBox2.Focus()

            Else
                Me.Label4.Text = sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", TextBox2.Text, stock.Principal.EmpCodigo)

            End If
        End If

    End Sub
    Sub InformeColor()
        ' Passes the fragment last built by ArmarCondicion and a fixed title to informe.infColor,
        ' then hands the result to VerListado.
        VerListado(informe.infColor(condiciones, "Listado de Colores"))
    End Sub
End Class
End Namespace
