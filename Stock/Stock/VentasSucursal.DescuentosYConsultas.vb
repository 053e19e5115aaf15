' Handles data entry on the branch sales form: key filters and arrow-key moves between fields,
' lookups that turn a typed number into a database key and a description, discount checks, price
' recalculation, confirmation dialogs, printing and function-key shortcuts. Most lookups store the
' key they find in the control's Tag, where zero means not found, and show the description in a
' nearby label. Pressing '*' opens a search dialog, and the chosen row comes back through the
' shared Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas fields.
' TextBox24_Validated sets porcen and the TextBox13 flag, which descuentaPrecioNeto and
' TxtMoneda29_Validated read later, so the payment condition has to be validated first.
' Confirmation dialogs return their answer through the shared sino field.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine

Namespace Stock
Partial Public Class VentasSucursal
	Inherits System.Windows.Forms.Form
   
	''' <summary>
	''' Runs only while saving is possible, the save button shows the "&amp;Grabar" caption and
	''' TxtMoneda27 is filled. The number is uppercased, resolved to the client key in Tag, and the
	''' full name is shown in Label47. An unknown number leaves Tag at zero and the label blank,
	''' with no message; only an empty field is rejected.
	''' </summary>
	Private Sub textbox29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox29.Validated
        If cmdGrabar.Enabled Then
            If cmdGrabar.Text = "&Grabar" And CType(TxtMoneda27, System.Windows.Forms.TextBox).Text.Length > 0 Then
                Me.TextBox29.Text = Me.TextBox29.Text.ToUpper()
                Me.Label47.Text = ""
                If Not Me.TextBox29.Text = "" Then
                    Me.TextBox29.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox29.Text, EmpCodigo, "")
                    If Me.TextBox29.Tag > 0 Then
                        Me.Label47.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "NUMCLIENTE", TextBox29.Text, EmpCodigo)
                    End If

                Else
                    Mensaje("Debe cargar un Profesional asignado")
                    Me.TextBox29.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub textbox29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox29.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda27.Focus()
            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Keys not found in StringCadena are swallowed. Enter moves on. '*' opens the client search
    ''' and fills the number, key and name from the chosen key, or clears all three if the search
    ''' returns zero.
    ''' </summary>
    Private Sub textbox29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox29.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox18.Focus()
            End If
            If KeyAscii = 42 Then
                buscar_tabla("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE")
                If Campo_clave_tablas = 0 Then
                    Me.TextBox29.Tag = 0
                    Me.TextBox29.Text = ""
                    Me.Label47.Text = ""

                Else
                    Me.TextBox29.Tag = Campo_clave_tablas
                    Me.TextBox29.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    Me.Label47.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)

                End If
                ' Marking the '*' key as handled stops the asterisk from being typed into the
                ' field.
                e.Handled = True

            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
   
    ''' <summary>
    ''' Recalculates the net price of every detail row in three steps. First it applies the
    ''' payment-condition percentage porcen to the gross price. Then it removes VAT when TextBox11
    ''' is 1 and the row has VAT. Finally it subtracts the commission percentage read from
    ''' TxtMoneda27. Each step is rounded to canDecimales. Example with gross 121, porcen 10, poriva
    ''' 21, commission 5 and two decimals: 121 − 12.10 = 108.90, then 108.90 / 1.21 = 90.00, then
    ''' 90.00 − 4.50 = 85.50.
    ''' </summary>
    Private Sub descuentaPrecioNeto()
        Dim i As Integer
        Dim PrecioBruto As Decimal
        Dim descuento As Decimal
        Dim precioneto As Decimal
        Dim estado, codproducto As Long
        Dim cantidad As Decimal
        Dim porIva As Decimal
        Dim descuentoC As Decimal
        ' Stored in the form field before the row loop, so it is updated even when there are no
        ' rows.
        porcenComision = CDec(TxtMoneda27.Text)
        If detVentas.Rows.Count > 0 Then
            Dim commit As Boolean = True
            For i = 0 To detVentas.Rows.Count - 1
                codproducto = CType(detVentas.Rows(i).Item("codproducto"), Long)
                estado = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codproducto, EmpCodigo, "")
                cantidad = CType(detVentas.Rows(i).Item("cantidad"), Decimal)
                PrecioBruto = CType(detVentas.Rows(i).Item("precioventabruto"), Decimal)
                descuento = PrecioBruto * porcen / 100
                descuento = Math.Round(descuento, canDecimales)
                detVentas.Rows(i).Item("precioventaneto") = detVentas.Rows(i).Item("precioventabruto") - descuento
                ' Later steps start from this value. If the VAT branch is skipped, the commission
                ' is taken from the discounted price with VAT still included.
                precioneto = CDec(detVentas.Rows(i).Item("precioventaneto"))
                If detVentas.Rows(i).Item("iva") > 0 Then
                    If CDbl(TextBox11.Text) = 1 Then
                        precioneto = CType(detVentas.Rows(i).Item("precioventaneto"), Decimal)
                        porIva = CType(detVentas.Rows(i).Item("poriva"), Decimal)
                        ' Dividing by (100 + rate)/100 removes the VAT already contained in the
                        ' price; a 21% rate divides by 1.21.
                        precioneto = precioneto / ((100 + porIva) / 100)
                        precioneto = Math.Round(precioneto, canDecimales)
                        detVentas.Rows(i).Item("precioventaneto") = precioneto
                    End If
                End If
                descuentoC = precioneto * porcenComision / 100
                descuentoC = Math.Round(descuentoC, canDecimales)
                precioneto = precioneto - descuentoC
                detVentas.Rows(i).Item("precioventaneto") = precioneto
            Next

        End If
        
    End Sub
    ''' <summary>
    ''' Repaints the form and keeps the names of both gradient colours in Color1 and Color2.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Each of the three dialog helpers clears sino, shows its dialog modally, then stores the
    ''' trimmed, uppercased text of TextBox19. Callers therefore read sino after the call; closing
    ''' the dialog without typing leaves it empty.
    ''' </summary>
    Private Sub confirmarImpresiondescuento()
        Dim ofrmMensaje As New frmMensajeImprimeDesc

        sino = ""
        ofrmMensaje.TextBox19.Focus()
        ofrmMensaje.ShowDialog()
        sino = ofrmMensaje.TextBox19.Text.Trim.ToUpper

        ofrmMensaje.Dispose()
    End Sub
    Private Sub confirmarVentaMercaderiaSinStock()
        Dim ofrmMensaje As New frmMensajeSiNo

        sino = ""
        ofrmMensaje.TextBox19.Focus()
        ofrmMensaje.Text = "ADVERTENCIA"
        ofrmMensaje.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK "
        ofrmMensaje.Label1.Text = "DESEA FACTURAR DE TODOS MODOS? "
        ofrmMensaje.ShowDialog()
        sino = ofrmMensaje.TextBox19.Text.Trim.ToUpper

        ofrmMensaje.Dispose()
    End Sub
    ''' <summary>
    ''' Same pattern as the stock warning, with an orange header. It asks whether a product already
    ''' entered should be added again as bonus goods.
    ''' </summary>
    Private Sub bonificacion()
        Dim ofrmMensaje As New frmMensajeSiNo
        ofrmMensaje.TopLeftColor.Color = Color.DarkOrange
        sino = ""
        ofrmMensaje.TextBox19.Focus()
        ofrmMensaje.Text = "ADVERTENCIA "
        ofrmMensaje.Label35.Text = "ESTE PRODUCTO YA FUE INGRESADO "
        ofrmMensaje.Label1.Text = "DESEA INGRESAR PRODUCTOS DE BONIFICACION? "
        ofrmMensaje.ShowDialog()
        sino = ofrmMensaje.TextBox19.Text.Trim.ToUpper

        ofrmMensaje.Dispose()
    End Sub

    ''' <summary>
    ''' Enter moves to TextBox7. '*' opens the route search and copies the key, number and
    ''' description only when a route was chosen, so cancelling keeps the previous route.
    ''' </summary>
    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        If KeyAscii = 42 Then

            Buscar_Tabla_Ultimo("RUTAS", "DESRUTA", "CODRUTA", "NUMRUTA", "Buscar Ruta", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox20.Tag = Campo_clave_tablas
                TextBox20.Text = Campo_numero_tablas
                Label36.Text = Campo_descripcion_tablas
            End If
            e.Handled = True

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' While the form is editable, resolves the price-list number to its key in Tag. On success the
    ''' description goes to Label39 and the key to the form's listaprecio field; an unknown number
    ''' leaves listaprecio unchanged.
    ''' </summary>
    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        Dim codigo As Long
        Dim listaprecio As String

        If cmdGrabar.Enabled Then
            Label39.Text = ""
            TextBox21.Tag = sentFuncion.Validar_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", TextBox21.Text, EmpCodigo, "")
            If TextBox21.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox21.Focus()

            Else
                listaprecio = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "NUMLISTA", TextBox21.Text, EmpCodigo)
                Label39.Text = listaprecio
                Me.listaprecio = CLng(TextBox21.Tag)
            End If

        End If
    End Sub
    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox23.Focus()
        End If
        ' The search is blocked when the field is read-only. A cancelled search clears the field
        ' and its Tag, unlike the route and driver searches.
        If KeyAscii = 42 And Not TextBox21.ReadOnly Then
            buscar_tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA")
            If Campo_clave_tablas = 0 Then
                TextBox21.Tag = 0
                TextBox21.Text = ""

            Else
                TextBox21.Tag = Campo_clave_tablas
                TextBox21.Text = sentFuncion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", Campo_clave_tablas, EmpCodigo)

            End If
            e.Handled = True

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    
    ''' <summary>
    ''' Validates the line discount percentage. The checks run one after another, and a Focus call
    ''' does not end the method, so later checks still run; only the authorization branch exits
    ''' early. Values outside 0 to 100 are reported but left as typed.
    ''' </summary>
    Private Sub TxtMoneda29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.Validated
        If CType(TxtMoneda29, TextBox).Text = "" Then CType(TxtMoneda29, TextBox).Text = 0
        If Val(CType(TxtMoneda29, TextBox).Text) > 100 Or Val(CType(TxtMoneda29, TextBox).Text) < 0 Then
            Mensaje("Ingrese un descuento correcto (0 al 100)")
            TxtMoneda29.Focus()
        End If
        ' Outside a promotion, a product whose line has no discount of its own is limited. Up to 2
        ' passes; above 2 and below 5 needs authorization; 5 or more is rejected. For example, 3
        ' or 4.5 open the authorization dialog, while 5 shows the 4% message.
        If promo = 0 Then
            Dim cod As Long = funcion.Validar_Tabla("CODLINEA", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo, "")
            Dim descuentolinea As String = funcion.Descripcion_Tabla("PORCENTAJEDESCUENTO", "LINEA", "CODLINEA", cod, EmpCodigo)
            If TxtMoneda29.ReadOnly = False Then
                If descuentolinea = 0 Then
                    If Val(CType(TxtMoneda29, TextBox).Text) > 2 Then
                        If Val(CType(TxtMoneda29, TextBox).Text) < 5 Then
                            Using Autorizar As New AccesoAutorizado
                            Autorizar.ShowDialog()
                            ' The authorization dialog's Tag is True only after the person logs in
                            ' successfully. That person must also hold the AUTORIZAR menu option;
                            ' otherwise access is denied and the method exits.
                            If Autorizar.Tag = True Then
                                ModuloCodigo = "AUTORIZAR"
                                If sentFuncion.Entrar_OpciondeMenu(Autorizar.TextBox1.Tag, ModuloCodigo, EmpCodigo, NumSistemas) = 0 Then
                                    MsgBox("Acceso Denegado... Usted no puede Autorizar esta Operacion Verifique con el Administrador !!!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Control de Acceso")
                                    TxtMoneda29.Focus()
                                    Exit Sub
                                End If

                            Else
                                TxtMoneda29.Focus()
                                Exit Sub
                            End If
                            End Using

                        Else
                            Mensaje("El porcentaje de descuento no puede superar el 4%")
                            TxtMoneda29.Focus()
                        End If
                    End If

                End If
            End If
            cod = funcion.Validar_Tabla("CODLINEA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo, "")
            If cod = 140 Then TxtMoneda4.ReadOnly = False

        Else
            ' During a promotion the entered percentage may not exceed porcentajeDescuentopromo.
            If Val(porcentajeDescuentopromo) < Val(CType(TxtMoneda29, TextBox).Text) Then
                Mensaje("Este producto esta en promocion no puede superar el porcentaje estipulado")
                TxtMoneda29.Focus()
            End If

        End If
        ' A discount is kept only with payment method CHE, EFE or ECHE; any other code resets it
        ' to zero.
        If TextBox28.Text <> "" Then
            If CDbl(TxtMoneda29.Text) > 0 Then
                If TextBox28.Text <> "CHE" Then
                    If TextBox28.Text <> "EFE" Then
                        If TextBox28.Text <> "ECHE" Then
                            MsgBox("No puede conceder descuento con esta forma de pago", MsgBoxStyle.Information, "Forma de Pago")
                            TxtMoneda29.Text = 0
                            TxtMoneda29.Focus()
                        End If
                    End If
                End If
            End If
        Else
            ' With no payment method entered, a discount is refused unless TextBox13 is "1", the
            ' flag TextBox24_Validated sets for condition 002.
            If TextBox13.Text <> "1" And CDbl(TxtMoneda29.Text) > 0 Then
                MsgBox("Debe ingresar la forma de pago para poder otorgar descuento", MsgBoxStyle.Information, "Forma de Pago")
                TextBox28.Focus()
            End If
        End If
        ' Any route other than 001 resets the discount to zero.
        If TextBox20.Text <> "001" Then
            If CDbl(TxtMoneda29.Text) > 0 Then
                MsgBox("No puede conceder descuento si la factura es enviada", MsgBoxStyle.Information, "Delivery")
                TxtMoneda29.Text = 0
                TxtMoneda29.Focus()
            End If
        End If
    End Sub

    Private Sub TxtMoneda29_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TxtMoneda29_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub TxtMoneda29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda29.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
            Case Keys.Left
                TxtMoneda3.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Accepts digits, '/', backspace, Enter and '*' and swallows every other key. Enter jumps to
    ''' TxtMoneda4.
    ''' </summary>
    Private Sub TxtMoneda29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda29.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim cadena = "0123456789/" + Chr(8) + Chr(13) + Chr(42)
        If (InStr(cadena, Chr(KeyAscii)) = 0) Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda4.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda30_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda30.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TxtMoneda30_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda30.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call Modificar()
    End Sub

    Private Sub TxtMoneda30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda30.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim cadena = "0123456789/" + Chr(8) + Chr(13) + Chr(42)
        If (InStr(cadena, Chr(KeyAscii)) = 0) Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda4.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same navigation as TxtMoneda29, except that Left goes back to TxtMoneda29.
    ''' </summary>
    Private Sub TxtMoneda30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda30.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
            Case Keys.Left
                TxtMoneda29.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' A driver number is required while editing. An empty field is reported and leaves Tag as it
    ''' was. Otherwise Tag receives the driver key (zero when unknown) and Label41 the driver's
    ''' name.
    ''' </summary>
    Private Sub TextBox23_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox23.Validated
        Dim codigo As Long
        Dim choferes As String
        If cmdGrabar.Enabled Then
            If TextBox23.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar el Código de Chofer")
                Exit Sub
            End If
            Label41.Text = ""
            Me.TextBox23.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "CHOFERES", "NUMCHOFER", TextBox23.Text, EmpCodigo, "")
            If Me.TextBox23.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
            Else
                choferes = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "NUMCHOFER", TextBox23.Text, EmpCodigo)
                Label41.Text = choferes

            End If

        End If
    End Sub


    Private Sub TextBox21_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox21.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()

            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub
    Private Sub TextBox20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox23_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox23.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Enter moves to TextBox9. '*' opens the driver search and keeps the previous values if
    ''' nothing is chosen.
    ''' </summary>
    Private Sub TextBox23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox23.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("choferes", "DESCHOFER", "CODCHOFER", "NUMCHOFER", "Buscar Ruta", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox23.Tag = Campo_clave_tablas
                TextBox23.Text = Campo_numero_tablas
                Label41.Text = Campo_descripcion_tablas
            End If
            e.Handled = True


        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox24_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 And Not TextBox24.ReadOnly Then
            ' The condition search also shows each condition's percentage column.
            Buscar_Tabla_Ultimo("CONDICIONPAGO", "DESCONDICION", "CODCONDICION", "NUMCONDICION", "Buscar Condicion", "", "", "", "PORCENTAJE", "Porcentaje", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox24.Tag = Campo_clave_tablas
                TextBox24.Text = Campo_numero_tablas
                Label43.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox24_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox24.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Besides resolving the payment condition, loads its PORCENTAJE into porcen, the discount
    ''' descuentaPrecioNeto applies to every row. Condition 002 sets TextBox13 to 1 and unchecks
    ''' RadioButton1. Any other valid condition checks RadioButton2 and sets TextBox13 to 0.
    ''' </summary>
    Private Sub TextBox24_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.Validated
        If cmdGrabar.Enabled Then
            If TextBox24.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar la Condición de Pago")
                Exit Sub
            End If
            Me.TextBox24.Text = TextBox24.Text.ToUpper()
            Label43.Text = ""
            Me.TextBox24.Tag = sentFuncion.Validar_Tabla("CODCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, EmpCodigo, "")
            If Me.TextBox24.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
            Else
                Label43.Text = sentFuncion.Descripcion_Tabla("DESCONDICION", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, EmpCodigo)
                porcen = sentFuncion.TraeImporte("PORCENTAJE", "CONDICIONPAGO", "NUMCONDICION", TextBox24.Text, EmpCodigo)
                If TextBox24.Text = "002" Then
                    RadioButton1.Checked = False
                    TextBox13.Text = 1
                Else
                    RadioButton2.Checked = True
                    TextBox13.Text = 0
                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' Reprints a saved sale. TextBox1 holds the sale code and stays empty until the sale is
    ''' stored.
    ''' </summary>
    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Control de Acceso")
            Exit Sub
        End If
        Dim ofrmMensaje As New frmMensaje
        ofrmMensaje.lblMensaje.Text = "Desea Reimprimir esta Factura"
        ofrmMensaje.ShowDialog()
        ofrmMensaje.cmdNo.Focus()
        ' The answer is read after the modal dialog closes and before it is disposed.
        Dim respuesta As Windows.Forms.DialogResult = ofrmMensaje.DialogResult
        ofrmMensaje.Dispose()
        If respuesta = Windows.Forms.DialogResult.Yes Then

            ' TextBox3's validation is run again before printing.
            TextBox3_Validated(Me, Nothing)
            Dim comprobanteVenta As String = sentFuncion.Descripcion_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", Me.TextBox1.Text, EmpCodigo)
            ' The sale's voucher type picks the print path: when ELECTRONICO is "1" it prints by
            ' sale code through ImprimirComprobante2; any other value uses ImprimirComprobante.
            Dim esComprobanteElectronico As String = sentFuncion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", comprobanteVenta, EmpCodigo)
            If esComprobanteElectronico = "1" Then
                ImprimirComprobante2(TextBox1.Text)
            Else
                ImprimirComprobante()
            End If
            
        End If
        
    End Sub
    Private Sub consultaproductos()
        ' Product search keyed by CODPRODUCTO and numbered by barcode. Extra columns show the
        ' original code and the entry date in SQL Server style 103 (dd/mm/yyyy), and ISNULL turns
        ' missing values into empty text. The search runs against SERVIDOR_2.
        MdBuscador.Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'') ", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1, SERVIDOR_2)
    End Sub
    Private Sub ConsultaPro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultaPro.Click
        consultaproductos()
    End Sub
    Private Sub ConsultaCli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultaCli.Click
        consultaClientes()
    End Sub
    ''' <summary>
    ''' Opens the client form for lookup only, with three fields read-only; its dialog result is not
    ''' used.
    ''' </summary>
    Private Sub consultaClientes()
       
        Dim ofrmvistaCliente As New Cliente()
        ofrmvistaCliente.TxtMoneda1.ReadOnly() = True
        ofrmvistaCliente.TextBox6.ReadOnly() = True
        ofrmvistaCliente.TextBox7.ReadOnly() = True
        ofrmvistaCliente.ShowDialog()
        If ofrmvistaCliente.DialogResult() = Windows.Forms.DialogResult.OK Then
        End If
        ofrmvistaCliente.Dispose()
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        consultaExtracto()
    End Sub
    Private Sub consultaExtracto()
        Dim ofrmvistaCliente As New Cliente
        ofrmvistaCliente.ShowDialog()
        If ofrmvistaCliente.DialogResult() = Windows.Forms.DialogResult.OK Then
        End If
        ofrmvistaCliente.Dispose()
    End Sub
    ''' <summary>
    ''' F1 saves, but only when cmdGrabar has a caption. F2 to F6 reprint, look up clients, print
    ''' the order, print a draft and run Button1. The form receives these keys while a child control
    ''' has focus only if KeyPreview is enabled.
    ''' </summary>
    Private Sub Ventas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 And cmdGrabar.Text <> "" Then
            cmdGrabar_Click(Me, Nothing)
        End If
        If e.KeyCode = Keys.F2 Then
            cmdImprimir_Click(Me, Nothing)
        End If
        If e.KeyCode = Keys.F3 Then
            ConsultaCli_Click(Me, Nothing)
        End If
        If e.KeyCode = Keys.F4 Then
            cmdPedido_Click(Me, Nothing)
        End If
        If e.KeyCode = Keys.F5 Then
            cmdImpBorrador_Click(Me, Nothing)
        End If
        If e.KeyCode = Keys.F6 Then
            Button1_Click(Me, Nothing)
        End If
    End Sub
    
    
    ''' <summary>
    ''' Only digits, Enter and backspace are accepted; Enter moves to TextBox22.
    ''' </summary>
    Private Sub TextBox26_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox26.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim Cadena = "0123456789" + Chr(13) + Chr(8)
        If (InStr(Cadena, Chr(KeyAscii)) = 0) Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox22.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox26_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox26.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                NumericUpDown1.Focus()
            Case Keys.Down
                TextBox22.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Treats the value as a number of days and writes the due date into TextBox22 as the date in
    ''' TextBox5 plus that many days; 30 adds thirty days. Zero or empty leaves TextBox22 unchanged.
    ''' </summary>
    Private Sub TextBox26_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox26.Validated
        If TextBox26.Text.Length > 0 Then

            If Val(TextBox26.Text) > 0 Then
                TextBox22.Text = CDate(TextBox5.Text).AddDays(Val(TextBox26.Text))

            End If
        End If
    End Sub
    ''' <summary>
    ''' The order can be printed only after the sale is saved, checked the same way as for
    ''' reprinting.
    ''' </summary>
    Private Sub cmdPedido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPedido.Click
        If TextBox1.Text.Length = 0 Then
            MsgBox("Para imprimir debe grabar este comprobante!!!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Control de Acceso")
            Exit Sub
        End If
        ImprimirPedido()

    End Sub

End Class
End Namespace
