' A form collects From/To ranges over the SUCURSAL, PRODUCTOS, FAMILIA, LINEA and RUBRO tables,
' plus a movement date range, and opens the resulting report in a VerInformes window. Load runs
' four steps in order: it styles the controls, clears the fields, writes the captions, then reads
' the saved settings. Each field moves focus with Enter and the arrow keys, and typing "*" in a
' code box opens a lookup. A Mostrar click runs Validaciones, then ArmarCondicion and ArmarOrden
' fill the condiciones, orden and tipo fields, and only then does FichaArticulo read them to build
' the report.
Namespace stock
''' <summary>
''' Filter screen for the item stock-movement card. It turns the From/To fields into the SQL
''' fragments "condiciones" and "orden", which it passes to Informes.InfFichaArticuloN. It also
''' keeps its window state and gradient colours in ElriVo.xml.
''' </summary>
Partial Public Class FichaArticuloN

    ''' <summary>
    ''' Helper instances. Funcion supplies the configuration lookup and the range-description
    ''' checks, and Informes produces the report's data source through InfFichaArticuloN.
    ''' </summary>
    Private Funcion As New Funcion.Funcion
    Private Informes As New SentInformes.Informes
    ''' <summary>
    ''' condiciones and orden hold the SQL fragments for one Mostrar click. Each builder sets its
    ''' field back to "" first, so no text from an earlier click survives.
    ''' </summary>
    Private condiciones As String = ""
    Private orden As String = ""
    Private existencia As Long = 0
    Private costo As Long = 0
    Private moneda_informe As Long = 0
    ''' <summary>
    ''' Color1 and Color2 keep the gradient colours as Color.Name strings for _Closing to write
    ''' back. They are set only in ColorChanged.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    ''' <summary>
    ''' tipo is 0 for alphabetical order and 1 for numeric order. ArmarOrden sets it, and
    ''' FichaArticulo passes it on to the report.
    ''' </summary>
    Dim tipo As Byte
    ''' <summary>
    ''' Repaints with the new colours and records their names. Color.Name gives a known colour's
    ''' name, or otherwise its ARGB value in hex.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient, from TopLeftColor in the top-left
    ''' corner to BottomRightColor in the bottom-right, in place of the default background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Brush

        Try

            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)

        Catch

        Finally
            ' The brush is disposed in Finally, so it is released whether FillRectangle succeeds
            ' or throws.
            If Not brush Is Nothing Then
                brush.Dispose()
            End If

        End Try


    End Sub

    ''' <summary>
    ''' The gradient is laid out over ClientRectangle, so the whole form must be repainted after a
    ''' resize for the colours to stretch to the new size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. There is no handler here, so a
    ''' missing file or a missing configuration/Usuario node raises an exception out of Load.
    ''' </summary>
    Private Sub Configuraciones()

        Dim assem As System.Reflection.Assembly = _
        System.Reflection.Assembly.GetExecutingAssembly()
        Dim AssemInfo As String = assem.Location()
        Dim myDir As String
        myDir = AssemInfo
        ' The settings file is looked up in the folder of the running assembly, not in the current
        ' directory.
        myDir = System.IO.Path.GetDirectoryName(AssemInfo)

        Dim loArchivoC As New System.IO.FileInfo(myDir & "\ElriVo.xml")
        Dim objResourceDocument As New Xml.XmlDocument

        objResourceDocument.Load(loArchivoC.FullName)

        Dim objResourceEnum As Xml.XmlNode
        ' Only add elements directly under configuration/Usuario are examined. Other keys are
        ' ignored, and a key missing from the file leaves its setting at the designer value.
        For Each objResourceEnum In objResourceDocument("configuration")("Usuario")
            If (objResourceEnum.Name = "add") Then
                If (objResourceEnum.Attributes.GetNamedItem("key").Value = "FichaArticulo") Then
                    ' Only the exact value "1" maximizes the window. Any other value, "0"
                    ' included, gives a normal window.
                    If (objResourceEnum.Attributes.GetNamedItem("value").Value = "1") Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If (objResourceEnum.Attributes.GetNamedItem("key").Value = "FichaArticuloColor1") Then
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(objResourceEnum.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If (objResourceEnum.Attributes.GetNamedItem("key").Value = "FichaArticuloColor2") Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(objResourceEnum.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next objResourceEnum

    End Sub

    ''' <summary>
    ''' Walks the same nodes as Configuraciones, overwrites their values in place and saves the
    ''' whole document. Keys absent from the file are not added, so a setting persists only if
    ''' ElriVo.xml already has its add element.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim assem As System.Reflection.Assembly = _
         System.Reflection.Assembly.GetExecutingAssembly()
        Dim AssemInfo As String = assem.Location()
        Dim myDir As String
        myDir = AssemInfo
        myDir = System.IO.Path.GetDirectoryName(AssemInfo)

        Dim loArchivoC As New System.IO.FileInfo(myDir & "\ElriVo.xml")
        Dim objResourceDocument As New Xml.XmlDocument

        objResourceDocument.Load(loArchivoC.FullName)
        Dim objResourceEnum As Xml.XmlNode
        For Each objResourceEnum In objResourceDocument("configuration")("Usuario")
            If (objResourceEnum.Name = "add") Then
                If (objResourceEnum.Attributes.GetNamedItem("key").Value = "FichaArticulo") Then
                    If (Me.WindowState = FormWindowState.Maximized) Then
                        objResourceEnum.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        objResourceEnum.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If (objResourceEnum.Attributes.GetNamedItem("key").Value = "FichaArticuloColor1") Then
                    ' The colour values written here are the Color.Name strings that ColorChanged
                    ' stored, and Configuraciones later passes them to AColor.
                    objResourceEnum.Attributes.GetNamedItem("value").Value = Color1
                End If
                If (objResourceEnum.Attributes.GetNamedItem("key").Value = "FichaArticuloColor2") Then
                    objResourceEnum.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next objResourceEnum
        ' Guarda el archivo
        objResourceDocument.Save(loArchivoC.FullName)
    End Sub

    ''' <summary>
    ''' Attaches Salir to each direct child of elControl and sets its font and colour by its runtime
    ''' type name. Only direct children are visited, so controls inside a GroupBox or panel keep
    ''' their designer fonts and get no Esc handler. Matching uses the exact class name, so a
    ''' derived control matches only when its own name is listed, as TxtConta is. Each font size is
    ''' the Principal value plus 0.25 points; for example, a TAMANO1 of 8 gives 8.25.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim fun As Funcion.Funcion = New Funcion.Funcion
        Dim LT1 As Single = Principal.TAMANO1 + 0.25
        Dim LT2 As Single = Principal.TAMANO2 + 0.25
        Dim LT3 As Single = Principal.TAMANO3 + 0.25
        Dim lb As Single = Principal.TAMANO4 + 0.25
        For Each ctl As System.Windows.Forms.Control In elControl.Controls
            AddHandler ctl.KeyPress, AddressOf Salir

            If ctl.GetType().Name = "TextBox" Or _
                ctl.GetType().Name = "RadioButton" Or ctl.GetType().Name = "TxtConta" Or ctl.GetType().Name = "ComboBox" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", LT1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(fun.ColorRed(Principal.CONCOLOR1), fun.ColorGreen(Principal.CONCOLOR1), fun.ColorBlue(Principal.CONCOLOR1))
            End If
            If ctl.GetType().Name = "Label" Or ctl.GetType().Name = "GroupBox" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", LT2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(fun.ColorRed(Principal.CONCOLOR2), fun.ColorGreen(Principal.CONCOLOR2), fun.ColorBlue(Principal.CONCOLOR2))
            End If

            If ctl.GetType().Name = "CheckBox" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", LT1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(fun.ColorRed(Principal.CONCOLOR4), fun.ColorGreen(Principal.CONCOLOR4), fun.ColorBlue(Principal.CONCOLOR4))
            End If
            If ctl.GetType().Name = "Button" Then
                ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", LT3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = System.Drawing.Color.FromArgb(fun.ColorRed(Principal.CONCOLOR3), fun.ColorGreen(Principal.CONCOLOR3), fun.ColorBlue(Principal.CONCOLOR3))
            End If

        Next
    End Sub

    ''' <summary>
    ''' Shows the text in the popup, which fades and hides by itself, unless the text is exactly
    ''' "0". The Validated handlers pass their results straight here, so "0" from them shows
    ''' nothing.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_a_desplegar As String)
        If mensaje_a_desplegar <> "0" Then
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_a_desplegar
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupGosth = True
            WinPopup1.WinPopupAutoHide = True

        End If
    End Sub

    ''' <summary>
    ''' Closes the form on Esc (character code 27). Every other key passes through untouched.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Empties all ten code boxes and their description labels and both dates, reloads the order
    ''' combo, and selects alphabetical order with no title on each page. The To date is then set to
    ''' today, while the From date stays cleared.
    ''' </summary>
    Public Sub Limpiar()

        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()

        Label6.Text = ""
        Label7.Text = ""
        Label10.Text = ""
        Label11.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        Label21.Text = ""
        Label22.Text = ""
        Label25.Text = ""
        Label27.Text = ""
        ' cargarcombobox already selects index 0. Any exception raised while loading the combo is
        ' caught, so the rest of the reset still runs.
        Try
            cargarcombobox()
            FlatComboBox3.SelectedIndex = 0

        Catch ex As Exception

        End Try
        RadioButton1.Checked = True
        FlatCheckBox1.Checked = False

        Fecha2.Text = Now.ToShortDateString()

        MdBuscador.Campo_clave_tablas = 0


        TextBox1.Focus()


    End Sub
    ''' <summary>
    ''' Labels for the three product groupings take their text from Principal.PRODUCTO1 to
    ''' PRODUCTO3. On Load this runs after Limpiar, so Label6 shows "Desde Familia" until a branch
    ''' description replaces it. cmdLimpiar calls only Limpiar, so later clears leave Label6 empty.
    ''' Each call also adds Salir to the form's own KeyPress once more.
    ''' </summary>
    Public Sub texto()
        Label1.Text = "Desde Sucursal" + "*"
        Label3.Text = "Hasta Sucursal" + "*"
        Label2.Text = "Desde Producto" + "*"
        Label9.Text = "Hasta Producto" + "*"
        Label4.Text = "Desde " + Principal.PRODUCTO1 + "*"
        Label12.Text = "Hasta " + Principal.PRODUCTO1 + "*"
        Label5.Text = "Desde " + Principal.PRODUCTO2 + "*"
        Label13.Text = "Hasta " + Principal.PRODUCTO2 + "*"
        Label26.Text = "Desde " + Principal.PRODUCTO3 + "*"
        Label14.Text = "Hasta " + Principal.PRODUCTO3 + "*"
        Label8.Text = "Desde Fecha Mov." + "*"
        Label15.Text = "Hasta Fecha Mov." + "*"
        Label45.Text = "Orden"
        Label6.Text = "Desde Familia"
        FlatCheckBox1.Text = "Título en Todas las Páginas"
        RadioButton1.Text = "Orden Alfabético"
        RadioButton2.Text = "Orden Numerico"
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")            'tooltip del boton
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")             'tooltip del boton
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Configuraciones runs last, so an ElriVo.xml error surfaces only after the fields are already
    ''' cleared and captioned.
    ''' </summary>
    Private Sub FichaArticulo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me) 'asignamos eventos que se utiizan para todos los formularios
        Limpiar() 'inicialliza las variables de forma
        texto() 'escritura de los mensajes
        Configuraciones()
    End Sub
    ''' <summary>
    ''' All the code-box KeyPress handlers follow one pattern. Enter (13) moves through TextBox1 to
    ''' 4, then TextBox7 to 12, then Fecha1, Fecha2 and cmdMostrar. The "*" key (42) opens
    ''' Buscar_Tabla_Ultimo for the table and columns given, and e.Handled keeps the "*" from being
    ''' typed. A NUL character (0) is also discarded.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then TextBox2.Focus()
        If Tecla = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "")
            ' When Campo_clave_tablas is not "0", the chosen row's number fills the box and its
            ' description fills the label beside it. With "0", both are left unchanged.
            If Campo_clave_tablas <> "0" Then
                Me.TextBox1.Text = Campo_numero_tablas
                Me.Label6.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then TextBox3.Focus()
        If Tecla = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                Me.TextBox2.Text = Campo_numero_tablas
                Me.Label7.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then TextBox4.Focus()
        If Tecla = 42 Then
            ' Unlike the other lookups, the product lookup passes a filter string as its sixth
            ' argument. TextBox4 passes the same filter.
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                Me.TextBox3.Text = Campo_numero_tablas
                Me.Label10.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then TextBox7.Focus()
        If Tecla = 42 Then
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                Me.TextBox4.Text = Campo_numero_tablas
                Me.Label11.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub


    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then TextBox8.Focus()
        If Tecla = 42 Then
            Buscar_Tabla_Ultimo("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar Familia", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                Me.TextBox7.Text = Campo_numero_tablas
                Me.Label19.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then TextBox9.Focus()
        If Tecla = 42 Then
            Buscar_Tabla_Ultimo("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar Familia", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                Me.TextBox8.Text = Campo_numero_tablas
                Me.Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then TextBox10.Focus()
        If Tecla = 42 Then
            Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Linea", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                Me.TextBox9.Text = Campo_numero_tablas
                Me.Label21.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then TextBox11.Focus()
        If Tecla = 42 Then
            Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Linea", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                Me.TextBox10.Text = Campo_numero_tablas
                Me.Label22.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then TextBox12.Focus()
        If Tecla = 42 Then
            Buscar_Tabla_Ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar Rubro", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                Me.TextBox11.Text = Campo_numero_tablas
                Me.Label25.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' Enter in the last code box moves on to the date fields, which have no lookup.
        If Tecla = 13 Then Fecha1.Focus()
        If Tecla = 42 Then
            Buscar_Tabla_Ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar Rubro", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                Me.TextBox12.Text = Campo_numero_tablas
                Me.Label27.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter in Fecha2 lands on the Mostrar button, so pressing Enter through every field ends
    ''' ready to run the report.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then Fecha2.Focus()
        If Tecla = 0 Then e.Handled = True
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then cmdMostrar.Focus()
        If Tecla = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Up and Down follow the same order as Enter but wrap around. Up from TextBox1 goes to Fecha2,
    ''' and Down from Fecha2 returns to TextBox1. The buttons are not part of this ring.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Fecha2.Focus()
            Case Keys.Down : TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox1.Focus()
            Case Keys.Down : TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox2.Focus()
            Case Keys.Down : TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox3.Focus()
            Case Keys.Down : TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox4.Focus()
            Case Keys.Down : TextBox8.Focus()
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox7.Focus()
            Case Keys.Down : TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox8.Focus()
            Case Keys.Down : TextBox10.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox9.Focus()
            Case Keys.Down : TextBox11.Focus()
        End Select
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox10.Focus()
            Case Keys.Down : TextBox12.Focus()
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox11.Focus()
            Case Keys.Down : Fecha1.Focus()
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox12.Focus()
            Case Keys.Down : Fecha2.Focus()
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Fecha1.Focus()
            Case Keys.Down : TextBox1.Focus()
        End Select
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' The order matters here. FichaArticulo reads condiciones, orden and tipo, which are current
    ''' only after ArmarCondicion and ArmarOrden have run. When Validaciones fails, nothing is
    ''' built, and the popup gives the reason.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            ArmarOrden()
            Call FichaArticulo()
        End If
    End Sub
    ''' <summary>
    ''' Picks the sort column from the radio buttons and the combo. Alphabetical with CODIGO gives
    ''' ", CODIGOBARRA", numeric with CODIGO gives ", CODIGOBARRAORDEN", and DESCRIPCION gives ",
    ''' DESCRIPCION" either way. The leading comma makes orden a fragment to append, not a full
    ''' ORDER BY clause. With no combo selection, orden stays empty.
    ''' </summary>
    Private Sub ArmarOrden()
        Dim str As String
        orden = ""
        If RadioButton1.Checked Then
            tipo = 0
        Else
            tipo = 1
        End If
        If tipo = 0 Then
            str = FlatComboBox3.SelectedItem

            If str = "CODIGO" Then
                orden += ", CODIGOBARRA"
            ElseIf str = "DESCRIPCION" Then
                orden += ", DESCRIPCION"
            End If

        Else
            str = FlatComboBox3.SelectedItem

            If str = "CODIGO" Then
                orden += ", CODIGOBARRAORDEN"
            ElseIf str = "DESCRIPCION" Then
                orden += ", DESCRIPCION"
            End If

        End If
    End Sub
    ''' <summary>
    ''' Builds the report's inputs and shows the report. It sends every From/To code with its
    ''' description label as currently displayed, both dates as strings, the PRODUCTO1 to PRODUCTO3
    ''' captions, tipo, the title flag, moneda1, and the condiciones and orden fragments.
    ''' </summary>
    Sub FichaArticulo()
        ' moneda1 comes from Validar_Tabla, called with MONEDA1, CONFIGURACION and CODEMPRESA for
        ' the current company.
        Dim moneda1 As Long = Funcion.Validar_Tabla("MONEDA1", "CONFIGURACION", "CODEMPRESA", EmpCodigo, EmpCodigo)

        Dim titulo As Byte
        ' titulo is 1 when "Título en Todas las Páginas" is checked, otherwise 0.
        If FlatCheckBox1.Checked Then titulo = 1 Else titulo = 0

        'esta relacionado con el metodo " ArmarCondicion() " de este formulario 
        Dim archivo As String
        Dim obj As New Funcion.Sistema
        Dim VerInformes As New VerInformes

        archivo = obj.AppPath(False)

        Try
            ' When the application path ends in "bin", the last four characters (the separator and
            ' "bin") are cut, so the schema is taken from one folder up. For example,
            ' "...\App\bin" becomes "...\App\DsBalance.xsd".
            If archivo.Substring(archivo.Length - 3, 3) = "bin" Then
                archivo = archivo.Substring(0, archivo.Length - 4)
            End If
        Finally
        End Try

        archivo += "\DsBalance.xsd"


        Dim Rep As New infFichaArticuloSinGrupo
        VerInformes = New VerInformes
        ' Arguments are positional and must follow InfFichaArticuloN's parameter order. The two
        ' zeros and moneda_informe are passed as fixed values from this form.
        Rep.SetDataSource(Informes.InfFichaArticuloN(archivo, EmpCodigo, EmpDescripcion, moneda_informe, TextBox1.Text, Label6.Text, TextBox2.Text, _
                                                     Label7.Text, TextBox3.Text, Label10.Text, TextBox4.Text, Label11.Text, _
                                                     TextBox7.Text, Label19.Text, TextBox8.Text, Label20.Text, TextBox9.Text, Label21.Text, TextBox10.Text, Label22.Text, _
                                                     TextBox11.Text, Label25.Text, TextBox12.Text, Label27.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, PRODUCTO1, _
                                                     PRODUCTO2, PRODUCTO3, tipo, titulo, 0, 0, moneda1, CANDECIMALESIMPORTE, condiciones, orden))

        ' The viewer opens modeless and maximized with its group tree hidden, so this filter form
        ' stays open for another run.
        VerInformes.MyCrystalReportViewer1.DisplayGroupTree = False
        VerInformes.MyCrystalReportViewer1.ReportSource = Rep
        VerInformes.WindowState = Windows.Forms.FormWindowState.Maximized
        VerInformes.Show()

    End Sub
    ''' <summary>
    ''' Trims the value and doubles each single quote, so it can sit inside a '...' SQL literal; for
    ''' example, O'NEIL becomes O''NEIL.
    ''' </summary>
    Private Function TextoSql(ByVal valor As String) As String
        Return valor.Trim.Replace("'", "''")
    End Function
    ''' <summary>
    ''' Builds condiciones from the five code pairs. If both boxes are filled, it adds a closed
    ''' range; only From adds &gt;=, only To adds &lt;=, and neither adds nothing. Every piece
    ''' starts with "AND " and ends with a space, so the result is either empty or can follow an
    ''' existing WHERE condition directly. For example, TextBox1 "01" with TextBox2 empty gives "AND
    ''' S.NUMSUCURSAL &gt;= '01' ". Dates are not included here; they travel separately as
    ''' FechaCadena.
    ''' </summary>
    Private Sub ArmarCondicion()
        '†esta relacionado con el Metodo de FichaArticulo() de este formulario†
        condiciones = ""
        ' Emptiness is tested on trimmed text, so a box holding only spaces adds no condition.
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then _
            condiciones += "AND S.NUMSUCURSAL >= '" & TextoSql(TextBox1.Text) & "' AND S.NUMSUCURSAL <= '" & TextoSql(TextBox2.Text) & "' "

        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then _
            condiciones += "AND S.NUMSUCURSAL >= '" & TextoSql(TextBox1.Text) & "' "

        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then _
            condiciones += "AND S.NUMSUCURSAL <= '" & TextoSql(TextBox2.Text) & "' "

        ' The aliases S, P, F, L and R must match the ones used by the query that receives
        ' condiciones.
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then _
            condiciones += "AND P.CODIGOBARRA >= '" & TextoSql(TextBox3.Text) & "' AND P.CODIGOBARRA <= '" & TextoSql(TextBox4.Text) & "' "

        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then _
            condiciones += "AND P.CODIGOBARRA >= '" & TextoSql(TextBox3.Text) & "' "

        If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then _
            condiciones += "AND P.CODIGOBARRA <= '" & TextoSql(TextBox4.Text) & "' "
        '--------------------------------------------------------------------------
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then _
            condiciones += "AND F.NUMFAMILIA >= '" & TextoSql(TextBox7.Text) & "' AND F.NUMFAMILIA <= '" & TextoSql(TextBox8.Text) & "' "

        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then _
            condiciones += "AND F.NUMFAMILIA >= '" & TextoSql(TextBox7.Text) & "' "

        If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then _
            condiciones += "AND F.NUMFAMILIA <= '" & TextoSql(TextBox8.Text) & "' "
        '--------------------------------------------------------------------------
        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then _
            condiciones += "AND L.NUMLINEA >= '" & TextoSql(TextBox9.Text) & "' AND L.NUMLINEA <= '" & TextoSql(TextBox10.Text) & "' "

        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length = 0 Then _
            condiciones += "AND L.NUMLINEA >= '" & TextoSql(TextBox9.Text) & "' "

        If TextBox9.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length <> 0 Then _
            condiciones += "AND L.NUMLINEA <= '" & TextoSql(TextBox10.Text) & "' "
        '---------------------------------------------------------------------------
        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then _
            condiciones += "AND R.NUMRUBRO >= '" & TextoSql(TextBox11.Text) & "' AND R.NUMRUBRO <= '" & TextoSql(TextBox12.Text) & "' "

        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length = 0 Then _
            condiciones += "AND R.NUMRUBRO >= '" & TextoSql(TextBox11.Text) & "' "

        If TextBox11.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length <> 0 Then _
            condiciones += "AND R.NUMRUBRO <= '" & TextoSql(TextBox12.Text) & "' "



    End Sub
    ''' <summary>
    ''' Checks each pair whose two boxes are filled and stops at the first one whose From is greater
    ''' than its To. It then shows the popup, focuses the To box and returns False. The order is
    ''' sucursal, family, line, product, rubro, then dates. Codes are compared as untrimmed strings
    ''' in VB string order, so From "B" with To "A" is rejected.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If

        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            If TextBox7.Text > TextBox8.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox8.Focus()
                Return False
            End If
        End If
        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            If TextBox9.Text > TextBox10.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox10.Focus()
                Return False
            End If
        End If

        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If TextBox3.Text > TextBox4.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If

        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
            If TextBox11.Text > TextBox12.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox12.Focus()
                Return False
            End If
        End If

        ' Dates are compared only when both have text. A To date earlier than the From date is
        ' rejected, and the same day passes.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If DateTime.Compare(Fecha2.FechaDate, Fecha1.FechaDate) < 0 Then
                Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' On leaving each code box, descripcion_rango receives the box, its description label, the
    ''' number column, the table, the description column and the company. Its returned string goes
    ''' to Mensaje, where "0" shows nothing.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Dim Mensaje As String = Funcion.descripcion_rango(TextBox1, Label6, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo)
        Me.Mensaje(Mensaje)
    End Sub
    Private Sub TextBoX2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Dim Mensaje As String = Funcion.descripcion_rango(TextBox2, Label7, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo)
        Me.Mensaje(Mensaje)
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Dim Mensaje As String = Funcion.descripcion_rango(TextBox3, Label10, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo)
        Me.Mensaje(Mensaje)
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim Mensaje As String = Funcion.descripcion_rango(TextBox4, Label11, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo)
        Me.Mensaje(Mensaje)
    End Sub

    Private Sub TextBoX7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Dim Mensaje As String = Funcion.descripcion_rango(TextBox7, Label19, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo)
        Me.Mensaje(Mensaje)
    End Sub
    Private Sub TextBoX8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Dim Mensaje As String = Funcion.descripcion_rango(TextBox8, Label20, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo)
        Me.Mensaje(Mensaje)
    End Sub
    Private Sub TextBoX9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Dim Mensaje As String = Funcion.descripcion_rango(TextBox9, Label21, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo)
        Me.Mensaje(Mensaje)
    End Sub
    Private Sub TextBoX10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Dim Mensaje As String = Funcion.descripcion_rango(TextBox10, Label22, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo)
        Me.Mensaje(Mensaje)
    End Sub
    Private Sub TextBoX11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Dim Mensaje As String = Funcion.descripcion_rango(TextBox11, Label25, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo)
        Me.Mensaje(Mensaje)
    End Sub
    Private Sub TextBoX12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Dim Mensaje As String = Funcion.descripcion_rango(TextBox12, Label27, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo)
        Me.Mensaje(Mensaje)
    End Sub

    ''' <summary>
    ''' The date controls supply their own message text, and Mensaje filters out "0" the same way it
    ''' does for the code boxes.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Me.Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Me.Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' The two item strings must equal the ones ArmarOrden compares against; otherwise no sort
    ''' column is added to orden.
    ''' </summary>
    Private Sub cargarcombobox()
        FlatComboBox3.Items.Clear()
        FlatComboBox3.Items.Add("CODIGO")
        FlatComboBox3.Items.Add("DESCRIPCION")
        FlatComboBox3.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' These TextChanged and Click handlers run no code. The filter text is read only when Mostrar
    ''' is clicked.
    ''' </summary>
    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub Label13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label13.Click

    End Sub

    Private Sub Label22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label22.Click

    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged

    End Sub

    Private Sub Label27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label27.Click

    End Sub

    Private Sub Label14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label14.Click

    End Sub
End Class
End Namespace
