' Builds the filter screen for a product price-update report. The user enters optional from/to
' ranges for branch, date, product barcode, line, rubro, category and subcategory, and picks a
' currency with its exchange rate. cmdMostrar validates the ranges, turns them into SQL condition
' text and opens the report in a viewer window. In code fields, only characters found in
' StringCadena can be typed, Enter and the arrow keys move focus along a fixed cycle, and '*'
' opens a lookup whose choice comes back through the shared Campo_clave_tablas,
' Campo_numero_tablas and Campo_descripcion_tablas values. Loading runs AsignarEventos, Limpiar,
' Texto and then Configuraciones, which restores the window state and gradient colours from
' ElriVo.xml; closing writes them back to the same file.
Imports System.IO
Imports System.Xml
Namespace Stock
Partial Public Class ActualizarPrecioProductoInforme
    ''' <summary>
    ''' SQL fragment rebuilt from scratch by ArmarCondicion on each click of cmdMostrar and passed
    ''' unchanged to the report data source by MovimientoPrecio.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Decimal count sent to the report; DecimalMoneda sets it to 0 or to CANDECIMALESIMPORTE from
    ''' the selected currency's DECIMALES column.
    ''' </summary>
    Dim canDecimales As Integer
    ''' <summary>
    ''' Used only in Limpiar; every other lookup here goes through the separate funcion object.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
   
    ''' <summary>
    ''' Colour names captured when a gradient colour changes. They are filled only by ColorChanged,
    ''' and _Closing writes whatever they hold into the settings file.
    ''' </summary>
    Dim Color1, Color2 As String

    ''' <summary>
    ''' Repaints first so the new gradient shows at once, then records both colour names so _Closing
    ''' can save them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' Paints the whole client area as a diagonal gradient from the top-left colour to the
    ''' bottom-right colour instead of the plain background. The empty Catch swallows brush errors,
    ''' such as the ArgumentException LinearGradientBrush raises for a zero-width or zero-height
    ''' rectangle when the form is minimised. Finally disposes the brush whether or not painting
    ''' succeeded.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim paintBrush As System.Drawing.Brush = Nothing
        Try
            paintBrush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(paintBrush, ClientRectangle)


        Catch
        Finally
            If paintBrush IsNot Nothing Then paintBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so a full repaint is forced on every resize;
    ''' otherwise only newly exposed strips would be redrawn with a brush stretched over the new
    ''' size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly. Under configuration/Usuario, an
    ''' add entry keyed with the form name holds "1" for maximized and anything else for normal.
    ''' Keys with Color1 and Color2 appended hold colour names. A missing file, Usuario element or
    ''' key attribute throws, and nothing here catches it.
    ''' </summary>
    Private Sub Configuraciones()

        Dim ensamblado As Reflection.Assembly
        Dim Path As String

        ensamblado = Reflection.Assembly.GetExecutingAssembly
        Path = ensamblado.Location

        Dim PathResultado As String
        PathResultado = Path

        ' Only the folder of the assembly is kept; the settings file is expected beside the
        ' executable.
        PathResultado = System.IO.Path.GetDirectoryName(Path)

        Dim archivoFileInfo As New FileInfo(PathResultado & "\ElriVo.xml")
        Dim xmldoc As New XmlDocument()
        xmldoc.Load(archivoFileInfo.FullName)

        ' Indexing by element name returns Nothing when configuration or Usuario is missing, and
        ' the For Each then fails on Nothing.
        For Each nodo As XmlNode In xmldoc("configuration")("Usuario")

            If nodo.Name = "add" Then

                ' Each add entry is checked against all three keys, so the form-name entry,
                ' FormNameColor1 and FormNameColor2 can appear in any order.
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then

                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then

                        Me.WindowState = FormWindowState.Maximized
                    Else

                        Me.WindowState = FormWindowState.Normal

                    End If

                End If

                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then

                    ' Color.FromName does not reject unknown names; it returns a colour with zero
                    ' components, so a misspelt name paints that colour rather than throwing.
                    TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)

                End If


                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then

                    BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)

                End If

            End If
        Next nodo

    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it loads the same file, updates the three entries for this form in
    ''' place and saves the whole document. Entries missing from the file are not created, so a form
    ''' with no entries persists nothing. If the file is missing or the Usuario element is absent,
    ''' the exception escapes this Closing handler.
    ''' </summary>
    Private Sub _Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim ensamblado As Reflection.Assembly
        Dim Path As String

        ensamblado = Reflection.Assembly.GetExecutingAssembly
        Path = ensamblado.Location

        Dim PathResultado As String = Path
        PathResultado = System.IO.Path.GetDirectoryName(Path)

        Dim archivoFileInfo As New FileInfo(PathResultado & "\ElriVo.xml")
        Dim xmldoc As New XmlDocument()
        xmldoc.Load(archivoFileInfo.FullName)

        For Each nodo As XmlNode In xmldoc("configuration")("Usuario")

            If nodo.Name = "add" Then

                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then

                    ' Writes "1" only for Maximized; a minimised window is saved as "0" and
                    ' restored as Normal next time.
                    If Me.WindowState = FormWindowState.Maximized Then

                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"

                    End If

                End If

                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then

                    nodo.Attributes.GetNamedItem("value").Value = Color1

                End If

                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then

                    nodo.Attributes.GetNamedItem("value").Value = Color2

                End If
            End If
        Next nodo

        ' Saving rewrites the whole file, so entries of other forms are written back exactly as
        ' they were loaded.
        xmldoc.Save(archivoFileInfo.FullName)

    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress by Texto rather than by a Handles clause.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim numero As Short = Asc(e.KeyChar)

        If numero = 27 Then 'escape
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Resets every filter to its initial state. If SucCodigoPertenece is the text "NULL", both
    ''' branch fields are cleared and left editable. Otherwise both are set to that branch's number
    ''' and description and locked read-only, which also disables their '*' lookup. Afterwards both
    ''' dates show today, the shared lookup key is reset to 0, and the default currency with its
    ''' rate is reloaded.
    ''' </summary>
    Sub Limpiar()

        If SucCodigoPertenece = "NULL" Then

            txtNumSucursalDesde.Text = ""
            txtNumSucursalHasta.Text = ""
            txtNumSucursalDesde.Focus()
            lblDescripSucursalDesde.Text = ""
            lblDescripSucursalHasta.Text = ""
        Else

            ' The branch number is fetched by code; the description is then fetched by that
            ' number, so both fields agree with the SUCURSAL row.
            txtNumSucursalDesde.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigoPertenece, EmpCodigo)
            txtNumSucursalDesde.Tag = SucCodigoPertenece
            txtNumSucursalHasta.Text = txtNumSucursalDesde.Text
            txtNumSucursalHasta.Tag = txtNumSucursalDesde.Tag
            lblDescripSucursalDesde.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursalDesde.Text, EmpCodigo)
            lblDescripSucursalHasta.Text = lblDescripSucursalDesde.Text
            txtNumSucursalDesde.ReadOnly = True
            txtNumSucursalHasta.ReadOnly = True
            ' Focus skips the locked branch fields and goes to the first product field.
            Me.TextBox7.Focus()
        End If

        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label24.Text = ""
        Label25.Text = ""
        Label18.Text = ""
        Label17.Text = ""
        Label21.Text = ""
        Label33.Text = ""
        Label5.Text = ""
        Label7.Text = ""
        Label15.Text = ""
        Label14.Text = ""
        ' ResetText and then today's short date leave both date pickers holding the current date,
        ' so a fresh report is limited to today unless the dates are changed.
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString

        ' Cleared so a value left over from an earlier lookup is not mistaken for a new choice.
        Campo_clave_tablas = 0
        ' Runs last because it fills textbox19, Label12 and TxtMoneda1, which the lines above do
        ' not touch.
        MonedaPredeterminada()

    End Sub
    ''' <summary>
    ''' Sets the Spanish captions and tooltips and attaches Salir so Escape closes the form.
    ''' AddHandler adds a new subscription on each call; it is called once, from _Load.
    ''' </summary>
    Sub Texto()
        Label1.Text = "Desde Sucursal"
        Label6.Text = "Hasta Sucursal"
        Label8.Text = "Desde Fecha"
        Label11.Text = "Hasta Fecha"
        Label4.Text = "Desde Producto"
        Label10.Text = "Hasta Producto"
        Label3.Text = "Desde Categoria"
        Label2.Text = "Hasta Categoria"
        Label13.Text = "Desde Subcategoria"
        Label9.Text = "Hasta Subcategoria"
        Label16.Text = "Desde Linea"
        Label22.Text = "Hasta Linea"
        Label20.Text = "Desde Rubro"
        Label19.Text = "Hasta Rubro"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Order matters. AsignarEventos runs before anything else. Limpiar must fill the fields before
    ''' Configuraciones applies window state and colours, and an exception from a missing settings
    ''' file stops the load before the final Focus call.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
        txtNumSucursalDesde.Focus()
    End Sub
#Region "KeyPress"

    ''' <summary>
    ''' Key filter shared by every code field. A character not found in StringCadena (InStr returns
    ''' 0) becomes 0 and is discarded through e.Handled. So Enter (13) and '*' (42) work only if
    ''' StringCadena contains them. Enter moves focus on and still reaches the box. '*' opens the
    ''' branch lookup only while the field is editable and is always swallowed so it never appears
    ''' in the text.
    ''' </summary>
    Private Sub txtNumSucursalDesde_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursalDesde.KeyPress

        Dim numero As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(numero)) = 0 Then
            numero = 0
        Else
            If numero = 13 Then
                txtNumSucursalHasta.Focus()

            End If
        End If

        If numero = 42 And txtNumSucursalDesde.ReadOnly = False Then
            'buscar
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of 0 means the lookup closed without a choice, and the field keeps its value.
            If Campo_clave_tablas <> 0 Then
                txtNumSucursalDesde.Tag = Campo_clave_tablas
                txtNumSucursalDesde.Text = Campo_numero_tablas
                lblDescripSucursalDesde.Text = Campo_descripcion_tablas
                ' A choice in the from-field also becomes the default upper bound. The
                ' to-description is blanked and is filled in only when that field is validated or
                ' searched.
                txtNumSucursalHasta.Text = Campo_numero_tablas
                lblDescripSucursalHasta.Text = ""

            End If
            numero = 0
        End If
        If numero = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter as the from-branch field; Enter moves to the first date, and a lookup here
    ''' changes only the to-branch.
    ''' </summary>
    Private Sub txtNumSucursalHasta_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursalHasta.KeyPress

        Dim numero As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(numero)) = 0 Then
            numero = 0
        Else
            If numero = 13 Then
                Fecha1.Focus()

            End If
        End If

        If numero = 42 And txtNumSucursalHasta.ReadOnly = False Then
            'buscar
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then

                txtNumSucursalHasta.Tag = Campo_clave_tablas
                txtNumSucursalHasta.Text = Campo_numero_tablas
                lblDescripSucursalHasta.Text = Campo_descripcion_tablas
            End If
            numero = 0
        End If
        If numero = 0 Then
            e.Handled = True
        End If

    End Sub


    ''' <summary>
    ''' From-product field holding a barcode (CODIGOBARRA). The product lookup passes two more
    ''' column/caption pairs, original code and entry date, and a choice is copied into TextBox8 as
    ''' the default upper bound.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress

        Dim numero As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(numero)) = 0 Then
            numero = 0
        Else
            If numero = 13 Then
                TextBox8.Focus()

            End If
        End If

        If numero = 42 Then
            'buscar
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
                TextBox8.Text = Campo_numero_tablas
                Label33.Text = ""

            End If
            numero = 0
        End If
        If numero = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' To-product field; Enter jumps to the first line field, TextBox11, and a lookup fills only
    ''' this bound and Label33.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress

        Dim numero As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(numero)) = 0 Then
            numero = 0
        Else
            If numero = 13 Then
                TextBox11.Focus()

            End If
        End If

        If numero = 42 Then
            'buscar
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label33.Text = Campo_descripcion_tablas
            End If
            numero = 0
        End If
        If numero = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' From-category field; the lookup uses Buscar_Tabla_Ultimo with one argument fewer than
    ''' Buscar_Tabla. A choice is copied to TextBox4 and clears Label5.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim numero As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(numero)) = 0 Then
            numero = 0
        Else
            If numero = 13 Then
                TextBox4.Focus()
            End If
        End If

        If numero = 42 Then
            'buscar

            Buscar_Tabla_Ultimo("CATEGORIAPRODUCTO", "DESCATEGORIA", "CODCATEGORIA", "NUMCATEGORIA", "Buscar Categoria", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
                TextBox4.Text = Campo_numero_tablas
                Label5.Text = ""
            End If
            numero = 0
        End If
        If numero = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' To-category field; the lookup sets only this bound and its description in Label5.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress

        Dim numero As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(numero)) = 0 Then
            numero = 0
        Else
            If numero = 13 Then
                TextBox5.Focus()
            End If
        End If

        If numero = 42 Then
            'buscar
            Buscar_Tabla_Ultimo("CATEGORIAPRODUCTO", "DESCATEGORIA", "CODCATEGORIA", "NUMCATEGORIA", "Buscar Categoria", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label5.Text = Campo_descripcion_tablas
            End If
            numero = 0
        End If
        If numero = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' From-subcategory field; a choice is copied to TextBox6 and clears Label14, matching the
    ''' category pair.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        Dim numero As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(numero)) = 0 Then
            numero = 0
        Else
            If numero = 13 Then
                TextBox6.Focus()
            End If
        End If

        If numero = 42 Then
            'buscar
            Buscar_Tabla_Ultimo("SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", "CODSUBCATEGORIA", "NUMSUBCATEGORIA", "Buscar Subcategoria", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label15.Text = Campo_descripcion_tablas
                TextBox6.Text = Campo_numero_tablas
                Label14.Text = ""
            End If
            numero = 0
        End If
        If numero = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' To-subcategory field and the end of the Enter chain, which lands on cmdMostrar.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress

        Dim numero As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(numero)) = 0 Then
            numero = 0
        Else
            If numero = 13 Then
                cmdMostrar.Focus()

            End If
        End If

        If numero = 42 Then
            'buscar
            Buscar_Tabla_Ultimo("SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", "CODSUBCATEGORIA", "NUMSUBCATEGORIA", "Buscar Subcategoria", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            numero = 0
        End If
        If numero = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The date boxes have no StringCadena filter and never set e.Handled, so every key reaches the
    ''' control; '*' shows the control's own Mensaje text instead of opening a lookup.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress

        Dim numero As Short = Asc(e.KeyChar)

        If numero = 13 Then
            Fecha2.Focus()

        End If

        If numero = 42 Then

            Mensaje(Fecha1.Mensaje)

        End If

    End Sub
    ''' <summary>
    ''' Enter from the to-date jumps to the product range, skipping the currency fields.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress

        Dim numero As Short = Asc(e.KeyChar)

        If numero = 13 Then
            TextBox7.Focus()

        End If

        If numero = 42 Then
            Mensaje(Fecha2.Mensaje)

        End If

    End Sub
    ''' <summary>
    ''' Currency code field. A lookup fills the key in Tag, the number and Label12, but does not
    ''' reload decimals or rate here; TEXTBOX19_Validated does that when focus leaves the field.
    ''' </summary>
    Private Sub TEXTBOX19_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textbox19.KeyPress

        Dim numero As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(numero)) = 0 Then
            numero = 0
        Else
            If numero = 13 Then
                Me.TxtMoneda1.Focus()


            End If
        End If

        If numero = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then

                textbox19.Tag = Campo_clave_tablas
                textbox19.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas

            End If

            numero = 0

        End If
        If numero = 0 Then

            e.Handled = True

        End If

    End Sub

    ''' <summary>
    ''' Exchange-rate field: filtered like the code fields but with no lookup; Enter goes straight
    ''' to cmdMostrar.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress

        Dim numero As Short = Asc(e.KeyChar)

        ' CHR(13)= Enter 
        If InStr(StringCadena, Chr(numero)) = 0 Then
            numero = 0
        Else
            If numero = 13 Then
                Me.cmdMostrar.Focus()


            End If
        End If

        If numero = 0 Then
            e.Handled = True
        End If

    End Sub

#End Region

#Region "keydown"

    ''' <summary>
    ''' Up and Down walk a closed loop: from-branch, to-branch, from-date, to-date, products, lines,
    ''' then on to categories and subcategories ending at cmdMostrar, while the currency fields sit
    ''' between the to-date and the from-branch. Setting e.Handled keeps the arrow from also moving
    ''' the caret.
    ''' </summary>
    Private Sub txtNumSucursalDesde_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursalDesde.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                txtNumSucursalHasta.Focus()
                e.Handled = True

        End Select


    End Sub

    Private Sub txtNumSucursalHasta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursalHasta.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtNumSucursalDesde.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True

        End Select


    End Sub
    ''' <summary>
    ''' Up goes back to the to-date, which is also where Up from the currency code leads, so the two
    ''' branches of the loop meet there.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox8.Focus()
                e.Handled = True

        End Select


    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox11.Focus()
                e.Handled = True

        End Select


    End Sub

    ''' <summary>
    ''' Up goes to TextBox1, the upper rubro bound, which has no handlers in this form.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True

        End Select


    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True

        End Select


    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True

        End Select


    End Sub

    ''' <summary>
    ''' Down leaves the fields for cmdMostrar; the only keys handled here are Up and Down.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                cmdMostrar.Focus()
                e.Handled = True

        End Select


    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtNumSucursalHasta.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True

        End Select


    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox7.Focus()
                e.Handled = True

        End Select


    End Sub
    ''' <summary>
    ''' Up goes back to the to-date, and Down to the rate field.
    ''' </summary>
    Private Sub TEXTBOX19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles textbox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TxtMoneda1.Focus()
                e.Handled = True

        End Select


    End Sub
    ''' <summary>
    ''' Down wraps around to the from-branch field, closing the loop.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                textbox19.Focus()
                e.Handled = True
            Case Keys.Down
                txtNumSucursalDesde.Focus()
                e.Handled = True

        End Select


    End Sub

#End Region


    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click

        Limpiar()

    End Sub

    ''' <summary>
    ''' Validaciones must pass before anything runs. ArmarCondicion must then refresh condiciones
    ''' before MovimientoPrecio reads it, or the report would use filters from an earlier click.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click

        If Validaciones() = True Then

            ArmarCondicion()
            MovimientoPrecio()

        End If
    End Sub
    ''' <summary>
    ''' Opens a new viewer each time and leaves earlier ones open, since Show is not modal. The
    ''' report's data comes from informe.InfActualizaPrecioProducto, which receives the currency
    ''' key, description and rate, canDecimales, each range bound with its description, both date
    ''' strings, and the SQL fragment. Line and rubro bounds reach it only inside condiciones. NUM
    ''' is always 0 here.
    ''' </summary>
    Private Sub MovimientoPrecio()
        Dim NUM As Byte
        NUM = 0

        Ver = New VerInformes
        reporte = New Reportes.InfActualizarPrecioProducto
        reporte.SetDataSource(informe.InfActualizaPrecioProducto(textbox19.Tag, Label12.Text, TxtMoneda1.Text, canDecimales, txtNumSucursalDesde.Text, lblDescripSucursalDesde.Text, txtNumSucursalHasta.Text, lblDescripSucursalHasta.Text, TextBox3.Text, Label7.Text, TextBox4.Text, Label5.Text, TextBox5.Text, Label15.Text, TextBox6.Text, Label14.Text, TextBox7.Text, Label21.Text, TextBox8.Text, Label33.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones, NUM))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub
    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a SQL string literal: O'Brien becomes
    ''' O''Brien.
    ''' </summary>
    Private Function TextoSql(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function
    ''' <summary>
    ''' For each from/to pair, emits both bounds, only the lower, only the upper, or nothing,
    ''' depending on which boxes are filled. Every fragment begins with AND. Example: from-branch
    ''' "003" and to-branch "" give "AND S.NUMSUCURSAL &gt;= '003' ". Branch and product values are
    ''' trimmed, while line, rubro, category and subcategory values are inserted untrimmed, and all
    ''' bounds compare as quoted text.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""

        If txtNumSucursalDesde.Text.Trim.Length <> 0 And txtNumSucursalHasta.Text.Trim.Length <> 0 Then

            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextoSql(txtNumSucursalDesde.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & TextoSql(txtNumSucursalHasta.Text.Trim) & "' "

        End If
        If txtNumSucursalDesde.Text.Trim.Length <> 0 And txtNumSucursalHasta.Text.Trim.Length = 0 Then

            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextoSql(txtNumSucursalDesde.Text.Trim) & "' "

        End If

        If txtNumSucursalDesde.Text.Trim.Length = 0 And txtNumSucursalHasta.Text.Trim.Length <> 0 Then

            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & TextoSql(txtNumSucursalHasta.Text.Trim) & "' "

        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then

            condiciones = condiciones & "AND P.CODIGOBARRA >= '" & TextoSql(TextBox7.Text.Trim) & "' AND P.CODIGOBARRA <= '" & TextoSql(TextBox8.Text.Trim) & "' "

        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then

            condiciones = condiciones & "AND P.CODIGOBARRA >= '" & TextoSql(TextBox7.Text.Trim) & "' "

        End If

        If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then

            condiciones = condiciones & "AND P.CODIGOBARRA <= '" & TextoSql(TextBox8.Text.Trim) & "' "

        End If
        ' Line bounds are tested on raw Length, so a box holding only spaces still counts as
        ' filled and adds a condition.
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length <> 0 Then

            condiciones = condiciones & "AND L.NUMLINEA >= '" & TextoSql(TextBox11.Text) & "' AND L.NUMLINEA <= '" & TextoSql(TextBox12.Text) & "' "

        End If
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length = 0 Then

            condiciones = condiciones & "AND L.NUMLINEA >= '" & TextoSql(TextBox11.Text) & "'"

        End If

        If TextBox11.Text.Length = 0 And TextBox12.Text.Length <> 0 Then

            condiciones = condiciones & "AND L.NUMLINEA <= '" & TextoSql(TextBox12.Text) & "' "

        End If
        ' For rubro, TextBox2 is the lower bound and TextBox1 the upper.
        If TextBox2.Text.Length <> 0 And TextBox1.Text.Length <> 0 Then

            condiciones = condiciones & "AND R.NUMRUBRO  >= '" & TextoSql(TextBox2.Text) & "' AND R.NUMRUBRO <= '" & TextoSql(TextBox1.Text) & "' "

        End If
        If TextBox2.Text.Length <> 0 And TextBox1.Text.Length = 0 Then

            condiciones = condiciones & "AND R.NUMRUBRO  >= '" & TextoSql(TextBox2.Text) & "'"

        End If

        If TextBox2.Text.Length = 0 And TextBox1.Text.Length <> 0 Then

            condiciones = condiciones & "AND R.NUMRUBRO  <= '" & TextoSql(TextBox1.Text) & "' "

        End If

        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then

            condiciones = condiciones & "AND C.NUMCATEGORIA  >= '" & TextoSql(TextBox3.Text) & "' AND C.NUMCATEGORIA  <= '" & TextoSql(TextBox4.Text) & "' "

        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then

            condiciones = condiciones & "AND C.NUMCATEGORIA  >= '" & TextoSql(TextBox3.Text) & "'"

        End If
        If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then

            condiciones = condiciones & "AND C.NUMCATEGORIA  <= '" & TextoSql(TextBox4.Text) & "' "

        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then

            condiciones = condiciones & "AND SC.NUMSUBCATEGORIA  >= '" & TextoSql(TextBox5.Text) & "' AND SC.NUMSUBCATEGORIA <= '" & TextoSql(TextBox6.Text) & "' "

        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length = 0 Then

            condiciones = condiciones & "AND SC.NUMSUBCATEGORIA  >= '" & TextoSql(TextBox5.Text) & "'"

        End If
        If TextBox5.Text.Trim.Length = 0 And TextBox6.Text.Trim.Length <> 0 Then

            condiciones = condiciones & "AND SC.NUMSUBCATEGORIA  <= '" & TextoSql(TextBox6.Text) & "' "

        End If

        ' The dates come from FechaCadena, and AP.FECGRA is first converted to day/month/year text
        ' (style 103) before the comparison.
        If Fecha1.Text.Trim <> "" And Fecha2.Text.Trim <> "" Then
            condiciones = condiciones & "AND CONVERT(VARCHAR(10), AP.FECGRA, 103) >= CAST('" & TextoSql(Fecha1.FechaCadena) & "' AS DATETIME) AND  CONVERT(VARCHAR(10), AP.FECGRA, 103) <= CAST('" & TextoSql(Fecha2.FechaCadena) & "' AS DATETIME) "
        End If
        If Fecha1.Text.Trim <> "" And Fecha2.Text.Trim = "" Then
            condiciones = condiciones & "AND CONVERT(VARCHAR(10), AP.FECGRA, 103) >= CAST('" & TextoSql(Fecha1.FechaCadena) & "' AS DATETIME) "
        End If
        If Fecha1.Text.Trim = "" And Fecha2.Text.Trim <> "" Then
            condiciones = condiciones & "AND CONVERT(VARCHAR(10), AP.FECGRA, 103) <= CAST('" & TextoSql(Fecha2.FechaCadena) & "' AS DATETIME) "
        End If

    End Sub
    ''' <summary>
    ''' Checks each range that has both ends filled and stops at the first inverted one: it shows a
    ''' message, focuses the upper field and returns False. Line and rubro ranges are not checked.
    ''' Codes compare as strings, not numbers, so "9" &gt; "10" is true and that pair is rejected.
    ''' Dates compare as FechaDate values.
    ''' </summary>
    Function Validaciones() As Boolean
        If txtNumSucursalDesde.Text.Trim.Length <> 0 And txtNumSucursalHasta.Text.Trim.Length <> 0 Then

            If txtNumSucursalDesde.Text > txtNumSucursalHasta.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")

                txtNumSucursalHasta.Focus()
                Return False
            End If

        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then

            If TextBox7.Text > Me.TextBox8.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")

                TextBox8.Focus()
                Return False
            End If

        End If

        If Me.TextBox3.Text.Trim.Length <> 0 And Me.TextBox4.Text.Trim.Length <> 0 Then

            If Me.TextBox3.Text > Me.TextBox4.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")

                Me.TextBox4.Focus()
                Return False
            End If

        End If

        If Me.TextBox5.Text.Trim.Length <> 0 And Me.TextBox6.Text.Trim.Length <> 0 Then

            If Me.TextBox5.Text > Me.TextBox6.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")

                Me.TextBox6.Focus()
                Return False
            End If

        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' descripcion_rango fills the description label and returns a message for Mensaje. The
    ''' from-value is then copied into the to-field with a blank description, so leaving the
    ''' from-field always resets the upper bound to match it.
    ''' </summary>
    Private Sub txtNumSucursalDesde_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursalDesde.Validated

        Mensaje(funcion.descripcion_rango(txtNumSucursalDesde, lblDescripSucursalDesde, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        txtNumSucursalHasta.Text = txtNumSucursalDesde.Text
        lblDescripSucursalHasta.Text = ""

    End Sub

    Private Sub txtNumSucursalHasta_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursalHasta.Validated

        Mensaje(funcion.descripcion_rango(txtNumSucursalHasta, lblDescripSucursalHasta, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))

    End Sub
    ''' <summary>
    ''' Same pattern for barcodes: leaving TextBox7 overwrites TextBox8 with its value, replacing
    ''' any upper bound entered earlier.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.descripcion_rango(TextBox7, Label21, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        TextBox8.Text = TextBox7.Text
        Label33.Text = ""

    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated

        Mensaje(funcion.descripcion_rango(TextBox8, Label33, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))

    End Sub

    ''' <summary>
    ''' Leaving the from-category overwrites TextBox4, so the to-category has to be edited after the
    ''' from-category.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated

        Mensaje(funcion.descripcion_rango(TextBox3, Label7, "NUMCATEGORIA", "CATEGORIAPRODUCTO", "DESCATEGORIA", EmpCodigo))
        TextBox4.Text = TextBox3.Text
        Label5.Text = ""

    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated

        Mensaje(funcion.descripcion_rango(TextBox4, Label5, "NUMCATEGORIA", "CATEGORIAPRODUCTO", "DESCATEGORIA", EmpCodigo))

    End Sub
    ''' <summary>
    ''' Leaving the from-subcategory overwrites TextBox6 in the same way.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated

        Mensaje(funcion.descripcion_rango(TextBox5, Label15, "NUMSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", EmpCodigo))
        TextBox6.Text = TextBox5.Text
        Label14.Text = ""

    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated

        Mensaje(funcion.descripcion_rango(TextBox6, Label14, "NUMSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", EmpCodigo))

    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only if it is attached elsewhere.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

        Mensaje(Fecha1.Mensaje)

    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

        Mensaje(Fecha2.Mensaje)

    End Sub
    ''' <summary>
    ''' validacion_codigo_tabla_dependiente checks the typed currency number and fills Label12. A
    ''' blank field falls back to the default currency; otherwise decimals are reloaded first and
    ''' then the rate for the to-date.
    ''' </summary>
    Private Sub TEXTBOX19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles textbox19.Validated

        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, textbox19, Label12, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))

        If textbox19.Text = "" Then
            MonedaPredeterminada()

        Else
            DecimalMoneda()
            MonedaCotizacion()


        End If
    End Sub
    ''' <summary>
    ''' Takes the first row returned by funcion.Predeterminado for MONEDA, ordered by "PRIORIDAD".
    ''' With no rows, Rows(0) throws, the empty Catch swallows it, and the warning in Finally
    ''' appears only if textbox19 is still blank. A failure that leaves an earlier code in place
    ''' therefore shows no message.
    ''' </summary>
    Private Sub MonedaPredeterminada()

        Try
            Dim TablaDatos As New DataTable

            TablaDatos = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            textbox19.Tag = TablaDatos.Rows(0).Item("CODMONEDA")
            textbox19.Text = TablaDatos.Rows(0).Item("NUMMONEDA")
            Label12.Text = TablaDatos.Rows(0).Item("DESMONEDA")
            DecimalMoneda()

            MonedaCotizacion()

        Catch
        Finally

            If textbox19.Text = "" Then

                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Loads COTIZACION1VENTA for the current currency key and the to-date string into TxtMoneda1.
    ''' Any error is swallowed. Finally warns whenever the box ends up non-numeric or zero, e.g. ""
    ''' or "0". OrElse keeps CDbl from running on non-numeric text.
    ''' </summary>
    Private Sub MonedaCotizacion()

        Try
            Dim TablaDatos As New DataTable

            ' The rate is tied to Fecha2, so changing the to-date alone does not refresh it; it is
            ' reloaded only when the currency is validated or reset.
            TablaDatos = funcion.Moneda_Cotizacion(EmpCodigo, textbox19.Tag, Fecha2.FechaCadena).Tables("Table")

            Me.TxtMoneda1.TextoSQL(TablaDatos.Rows(0).Item("COTIZACION1VENTA"))

        Catch ex As Exception

        Finally
            If Not IsNumeric(Me.TxtMoneda1.Text) OrElse CDbl(Me.TxtMoneda1.Text) = 0 Then


                Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una")


            End If

        End Try

    End Sub
    ''' <summary>
    ''' Sets two separate values. The rate box's display decimals depend on the company-wide
    ''' DecimalPrincipal flag. canDecimales for the report depends on the currency's DECIMALES
    ''' column: "0" gives 0, and any other result, including an empty one, gives
    ''' CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMoneda()


        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            Me.TxtMoneda1.TxtMonedaDecimales = 0
        Else
            Me.TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", textbox19.Tag, EmpCodigo) = "0" Then
            Me.canDecimales = 0

        Else
            Me.canDecimales = CANDECIMALESIMPORTE

        End If

    End Sub

    ''' <summary>
    ''' From-line field. Unlike the other from-fields, a lookup here does not copy the choice into
    ''' TextBox12.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress

        Dim numero As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(numero)) = 0 Then
            numero = 0
        Else
            If numero = 13 Then
                TextBox12.Focus()
            End If
        End If

        If numero = 42 Then
            'buscar

            Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Linea", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label24.Text = Campo_descripcion_tablas

            End If
            numero = 0
        End If
        If numero = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' To-line field; Enter moves to TextBox2, the lower rubro bound, whose handlers are not in
    ''' this form.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress

        Dim numero As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(numero)) = 0 Then
            numero = 0
        Else
            If numero = 13 Then
                TextBox2.Focus()
            End If
        End If

        If numero = 42 Then
            'buscar
            Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Linea", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label25.Text = Campo_descripcion_tablas

            End If
            numero = 0
        End If
        If numero = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Down also goes to TextBox2, matching the Enter path.
    ''' </summary>
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True

        End Select
    End Sub

    ''' <summary>
    ''' Up returns to the to-product field, linking the line fields into the arrow-key loop.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox12.Focus()
                e.Handled = True

        End Select
    End Sub
End Class
End Namespace
