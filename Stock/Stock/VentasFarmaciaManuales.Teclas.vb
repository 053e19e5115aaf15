' Keyboard and validation handlers for a manual pharmacy sale form. KeyPress handlers move focus
' along a fixed Enter chain and open lookup dialogs on '*'. KeyDown handlers let the Up and Down
' arrows step between the payment fields. Validated handlers turn typed numbers into internal
' codes through sentFuncion lookups, keeping the code in each TextBox's Tag and the description in
' a paired Label. The client handler fills form-level state (price list, credit limit, exemption,
' due days) that later sale steps read. The voucher-type handler sets codcompro, numero,
' nomImpresora and Timbrado, which the invoice-number check then relies on, so TextBox3 must be
' validated before TextBox4.
Imports MetroFramework
Imports Funcion
Imports LaMarvin.Windows.Forms.ColorPicker
Imports System.Data.SqlClient
Imports BD
Imports MetroFramework.Forms
Imports BD.sentDevolucionClienteRecepcion
Imports BD.sentRecibo
Imports Stock
Imports Stock.sentDescuentoComprobante

Namespace Stock
Partial Public Class VentasFarmaciaManuales
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Pressing '*' (ASCII 42) in an editable currency box opens the currency lookup. A nonzero
    ''' Campo_clave_tablas means a row was picked, and its key, number and description go into Tag,
    ''' Text and Label21. Enter (13) moves on to the invoice number box.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 42 And TextBox6.ReadOnly = False Then
            Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            ' Marking the '*' as handled keeps it out of the box whether or not a currency was
            ' chosen.
            e.Handled = True
        End If
        If key = 13 Then
            TextBox4.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter chain for the currency boxes: TxtMoneda1 goes to TxtMoneda2, which goes to the client
    ''' box TextBox2.
    ''' </summary>
    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            TxtMoneda2.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            TextBox2.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Characters outside the allowed set (letters including Spanish accented ones, digits, a few
    ''' symbols, backspace, Enter, space and '*') are rejected by setting key to 0. The check at the
    ''' end of the handler then turns that into e.Handled.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        Dim cadena As Object
        cadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        ' InStr returns 0 when the character is not found, so 0 here means the key is not allowed.
        If InStr(cadena, Chr(key)) = 0 Then
            key = 0
        Else

            ' The product search opens only while a sale is being edited, that is while cmdGrabar
            ' is enabled.
            If key = 42 And TextBox9.ReadOnly = False Then
                If cmdGrabar.Enabled = True Then
                    BuscarProductos()
                End If
                e.Handled = True
            End If
            If key = 13 Then
                If TextBox9.ReadOnly = False Then
                    ' Enter with the box empty or holding "F" finishes the item entry. If
                    ' dtFormaCobro has no payment rows yet, the user chooses between a cash sale
                    ' and a credit sale.
                    If TextBox9.Text = "F" Or TextBox9.Text = "" Then
                        If dtFormaCobro.Rows.Count = 0 Then


                            ' Yes runs Button2_Click with no sender or args and then selects the
                            ' cash radio button. No switches to credit and builds the instalments
                            ' with cuotas, except for "CLIENTE GENERAL", which only gets a
                            ' message.
                            If MsgBox("¿Desea Grabar la venta Contado?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Venta") = MsgBoxResult.Yes Then
                                Button2_Click(Nothing, Nothing)

                                TextBox9.Text = ""
                                cmdGrabar.Focus()
                                RadioButton1.Checked = True 'efectivo
                            Else
                                If Label19.Text = "CLIENTE GENERAL" Then
                                    Mensaje("El CLIENTE GENERAL, no puede comprar a crédito")
                                Else
                                    RadioButton2.Checked = True ' credito
                                    cuotas()
                                    TextBox9.Text = ""
                                    NumericUpDown1.Focus()
                                    Button2.Visible = False
                                End If
                            End If


                        End If
                        ' The box is cleared whether or not the dialog was shown, so a leftover
                        ' "F" is never read again.
                        TextBox9.Text = ""
                    Else


                        ' Any other text in the box skips straight to TxtMoneda3.
                        TxtMoneda3.Focus()
                    End If

                Else
                    TxtMoneda3.Focus()
                End If

            End If
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' KeyDown handles the arrow keys, which produce no KeyPress. Up goes back to TextBox18 and
    ''' Down goes forward to TxtMoneda3.
    ''' </summary>
    Private Sub TextBox9_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter from TextBox10 goes to TxtMoneda3, the same target as the Down arrow.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            TxtMoneda3.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter from TxtMoneda3 jumps to TxtMoneda29, while the Down arrow goes to TxtMoneda4, so the
    ''' Enter and arrow paths differ here.
    ''' </summary>
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            TxtMoneda29.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda3_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter writes "linea" into txtFocus before focusing it, so whatever reads txtFocus finds that
    ''' text. TxtMoneda6 writes the same value.
    ''' </summary>
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim key As Short = Asc(e.KeyChar)

        If key = 13 Then

            txtFocus.Text = "linea"
            txtFocus.Focus()

        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda4_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter from TxtMoneda5 goes to TxtMoneda6.
    ''' </summary>
    Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then
            TxtMoneda6.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim key As Short = Asc(e.KeyChar)

        If key = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Down from TxtMoneda6 returns to TextBox9, the start of the arrow path through the payment
    ''' boxes.
    ''' </summary>
    Private Sub txtmoneda6_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Runs only while editing. The number is upper-cased and the client labels are cleared before
    ''' the lookup, so a failed lookup leaves them empty.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox2.Validated

        If Me.cmdGrabar.Enabled = True Then
            TextBox2.Text = TextBox2.Text.ToUpper()
            Label19.Text = ""
            Label57.Text = ""

            If TextBox2.Text <> "" Then

                ' The number is resolved here only when clienteKey is "0". Otherwise the Tag
                ' already on TextBox2 is used as it is. Both branches below set clienteKey back to
                ' "0".
                If clienteKey = "0" Then
                    Dim cantidad As Int64 = 0
                    cantidad = sentFuncion.Validar_Tabla_Sin_Max("count(CODCLIENTE)", "CLIENTES", "NUMCLIENTE", TextBox2.Text)

                    If cantidad > 1 Then
                        ' More than one client with the same number opens a lookup limited to
                        ' active clients with that number, showing RUC, file and phone so the user
                        ' can tell them apart. A quote in the number is doubled before it goes
                        ' into the filter text.
                        Buscar_Tabla_Ultimo("CLIENTES C ",
                                 "RTRIM(C.APELLIDO) + ' ' + RTRIM(C.NOMBRE)", "C.CODCLIENTE", "RTRIM(C.NUMCLIENTE)", "Clientes con número: " + TextBox2.Text.Trim(),
                                  "ISNULL(C.ESTADOCLIENTE,0) = 0 AND C.NUMCLIENTE = '" + TextBox2.Text.Trim.Replace("'", "''") + "' and C.CODEMPRESA =",
                                 "", "", "RTRIM(C.RUC)", "RUC", "RTRIM(C.NUMFICHA)", "FICHA", "RTRIM(C.TELEFONO)", "TELEFONO", "", "")


                        ' If the lookup is cancelled (key 0), the Tag keeps its earlier value.
                        If Campo_clave_tablas <> 0 Then
                            TextBox2.Tag = Campo_clave_tablas
                        End If

                    Else
                        ' With one match or none, Validar_Tabla returns the active client's code,
                        ' or 0 when there is none.
                        TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "ISNULL(ESTADOCLIENTE,0) = 0 AND NUMCLIENTE", TextBox2.Text, EmpCodigo)


                    End If
                End If
                ' A Tag of 0 means no client was found, and CargarCliente is called instead of
                ' loading the client's data.
                If TextBox2.Tag = 0 Then
                    CargarCliente()
                    clienteKey = "0"
                Else
                    clienteKey = "0"
                    ' These reads fill form-level fields (type, price list, credit limit, due
                    ' days, exemption, category) that later steps of the sale use.
                    Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                    tipocliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                    listaprecio = sentFuncion.Validar_Tabla("CODLISTA", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                    LimiteCredito = sentFuncion.TraeImporte("LIMCREDITO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)

                    diasVencimiento = sentFuncion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                    TextBox18.Text = sentFuncion.Descripcion_Tabla("DIRENVIO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                    ClienteExento = sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                    Label57.Tag = sentFuncion.Validar_Tabla("CODRUBROCLIENTE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                    Label57.Text = sentFuncion.Descripcion_Tabla("desRUBROCLIENTE", "RUBROCLIENTE", "codRUBROCLIENTE", Label57.Tag, EmpCodigo)

                    Dim nFicha As String
                    ' The branch-specific file number is tried first. An empty or "0" result falls
                    ' back to the client's general file number, and the label states which of the
                    ' two is shown.
                    nFicha = sentFuncion.Descripcion_Tabla("NUMFICHA", "CLIENTESFICHAS", "CODCLIENTE", TextBox2.Tag, EmpCodigo & " AND CODSUCURSAL = " & txtNumSucursal.Tag)
                    If nFicha = "" Or nFicha = "0" Then
                        nFicha = sentFuncion.Descripcion_Tabla("NUMFICHA", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo)
                        Label57.Text = "Clínica Origen: " + Label57.Text.Trim + " - Ficha Origen: " + nFicha
                    Else
                        Label57.Text = "Clínica Origen: " + Label57.Text.Trim + " - Ficha de Sucursal: " + nFicha
                    End If

                    ' "0" becomes empty only after the label is built, so the label can still show
                    ' "0" as the origin file.
                    If nFicha = "0" Then
                        nFicha = ""
                    End If

                    ESTAODCLIENTE = Principal.funcion.Descripcion_Tabla("ESTADOCLIENTE", "CLIENTES", "CODCLIENTE", TextBox2.Tag & "' --", EmpCodigo)
                    ' An inactive client only gets a warning and focus. The rest of the loading
                    ' continues.
                    If ESTAODCLIENTE = 1 Then
                        Mensaje("El Cliente está inactivo...Verifique!!!")
                        TextBox2.Focus()
                    End If
                    'CARGAR NUMERO DE LISTA
                    TextBox21.Tag = listaprecio
                    TextBox21.Text = ""
                    Label39.Text = ""
                    ' A client with no price list (0) is warned. Otherwise the list number and
                    ' description are looked up from TIPOLISTA.
                    If TextBox21.Tag = 0 Then
                        Mensaje("El Cliente no posee una lista de precio registrada...Verifique!!!")
                        TextBox2.Focus()
                    Else
                        TextBox21.Text = sentFuncion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", listaprecio, EmpCodigo)
                        Label39.Text = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", listaprecio, EmpCodigo)
                    End If
                    ' minimafecha is cleared before saldocliente, so a date left over from an
                    ' earlier client never reaches the overdue check.
                    minimafecha = ""
                    saldocliente()
                    If TextBox13.Text = 1 Then
                        If minimafecha <> "" Then
                            Dim r As Long
                            ' Days between the oldest pending date and the sale date. For example,
                            ' pending 01/03 and sale 15/04 give 45, which warns when
                            ' VencimientoFactura is 30. The check runs only when TextBox13 holds
                            ' 1.
                            r = DateDiff(DateInterval.Day, CDate(minimafecha), CDate(TextBox5.Text))
                            If r > VencimientoFactura Then
                                Mensaje("El cliente tiene facturas pendientes de pago mayores a " & VencimientoFactura & " días, necesita autorización para facturar!!!")
                            End If
                        End If
                    End If

                    ' Pending unfulfilled orders are loaded only into an empty detail grid, so
                    ' lines already entered are not mixed with them.
                    If detVentas.Rows.Count = 0 Then
                        cargardetallePedidoNoCubierto()
                        If detPedidoNo.Rows.Count > 0 Then
                            CargarPedidosNOcubiertos()
                        End If
                    End If

                End If
            Else
                Mensaje("Debe cargar un Cliente")
                TextBox2.Focus()
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' The generic voucher validation message is shown first. The rest depends on whether a sale is
    ''' being edited.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox3.Validated



        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        If TextBox3.Text <> "" And Me.cmdGrabar.Enabled = True Then
            Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)

            ' Types 14, 15 and 20 all take their code from type 14's row. For example, typing 15
            ' looks up CODCOMPROBANTE by NUMTIPOCOMPRO 14.
            If TextBox3.Text = "14" Or TextBox3.Text = "15" Or TextBox3.Text = "20" Then
                numcompro = "14"
            Else
                numcompro = TextBox3.Text
            End If

            codcompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numcompro, EmpCodigo)


            If codcompro = 0 Then
                Mensaje("No existe el tipo de comprobante " & TextBox3.Text & " para la secuencia !!!")
                TextBox3.Tag = 0
                TextBox3.Text = ""
                TextBox3.Focus()
            End If

            nomImpresora = ""
            Try
                TextBox4.Text = ""
                'Verificamos que existe esta IP en esta sucursal
                Dim rs As String = ""
                ' The outer ISNULL turns "no detpc row for this branch, machine IP and voucher"
                ' into "0", which stops validation with a message.
                rs = Principal.funcion.ExecuteScalar(" SELECT ISNULL(( select ISNULL(ltrim(rtrim(IP)),'0') from detpc  where CODSUCURSAL=" & txtNumSucursal.Tag & "  and IP='" & IpMaquina & "' AND CODCOMPROBANTE=" & codcompro & " ),0)")

                If rs.Trim = "0" Then
                    Mensaje("En esta Sucursal con ese Comprobante y Numero de IP no existe, Verificar en Rango de Comprobantes")
                    TextBox3.Focus()
                    Exit Sub
                End If

                ' The next number is the last used one plus 1, and the printer and Timbrado come
                ' from the same row. Read errors are swallowed, and the reader is always closed in
                ' Finally.
                dr = sentdetpc.Ultimo(codcompro, IpMaquina, EmpCodigo, txtNumSucursal.Tag)
                Try
                    While dr.Read()
                        numero = dr.Item("ultimo") + 1
                        nomImpresora = dr.Item("impresora")
                        Timbrado = dr.Item("TIMBRADO")
                    End While
                Catch ex As Exception
                Finally
                    dr.Close()
                End Try
            Catch ex As Exception

            End Try


            ' In new-sale mode two updates run in order: first one with a zero voucher and flag 0,
            ' then one with TextBox3.Tag and flag 1. Either failure clears the voucher fields.
            If cmdGrabar.Text = "&Grabar" Then
                If sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, 0, UsuCodigo, 0) = False Then
                    Mensaje("Ha ocurrido un error al intentar activar esta máquina")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                End If
                If sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, TextBox3.Tag, UsuCodigo, 1) = False Then
                    Mensaje("Ha ocurrido un error al intentar activar esta máquina")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                End If
            End If

        Else
            ' When not editing, the typed number is resolved directly, with no 14/15/20 mapping.
            ' The code is stored in Tag for the invoice-number search.
            If TextBox3.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar el Tipo de Comprobante")
                Exit Sub
            Else

                codcompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)


                If codcompro = 0 Then
                    Mensaje("No existe el tipo de comprobante " & TextBox3.Text & " para la secuencia !!!")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    TextBox3.Focus()
                Else
                    TextBox3.Tag = codcompro
                    Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' The local codcompro hides the form field of the same name and is taken from TextBox3.Tag.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox4.Validated
        Dim codcompro As Long
        If Me.cmdGrabar.Enabled = True Then
            If Me.cmdGrabar.Text = "&Grabar" Then
                If TextBox4.Text.Length > 0 Then
                    ' The number must be exactly 13 characters, for example "0010010000123".
                    ' Anything shorter or longer keeps focus in the box.
                    If TextBox4.Text.Length <> 13 Then
                        Mensaje("El numero de factura debe tener 13 digitos")
                        TextBox4.Focus()
                        Exit Sub
                    End If
                    codcompro = TextBox3.Tag
                    Dim comprobante As Long
                    ' The duplicate check matches number, voucher code and Timbrado. Timbrado
                    ' comes from TextBox3_Validated, so the voucher type must already be
                    ' validated. A match puts its code in TextBox1 and clears the number.
                    comprobante = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & codcompro & " AND NROTIMBRADO=" & Timbrado & "  ")
                    If comprobante = 0 Then
                        Mensaje("Codigo nuevo")
                    Else
                        If cmdGrabar.Text = "&Grabar" Then
                            TextBox1.Text = comprobante
                            If cmdGrabar.Enabled = True Then
                                MessageBox.Show("Comprobante ya existe." & vbNewLine & "Verifique Rango de Comprobante.")
                                TextBox4.Text = ""
                                TextBox4.Focus()
                                Exit Sub
                            End If

                        End If


                    End If
                Else
                    Mensaje("Debe ingresar un numero de comprobante")
                    TextBox4.Focus()
                    Exit Sub
                End If
            End If
        Else
            ' In browse mode the number loads an existing sale matched by number, branch and
            ' voucher, without Timbrado. The loading steps run in order: buttons, bindings, the
            ' CargarDatos flag, detail, then balance.
            If TextBox4.Text.Length > 0 Then
                If TextBox3.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de comprobante")
                    TextBox3.Focus()
                    Exit Sub
                End If
                codcompro = TextBox3.Tag
                TextBox4.Text = TextBox4.Text.ToUpper()
                Dim comprobante As Int64
                comprobante = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo & "  AND CODSUCURSAL = " & Val(txtNumSucursal.Tag) & "  AND CODCOMPROBANTE = " & codcompro & " ")
                TextBox1.Text = comprobante

                If comprobante = 0 Then
                    Mensaje("Comprobante no Existe!!!")
                Else
                    HabilitarBotones()
                    AsignarDataBindsBuscar(TextBox1.Text)
                    CargarDatos = True
                    CargarDetalle()
                    saldocliente()

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A valid currency sets its code and description. Then the decimal settings and the exchange
    ''' rate are refreshed through DecimalMoneda, DecimalCotizacion and MonedaCotizacion.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox6.Validated
        If Me.cmdGrabar.Enabled = True Then
            If TextBox6.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar el Código de Moneda")
                Exit Sub
            Else
                Label21.Text = ""
                TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
                If TextBox6.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                Else
                    Dim DESCRIPCION As String = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
                    Label21.Text = DESCRIPCION
                    DecimalMoneda()
                    DecimalCotizacion()

                    MonedaCotizacion()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The box is validated against the RUTAS table even though its message calls it a shift. An
    ''' unknown number keeps focus in the box.
    ''' </summary>
    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox20.Validated
        If Me.cmdGrabar.Enabled = True Then
            If TextBox20.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar el Turno")
                Exit Sub
            Else
                Label41.Text = ""
                TextBox20.Tag = sentFuncion.Validar_Tabla("CODRUTA", "RUTAS", "NUMRUTA", TextBox20.Text, EmpCodigo)
                If TextBox20.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    TextBox20.Focus()
                Else
                    Dim DESCRIPCION As String = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "NUMRUTA", TextBox20.Text, EmpCodigo)
                    Label41.Text = DESCRIPCION

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Binds TextBox6 and Label21 to the preset currency returned by sentFuncion.Predeterminado.
    ''' The controls show the current row of that DataSet, which is the first row after binding.
    ''' </summary>
    Private Sub MonedaPredeterminadaDetalle()

        Try

            Dim dtsPredeterminado As New DataSet

            dtsPredeterminado = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            ' Existing bindings are cleared first because WinForms throws when a second binding is
            ' added to the same property, which would happen on every later call.
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()

            Label21.DataBindings.Add(New Binding("Text", dtsPredeterminado, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", dtsPredeterminado, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", dtsPredeterminado, "Table.CODMONEDA"))
            ' codmoneda is read from the Tag only after the bindings have pushed the bound value
            ' into it.
            codmoneda = TextBox6.Tag

            DecimalCotizacion()
            DecimalMoneda()

            MonedaCotizacion()
        Catch
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally
        End Try

    End Sub


End Class
End Namespace
