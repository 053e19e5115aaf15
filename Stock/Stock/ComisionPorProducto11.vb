' Collects branch, product barcode, seller and date ranges plus a currency and exchange rate,
' checks them, turns the ranges into SQL condition text and opens the commission report in a new
' viewer window. On load, Limpiar fills the defaults, including the default currency and its rate
' for Fecha2's date. Texto then sets the captions, and Configuraciones restores the window state
' and gradient colours from ElriVo.xml. Up and Down move focus around the fields in a ring, Enter
' moves forward, and '*' opens a lookup that fills a field's Tag, Text and description label.
' Mostrar runs Validaciones, then ArmarCondicion, then MovimientoVenta, which share the
' condiciones, condicionesdev and canDecimales fields. Closing the form writes the window state
' and colours back to the XML file.
Imports System.Reflection
Imports System.Xml
Imports System.IO

Namespace Stock
Partial Public Class ComisionPorProducto11

    ''' <summary>
    ''' ArmarCondicion rebuilds both strings from scratch and MovimientoVenta passes them to the
    ''' report. condiciones gets every range filter, while condicionesdev only gets the date filter
    ''' for returns.
    ''' </summary>
    Dim condiciones As String = ""
    Dim condicionesdev As String = ""
    ''' <summary>
    ''' Number of decimals sent to the report. DecimalMoneda sets it from the currency's DECIMALES
    ''' column, and it stays at the Integer default of 0 until a currency has been loaded.
    ''' </summary>
    Dim canDecimales As Integer
    ''' <summary>
    ''' Only Limpiar uses this instance, for the fixed-branch lookups; the other handlers call
    ''' through funcion.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Refresh repaints the whole gradient with the new colour at once.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        ' Color1 and Color2 hold colour names, which _Closing writes to ElriVo.xml and
        ' Configuraciones turns back into colours with Color.FromName.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the client area with a diagonal gradient from TopLeftColor at the top-left corner to
    ''' BottomRightColor at the bottom-right. The base background is not painted, so the gradient is
    ''' the only background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim bg As Brush
        ' Any exception from building the brush or filling is swallowed, so a failed paint leaves
        ' the background unpainted instead of breaking the paint cycle; the brush constructor
        ' rejects a rectangle of zero width or height.
        Try
            bg = New Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(bg, ClientRectangle)
        Catch
        Finally
            ' bg is still Nothing when the constructor threw, hence the test before Dispose.
            If (bg IsNot Nothing) Then bg.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is computed from ClientRectangle, so every size change repaints the whole form
    ''' to match the new size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub

    ''' <summary>
    ''' Settings live in ElriVo.xml beside the executing assembly, as "add" nodes under
    ''' configuration/Usuario. The keys are the form's Name ("1" means maximised) and Name plus
    ''' "Color1" or "Color2". A missing file or section makes this throw.
    ''' </summary>
    Private Sub Configuraciones()
        ' The path comes from the assembly's folder, not the current directory, so the file is
        ' found whatever folder the program was started from.
        Dim asm As Assembly = Assembly.GetExecutingAssembly()
        Dim ruta1 As String = asm.Location
        Dim ruta As String = ruta1
        ruta = Path.GetDirectoryName(ruta1)
        Dim fInfo As New FileInfo(ruta & "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument()
        ' With no resolver, Load fetches no external DTDs or entities that the file refers to.
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(fInfo.FullName)
        Dim nodo As XmlNode
        ' Nodes other than "add" are skipped. Each "add" node must carry both key and value
        ' attributes, because the result of GetNamedItem is used without a null check.
        For Each nodo In xmlDoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                ' Three separate tests per node let one pass pick up all three keys in any order;
                ' for a form named X the keys are "X", "XColor1" and "XColor2".
                If nodo.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    ' Any value other than "1", including "0", gives the normal window state.
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If

                If nodo.Attributes.GetNamedItem("key").Value = Name.ToString & "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Name.ToString & "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub

    ''' <summary>Closing validates at most the box that has the focus, as Windows does (Mono's Validate checks none), not every box of the screen as Mono's close does: a box the user never left shows no message.</summary>
    Public Overrides Function ValidateChildren() As Boolean
        Return Validate()
    End Function

    ''' <summary>
    ''' Only keys already present in the file are updated and none are added, so a form missing from
    ''' ElriVo.xml never has its state saved. The file is rewritten on every close.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim asm As Assembly = Assembly.GetExecutingAssembly()
        Dim ruta1 As String = asm.Location
        Dim ruta As String = ruta1
        ruta = Path.GetDirectoryName(ruta1)
        Dim fInfo As New FileInfo(ruta & "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument()
        xmlDoc.XmlResolver = Nothing
        ' The whole document is loaded and saved back, so keys belonging to other forms are kept
        ' unchanged.
        xmlDoc.Load(fInfo.FullName)
        Dim nodo As XmlNode
        For Each nodo In xmlDoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    ' Both minimised and normal are saved as "0", so only the maximised state
                    ' survives a restart, matching the "1" test in Configuraciones.
                    If WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If nodo.Attributes.GetNamedItem("key").Value = Name.ToString & "Color1" Then
                    ' These are the colour names last recorded by ColorChanged.
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Name.ToString & "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        xmlDoc.Save(fInfo.FullName)
    End Sub

    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Character 27 is Escape. Closing the form here raises Closing, so the settings are saved
        ' as well. Texto attaches this handler with AddHandler rather than a Handles clause.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If

    End Sub

    Sub Limpiar()
        ' SucCodigoPertenece is compared with the literal text "NULL". In that case the branch
        ' range is free to choose and focus starts in the first branch field.
        If SucCodigoPertenece = "NULL" Then
            txtNumSucursalDesde.Text = ""
            txtNumSucursalHasta.Text = ""
            txtNumSucursalDesde.Focus()
            lblDescripSucursalDesde.Text = ""
            lblDescripSucursalHasta.Text = ""
        Else
            ' Otherwise both ends of the branch range are pinned to that one branch: the number is
            ' looked up by code and the description by number. Both fields become read-only, and
            ' the branch KeyPress handlers test ReadOnly before opening a lookup, so the range
            ' cannot be widened.
            txtNumSucursalDesde.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigoPertenece, EmpCodigo)
            txtNumSucursalDesde.Tag = SucCodigoPertenece
            txtNumSucursalHasta.Text = txtNumSucursalDesde.Text
            txtNumSucursalHasta.Tag = txtNumSucursalDesde.Tag
            lblDescripSucursalDesde.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursalDesde.Text, EmpCodigo)
            lblDescripSucursalHasta.Text = lblDescripSucursalDesde.Text
            txtNumSucursalDesde.ReadOnly = True
            txtNumSucursalHasta.ReadOnly = True
            TextBox7.Focus()
        End If
        ' These fields are cleared whichever branch case ran.
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = ""
        Label21.Text = ""
        Label33.Text = ""
        Label15.Text = ""
        Label14.Text = ""
        ' The dates are emptied, reset, then set to today, so both ends default to the current
        ' day. Fecha2 must hold a date before MonedaPredeterminada runs, because MonedaCotizacion
        ' reads the rate for Fecha2's date.
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        ' Zeroed so that no key from an earlier lookup is left behind.
        MdBuscador.Campo_clave_tablas = 0
        MonedaPredeterminada()
        ' With buttons 1, 2, 4 and 5 unchecked, MovimientoVenta falls through to its Else branches
        ' and sends 3 for both TipoVenta and Modalidad.
        FlatRadioButton3.Checked = True
        FlatRadioButton6.Checked = True

    End Sub

    Sub Texto()

        Label1.Text = "Desde Sucursal"
        Label6.Text = "Hasta Sucursal"
        Label4.Text = "Desde Producto"
        Label10.Text = "Hasta Producto"
        Label13.Text = "Desde Vendedor"
        Label9.Text = "Hasta Vendedor"
        Label8.Text = "Desde Fecha"
        Label11.Text = "Hasta Fecha"
        Label38.Text = "Moneda"
        Label39.Text = "Cotización"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"

        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
        ' Texto must run only once per form instance; a second call would attach Salir again and
        ' run it twice per key.
        AddHandler KeyPress, AddressOf Salir

    End Sub


    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Limpiar runs before Configuraciones, so the fields and the currency are already filled
        ' if reading ElriVo.xml then throws.
        Principal.AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()

    End Sub

    ''' <summary>
    ''' Characters missing from StringCadena are zeroed and swallowed through e.Handled. So Enter
    ''' (13) only moves focus, and '*' (42) only opens the lookup, when StringCadena contains them.
    ''' The same pattern repeats in the KeyPress handlers below.
    ''' </summary>
    Private Sub txtNumSucursalDesde_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursalDesde.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then txtNumSucursalHasta.Focus()
        End If
        ' The ReadOnly test stops the lookup on a branch that Limpiar pinned. A nonzero
        ' Campo_clave_tablas counts as a selection and fills Tag with the key, Text with the
        ' number and the label with the description. The '*' itself is never typed into the box.
        If KeyAscii = 42 And txtNumSucursalDesde.ReadOnly = False Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", _
                         "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                txtNumSucursalDesde.Tag = Campo_clave_tablas
                txtNumSucursalDesde.Text = Campo_numero_tablas
                lblDescripSucursalDesde.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub

    ''' <summary>
    ''' Same as the Desde handler, but it fills the Hasta end, and Enter moves on to the first
    ''' product field.
    ''' </summary>
    Private Sub txtNumSucursalHasta_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursalHasta.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox7.Focus()
        End If
        If KeyAscii = 42 And txtNumSucursalHasta.ReadOnly = False Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", _
                         "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                txtNumSucursalHasta.Tag = Campo_clave_tablas
                txtNumSucursalHasta.Text = Campo_numero_tablas
                lblDescripSucursalHasta.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Product fields hold barcodes, which ArmarCondicion compares with P.CODIGOBARRA. The lookup
    ''' lists products with PRODUCTOACTIVO = 1 and adds an original-code column and an entry-date
    ''' column, with the date shown by CONVERT style 103 as dd/mm/yyyy.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox8.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", _
                           "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", _
                           "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' End of the product range; Enter moves on to the first seller field.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox5.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", _
                           "PRODUCTOACTIVO = 1 AND CODEMPRESA =", "", "", "CODIGOORIGINAL", "Código Original", _
                           "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label33.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' The seller lookup reads VENDEDOR as alias V. Its extra column shows the linked user's name
    ''' from USUARIO, and ISNULL turns a seller with no matching user into empty text.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox6.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("VENDEDOR V", "V.DESVENDEDOR", "V.CODVENDEDOR", "V.NUMVENDEDOR", "Buscar Vendedor", _
                         "", "", "", "(ISNULL((SELECT DESUSUARIO FROM USUARIO U WHERE U.CODUSUARIO = V.USUARIO), ''))", "Usuario", _
                         "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label15.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' End of the seller range; Enter moves on to Fecha1.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Fecha1.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("VENDEDOR V", "V.DESVENDEDOR", "V.CODVENDEDOR", "V.NUMVENDEDOR", "Buscar Vendedor", _
                          "", "", "", "(ISNULL((SELECT DESUSUARIO FROM USUARIO U WHERE U.CODUSUARIO = V.USUARIO), ''))", "Usuario", _
                          "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' The date fields skip the StringCadena filter. Here '*' shows the control's own Mensaje text
    ''' instead of opening a lookup, and the key is not marked handled.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then Fecha2.Focus()
        If KeyAscii = 42 Then Mensaje(Fecha1.Mensaje, Nothing)

    End Sub

    ''' <summary>
    ''' Enter moves on from the end date to the currency field.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then textbox19.Focus()
        If KeyAscii = 42 Then Mensaje(Fecha2.Mensaje, Nothing)

    End Sub

    ''' <summary>
    ''' A lookup here sets Tag to the currency key, which DecimalMoneda, MonedaCotizacion and the
    ''' report all use. Decimals and rate are not refreshed by the lookup itself but by
    ''' TEXTBOX19_Validated when focus leaves the box.
    ''' </summary>
    Private Sub TEXTBOX19_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textbox19.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TxtMoneda1.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", _
                         "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                textbox19.Tag = Campo_clave_tablas
                textbox19.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' The rate field has no lookup; Enter jumps straight to the Mostrar button.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then cmdMostrar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Up and Down walk a ring in this order: branch Desde, branch Hasta, TextBox7, TextBox8,
    ''' TextBox5, TextBox6, Fecha1, Fecha2, textbox19, TxtMoneda1. Up from the first field wraps to
    ''' TxtMoneda1. Setting Handled keeps each control's own arrow behaviour from also running.
    ''' </summary>
    Private Sub txtNumSucursalDesde_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursalDesde.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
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
                TextBox7.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                txtNumSucursalHasta.Focus()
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
                TextBox5.Focus()
                e.Handled = True
        End Select


    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select


    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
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
                textbox19.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TEXTBOX19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles textbox19.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select


    End Sub

    ''' <summary>
    ''' Down from the last field wraps back to the first branch field, closing the ring.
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

    ''' <summary>
    ''' Limpiar also reruns the default currency and rate lookups, so their missing-data messages
    ''' can appear again.
    ''' </summary>
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub


    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click

        ' Validaciones stops at the first broken rule. ArmarCondicion must come before
        ' MovimientoVenta, because the condition fields are only rebuilt there.
        If (Validaciones()) Then
            ArmarCondicion()
            MovimientoVenta()
        End If

    End Sub
    Private Sub MovimientoVenta()
        Dim Agrupador As Byte
        Dim TipoVenta As Byte
        Dim Modalidad As Byte

        ' Agrupador is always sent as 0.
        Agrupador = 0
        ' The Else branch covers FlatRadioButton3 being checked and also no button checked at all;
        ' the same holds for Modalidad below.
        If FlatRadioButton1.Checked = True Then
            TipoVenta = 1
        ElseIf FlatRadioButton2.Checked = True Then
            TipoVenta = 2
        Else
            TipoVenta = 3
        End If

        If FlatRadioButton4.Checked = True Then
            Modalidad = 1
        ElseIf FlatRadioButton5.Checked = True Then
            Modalidad = 2
        Else
            Modalidad = 3
        End If

        ' A new viewer and a new report are built on every click, and Show does not block, so each
        ' Mostrar opens another window.
        ver = New VerInformes
        reporte = New Reportes.InfComisionporProdVend
        ' The filters reach the report twice: as raw field texts and description labels, and as
        ' SQL text in condiciones and condicionesdev. The Tag of textbox19 carries the currency
        ' key, and TxtMoneda1's text carries the rate.
        reporte.SetDataSource(informe.InfComisionVendedorPorProducto(textbox19.Tag, Label12.Text, TxtMoneda1.Text, _
                                               canDecimales, txtNumSucursalDesde.Text, lblDescripSucursalDesde.Text, _
                                               txtNumSucursalHasta.Text, lblDescripSucursalHasta.Text, TextBox5.Text, Label15.Text, _
                                               TextBox6.Text, Label14.Text, TextBox7.Text, Label21.Text, _
                                               TextBox8.Text, Label33.Text, Fecha1.FechaCadena, _
                                               Fecha2.FechaCadena, condiciones, condicionesdev, Agrupador, TipoVenta, Modalidad))
        ' The group tree is hidden and the viewer opens maximised.
        ver.MyCrystalReportViewer1.DisplayGroupTree = False
        ver.MyCrystalReportViewer1.ReportSource = reporte
        ver.WindowState = FormWindowState.Maximized
        ver.Show()


    End Sub

    Private Sub ArmarCondicion()

        ' Both strings are reset first, so repeated clicks do not pile up fragments.
        condiciones = ""
        condicionesdev = ""

        ' Each range has three exclusive cases: both ends give a closed range, only Desde gives
        ' >=, only Hasta gives <=, and two empty ends add nothing. Values are trimmed and single
        ' quotes doubled so they stay inside the SQL string literal. For example, Desde "01" and
        ' Hasta "05" give "AND S.NUMSUCURSAL >= '01' AND S.NUMSUCURSAL <= '05' ".
        If txtNumSucursalDesde.Text.Trim.Length <> 0 And txtNumSucursalHasta.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & txtNumSucursalDesde.Text.Trim.Replace("'", "''") & "' AND " & _
                                        "S.NUMSUCURSAL <= '" & txtNumSucursalHasta.Text.Trim.Replace("'", "''") & "' "
        End If
        If txtNumSucursalDesde.Text.Trim.Length <> 0 And txtNumSucursalHasta.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & txtNumSucursalDesde.Text.Trim.Replace("'", "''") & "' "
        End If
        If txtNumSucursalDesde.Text.Trim.Length = 0 And txtNumSucursalHasta.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & txtNumSucursalHasta.Text.Trim.Replace("'", "''") & "' "
        End If

        ' The product range filters barcodes on alias P.
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND P.CODIGOBARRA >= '" & TextBox7.Text.Trim.Replace("'", "''") & "' AND " & _
                                        "P.CODIGOBARRA <= '" & TextBox8.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND P.CODIGOBARRA >= '" & TextBox7.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND P.CODIGOBARRA <= '" & TextBox8.Text.Trim.Replace("'", "''") & "' "
        End If

        ' The seller range filters seller numbers on alias VN.
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND VN.NUMVENDEDOR >= '" & TextBox5.Text.Trim.Replace("'", "''") & "' AND " & _
                                        "VN.NUMVENDEDOR <= '" & TextBox6.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND VN.NUMVENDEDOR >= '" & TextBox5.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox5.Text.Trim.Length = 0 And TextBox6.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND VN.NUMVENDEDOR <= '" & TextBox6.Text.Trim.Replace("'", "''") & "' "
        End If

        ' Emptiness is tested on Text, but the values come from FechaCadena. Every fragment begins
        ' with AND, so the text only fits after a WHERE clause that already has a condition.
        ' Returns get only the date filter, not the branch, product or seller ranges.
        If Fecha1.Text.Trim.Length <> 0 And Fecha2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND " & _
                                         "V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "

            ' The return dates are filtered on D.FECHADEVOLUCION, with the same bounds as the
            ' sales dates.
            condicionesdev = condicionesdev & " AND D.FECHADEVOLUCION >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND " & _
                                              "D.FECHADEVOLUCION <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        If Fecha1.Text.Trim.Length <> 0 And Fecha2.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "
            condicionesdev = condicionesdev & " AND D.FECHADEVOLUCION >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "
        End If
        If Fecha1.Text.Trim.Length = 0 And Fecha2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
            condicionesdev = condicionesdev & " AND D.FECHADEVOLUCION <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If

    End Sub

    ''' <summary>
    ''' Checks run in order. The first failure shows a message, moves focus to the field concerned
    ''' and returns False, and a range with an empty end passes. Range ends are compared as strings,
    ''' so "9" is greater than "10" and Desde 9 with Hasta 10 is rejected; the SQL built from the
    ''' quoted values orders them the same way.
    ''' </summary>
    Function Validaciones() As Boolean

        If txtNumSucursalDesde.Text.Trim.Length <> 0 And txtNumSucursalHasta.Text.Trim.Length <> 0 Then
            If txtNumSucursalDesde.Text > txtNumSucursalHasta.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                txtNumSucursalHasta.Focus()
                Return False
            End If
        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            If TextBox7.Text > TextBox8.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox8.Focus()
                Return False
            End If
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            If TextBox5.Text > TextBox6.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox6.Focus()
                Return False
            End If
        End If
        ' Currency and rate are required, but the rate is only checked for blank text, so "0"
        ' passes here.
        If textbox19.Text.Trim = "" Then
            Mensaje("Debe ingresar una moneda para el informe", Nothing)
            textbox19.Focus()
            Return False
        End If
        If TxtMoneda1.Text.Trim = "" Then
            Mensaje("Debe ingresar una cotizacion", Nothing)
            TxtMoneda1.Focus()
            Return False
        End If
        ' The dates are compared as FechaDate values rather than text. An inverted range puts
        ' focus on Fecha2.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor", Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If

        Return True

    End Function

    Private Sub txtNumSucursalDesde_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursalDesde.Validated
        ' Each Validated handler passes its field and label to a funcion helper, together with the
        ' key column, table, description column and company code, and shows the returned text
        ' through Mensaje.
        Mensaje(funcion.descripcion_rango(txtNumSucursalDesde, lblDescripSucursalDesde, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub txtNumSucursalHasta_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursalHasta.Validated
        Mensaje(funcion.descripcion_rango(txtNumSucursalHasta, lblDescripSucursalHasta, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' Putting "PRODUCTOACTIVO = 1 AND" in front of the key column makes only active products
        ' match.
        Mensaje(funcion.descripcion_rango_producto(TextBox7, Label21, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango_producto(TextBox8, Label33, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label15, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label14, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Without a Handles clause, this runs only when attached with AddHandler; the same applies to
    ''' Fecha2_Validated.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(Fecha2.Mensaje, Nothing)
    End Sub
    ''' <summary>
    ''' After the currency check, an empty box falls back to the default currency. Otherwise
    ''' decimals and rate are read again for the entered currency.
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
    ''' Any failure, including a query with no rows where Rows(0) throws, is swallowed by the empty
    ''' Catch. Finally then warns only if textbox19 is still empty, so a failure after the box was
    ''' filled, such as in DecimalMoneda, shows no warning.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dtsUnidadPredeterminada As New DataTable
            dtsUnidadPredeterminada = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            textbox19.Tag = dtsUnidadPredeterminada.Rows(0)("CODMONEDA")
            textbox19.Text = dtsUnidadPredeterminada.Rows(0)("NUMMONEDA")
            Label12.Text = dtsUnidadPredeterminada.Rows(0)("DESMONEDA")
            ' DecimalMoneda runs first, so the decimals setting of TxtMoneda1 is already in place
            ' when the rate is written into it.
            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            If textbox19.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una", Nothing)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Reads COTIZACION1VENTA from the first row for the currency in textbox19.Tag at Fecha2's
    ''' date. The rate is only fetched from here, so changing Fecha2 later keeps the old rate until
    ''' the currency is loaded again.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dtsUnidadCotizacion As New DataTable
            dtsUnidadCotizacion = funcion.Moneda_Cotizacion(EmpCodigo, textbox19.Tag, Fecha2.FechaCadena).Tables("Table")
            TxtMoneda1.TextoSQL(dtsUnidadCotizacion.Rows(0)("COTIZACION1VENTA"))
        Catch ex As Exception
            ' Any failure, including a missing rate row, empties the rate, so Validaciones will
            ' then block the report.
            TxtMoneda1.Text = ""
        Finally
            ' OrElse tests empty text first, because converting "" to a number for the "= 0" test
            ' would throw. For example, "" warns without any conversion, and "0" converts and
            ' warns.
            If TxtMoneda1.Text = "" OrElse TxtMoneda1.Text = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una", Nothing)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Sets two separate values. TxtMoneda1's decimals follow the company-wide flag from
    ''' DecimalPrincipal. canDecimales follows the currency's DECIMALES column: "0" gives 0, and any
    ''' other text gives CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMoneda()
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", textbox19.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub



    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub txtNumSucursalDesde_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumSucursalDesde.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub
End Class
End Namespace
