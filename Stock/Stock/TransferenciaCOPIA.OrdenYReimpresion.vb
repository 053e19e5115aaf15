' Runs the transfer form's order lookup, its transport-data entry and the reprinting of remission
' documents. Typing an order number or pressing "*" in TextBox8 loads an order. Validation rejects
' unusable or overdue orders, then fills the client, the origin and destination branches and,
' through DetalleOrden, the pending products in the dettransferencia grid. Driver, vehicle and
' numeric fields follow, linked by Enter and arrow-key focus chains. cmdGrabar.Enabled acts as the
' edit-mode flag that decides which checks run, and each field keeps its record key in Tag and its
' visible number in Text. Option Compare Text makes string comparisons here case-insensitive,
' including InStr and the "bin" test in ImpRemision.
Option Compare Text
Imports BD
Imports MetroFramework
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports FnFE
Namespace stock
Partial Public Class TransferenciaCOPIA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Keys not found in Principal.StringCadena are zeroed and swallowed at the end. Enter moves on
    ''' to the driver field. "*" (42) opens the order search, which joins orders to their sale and
    ''' client so the list can show the client's name and the order date.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox11.Focus()
            End If
            If keyascii = 42 Then
                Dim Ssql As String = "O.CODEMPRESA = "
                MdBuscador.Buscar_Tabla_Ultimo("ORDENTRANSFERENCIA O INNER JOIN VENTAS V " &
                                                " ON O.CODVENTA = V.CODVENTA" &
                                                " INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE",
                                               " RTRIM(C.APELLIDO)+', '+ RTRIM(C.NOMBRE)",
                                               " O.CODORDENTRANSFER",
                                               "RTRIM(O.NUMORDEN)",
                                               " Buscar Orden",
                                               Ssql, "", "", "CONVERT(VARCHAR(10), O.FECHA, 103)",
                                               "Fecha", "", "", "", "", "", "", "", "")

                ' A key of zero means the search closed without a choice, so the order, client and
                ' date display are cleared.
                If MdBuscador.Campo_clave_tablas = 0 Then
                    TextBox8.Tag = 0
                    TextBox8.Text = ""
                    Label14.Text = ""
                    Label15.Text = ""
                Else
                    TextBox8.Tag = MdBuscador.Campo_clave_tablas
                    TextBox8.Text = sentFuncion.Descripcion_Tabla("NUMORDEN", "ORDENTRANSFERENCIA", "CODORDENTRANSFER", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo, True)
                    ' The client name is reached through a chain of lookups: order key to
                    ' CODVENTA, sale to CODCLIENTE, then client to "surname, name".
                    Dim aux As Long = sentFuncion.Descripcion_Tabla("CODVENTA", "ORDENTRANSFERENCIA", "CODORDENTRANSFER", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo, True)
                    Dim codCliente As Long = sentFuncion.Descripcion_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", aux, Principal.EmpCodigo, True)
                    Label14.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codCliente, Principal.EmpCodigo, True)
                    Label15.Text = ""
                End If
                ' Marks the "*" as handled so it is not typed into the box.
                e.Handled = True

            End If
        End If

        ' Any key zeroed above is discarded here rather than reaching the text box.
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox8_Validated(sender As Object, e As System.EventArgs) Handles TextBox8.Validated

        ' A non-"0" result from the dependent-code validation is shown to the user as the message
        ' text.
        If sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox8, Label14, "CODORDENTRANSFER", "ORDENTRANSFERENCIA", "NUMORDEN", "NUMORDEN", Principal.EmpCodigo) <> "0" Then
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox8, Label14, "CODORDENTRANSFER", "ORDENTRANSFERENCIA", "NUMORDEN", "NUMORDEN", Principal.EmpCodigo))
        End If

        ' An empty order number stops here, before any lookup that uses TextBox8.Tag.
        If TextBox8.Text.Trim() = "" Then
            Exit Sub
        Else
            ' Orders with ESTADO 1 are refused, and Tag is reset to 0 so later code sees no order
            ' selected.
            If CDbl(sentFuncion.Descripcion_Tabla("ESTADO", "ORDENTRANSFERENCIA", "CODORDENTRANSFER", TextBox8.Tag, Principal.EmpCodigo, True)) = 1 Then
                Mensaje("Esta orden ya ha sido inutilizada")
                TextBox8.Text = ""
                TextBox8.Tag = 0
                Exit Sub

            End If
            ' ISNULL(MAX(1),0) returns 1 when a matching row exists and 0 otherwise. The order is
            ' refused when its FECHALIMITEEMISION is more than one day in the past. For example,
            ' with a limit at 10:00 and the current time 10:01 the next day, now minus one day is
            ' 10:01, which is later than the limit, so the order is refused.
            If CDbl(sentFuncion.ExecuteScalar("SELECT ISNULL(MAX(1),0) FROM ORDENTRANSFERENCIA WHERE CODORDENTRANSFER = " & TextBox8.Tag & vbCrLf & "AND FECHALIMITEEMISION < DATEADD(DAY,-1,GETDATE())")) = 1 Then
                Mensaje("Ha superado el limite de 24 horas para cargar la transferencia con este numero de orden.")
                TextBox8.Text = ""
                TextBox8.Tag = 0
                Exit Sub
            End If
        End If
        Dim aux As Long = sentFuncion.Descripcion_Tabla("CODVENTA", "ORDENTRANSFERENCIA", "CODORDENTRANSFER", TextBox8.Tag, Principal.EmpCodigo, True)
        Dim codCliente As Long = sentFuncion.Descripcion_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", aux, Principal.EmpCodigo, True)
        Label14.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codCliente, Principal.EmpCodigo, True)

        Label15.Text = sentFuncion.Descripcion_Tabla("RTRIM(CONVERT(VARCHAR(10), FECHAVENTA, 103))", "VENTAS", "CODVENTA", aux, Principal.EmpCodigo, True)
        ' The product lines are loaded only in edit mode. In view mode only the header data below
        ' is filled.
        If cmdGrabar.Enabled = True Then DetalleOrden()

        ' Branch data comes from two chains: CODSUCURSAL gives the origin number and then its
        ' description, and SUCURSALDESTINATARIO gives the destination in the same way. Each
        ' description is looked up by branch number, not by key.
        TextBox7.Tag = sentFuncion.Descripcion_Tabla("CODSUCURSAL", "ORDENTRANSFERENCIA", "CODORDENTRANSFER", TextBox8.Tag, Principal.EmpCodigo, True)
        TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", " CODSUCURSAL", TextBox7.Tag, Principal.EmpCodigo, True)
        Label6.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox7.Text, Principal.EmpCodigo, True)

        TextBox2.Tag = sentFuncion.Descripcion_Tabla("SUCURSALDESTINATARIO", "ORDENTRANSFERENCIA", "CODORDENTRANSFER", TextBox8.Tag, Principal.EmpCodigo, True)
        TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", " CODSUCURSAL", TextBox2.Tag, Principal.EmpCodigo, True)
        Label1.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, Principal.EmpCodigo, True)
    End Sub



    ''' <summary>
    ''' Rebuilds the detail grid from the selected order. Each reader row is staged into the entry
    ''' controls, converted to the form's currency if needed, and appended by MakeDataSet when a
    ''' positive quantity remains. limpiarDetalle then clears the controls for the next row.
    ''' </summary>
    Sub DetalleOrden()
        limpiarDetalle()
        myDataSet = New System.Data.DataSet
        ' dr is a form-level reader. It is closed in the Finally below, whether or not the loop
        ' throws.
        dr = senttransferencia.drDetalleOrden(CLng(TextBox8.Tag))

        MakeTable()

        Dim cantidad As Decimal
        Dim stockaux As Decimal

        Try

            While dr.Read

                cantidad = CDec(dr("CANTIDAD"))
                TextBox9.Text = CStr(dr("CODIGOBARRA"))
                Dim codMoneda As Long
                ' In edit mode, the quantity offered is the order's ORDENTRANSFERDETALLE total
                ' minus what ORDENESTRANFERENCIAS already holds for the same product. For example,
                ' 10 ordered with 4 already recorded leaves 6. stockaux is assigned only in this
                ' branch and starts at zero, so rows are appended further down only when this
                ' branch computes a positive remainder.
                If cmdGrabar.Enabled = True Then
                    TextBox9.Tag = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
                    Dim cantidadVendida As Decimal = sentFuncion.Validar_CantidadOrdenTR("ISNULL(SUM(OD.CANTIDAD),0)",
                                                                                    "ORDENESTRANFERENCIAS OD ",
                                                                                    " OD.CODORDENTRANSFER = " + CStr(TextBox8.Tag) + " AND " +
                                                                                    " OD.CODPRODUCTO", CStr(TextBox9.Tag))
                    Dim cantidadTransferida As Decimal = sentFuncion.Validar_CantidadOrdenTR("ISNULL(SUM(OD.CANTIDAD),0)",
                                                                 "ORDENTRANSFERDETALLE OD ",
                                                                 " OD.CODORDENTRANSFER = " + CStr(TextBox8.Tag) + " AND " +
                                                                 " OD.CODPRODUCTO", CStr(TextBox9.Tag))
                    stockaux = cantidadTransferida - cantidadVendida
                    TxtMoneda3.Text = stockaux
                Else
                    TxtMoneda3.Text = cantidad
                End If


                TextBox10.Text = CStr(dr("DESPRODUCTO"))
                TxtMoneda4.Text = dr("ULTIMOCOSTO")
                ' The line total is the cost control's TxtMonedaBase multiplied by the quantity
                ' control's TxtMonedaBase, taken before any currency conversion below.
                TxtMoneda6.Text = TxtMoneda4.TxtMonedaBase * TxtMoneda3.TxtMonedaBase
                TextBox10.Tag = dr("CODMONEDA")

                TxtMoneda18.Text = dr("ULTIMOCOSTO")
                TxtMoneda19.Text = 0
                TxtMoneda20.Text = 0
                TxtMoneda21.Text = 0
                TxtMoneda30.Text = dr("COSTOPP")

                TxtMoneda3.DataBindings.Clear()
                TxtMoneda4.DataBindings.Clear()
                TxtMoneda6.DataBindings.Clear()

                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda6.TextoSQL(TxtMoneda6.Text)

                ' Called before the conversion below reads TxtMoneda15 and TxtMoneda1.
                CotizacionMonedaProducto()
                codMoneda = sentFuncion.Descripcion_Tabla("CODMONEDA", "ORDENTRANSFERENCIA", "CODORDENTRANSFER", TextBox8.Tag, Principal.EmpCodigo, True)
                ' When the product's currency (TextBox10.Tag) differs from TextBox6.Tag, the cost
                ' is multiplied by TxtMoneda15 and divided by TxtMoneda1, then rounded to
                ' candecimales. For example, cost 10 with rates 7300 and 1 becomes 73000. A zero
                ' in TxtMoneda1 would throw a DivideByZeroException.
                If TextBox10.Tag <> TextBox6.Tag Then
                    Dim Costo As Decimal = CDec(TxtMoneda4.Text)
                    Dim cotizAux As Decimal = CDec(TxtMoneda15.Text)
                    Dim cotizPrincipal As Decimal = CDec(TxtMoneda1.Text)
                    Dim cost As Decimal = 0
                    cost = Costo * cotizAux
                    cost = cost / cotizPrincipal

                    TxtMoneda4.Text = Math.Round(cost, candecimales)
                    TxtMoneda4.TextoText(TxtMoneda4.Text)

                End If
                If stockaux > Decimal.Zero Then MakeDataSet()
                limpiarDetalle()
            End While
            ' No appended rows means every product on the order already has its full quantity
            ' recorded.
            If dettransferencia.Rows.Count = 0 Then Mensaje("Todos los productos de la orden fueron transferidos")
        Finally

            ' The reader is closed and the grid is rebound in Finally, so the grid shows whatever
            ' rows were built even if the loop fails partway.
            dr.Close()

            MakeDataStyle()
            dgDetalle.DataSource = myDataSet.tables("dettransferencia")
        End Try

    End Sub
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ImprimirComprobante()
    End Sub

    ''' <summary>
    ''' The driver field has no character filter. Enter moves to the vehicle field, and "*" searches
    ''' drivers only in edit mode. The search's key, number and description go to Tag, Text and
    ''' Label16.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If keyascii = 13 Then
            TextBox32.Focus()
        End If

        If keyascii = 42 And cmdGrabar.Enabled = True Then
            MdBuscador.Buscar_Tabla_Ultimo("CHOFERES", "DESCHOFER", "CODCHOFER", "NUMCHOFER", "Chofer", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox11.Tag = MdBuscador.Campo_clave_tablas
                TextBox11.Text = MdBuscador.Campo_numero_tablas
                Label16.Text = MdBuscador.Campo_descripcion_tablas
            End If
            keyascii = 0
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' In edit mode the driver is mandatory, and focus returns to the field while it is empty.
    ''' Otherwise the validation result is shown through Mensaje.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox11.Text.Trim.Length = 0 Then
                Mensaje("Debe Ingresar Chofer...")
                TextBox11.Focus()
                Exit Sub
            End If
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox11, Label16, "CODCHOFER", "CHOFERES", "DESCHOFER", "NUMCHOFER", Principal.EmpCodigo))
        End If
    End Sub

    ''' <summary>
    ''' The vehicle is mandatory only in edit mode, but the lookup below runs in both modes. A Tag
    ''' of 0 from Validar_Tabla means no vehicle has that number, so the field and its label are
    ''' cleared.
    ''' </summary>
    Private Sub TextBox32_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox32.Validated
        If cmdGrabar.Enabled = True Then


            If TextBox32.Text.Trim.Length = 0 Then

                Mensaje("Debe Ingresar Vehiculo...")
                TextBox32.Focus()
                Exit Sub

            End If

        End If
        TextBox32.Tag = sentFuncion.Validar_Tabla("CODVEHICULO", "VEHICULOS", "NUMVEHICULO", TextBox32.Text, Principal.EmpCodigo, True)
        If TextBox32.Tag = 0 Then
            Mensaje("Vehículo inexistente..verifique!!!")
            TextBox32.Text = ""
            Label53.Text = ""
            TextBox32.Focus()
            Exit Sub
        End If
        Label53.Text = sentFuncion.Descripcion_Tabla("DESVEHICULO", "VEHICULOS", "CODVEHICULO", TextBox32.Tag, Principal.EmpCodigo, True)

    End Sub

    ''' <summary>
    ''' Unlike the driver field, the filter runs first here. A "*" that Principal.StringCadena
    ''' rejects is already zeroed and never opens the vehicle search.
    ''' </summary>
    Private Sub TextBox32_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox32.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))

        If InStr(Principal.StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox39.Focus()
            End If
        End If

        If keyascii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("VEHICULOS", "DESVEHICULO", "CODVEHICULO", "NUMVEHICULO", "Vehiculo", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox32.Tag = MdBuscador.Campo_clave_tablas
                TextBox32.Text = MdBuscador.Campo_numero_tablas
            End If
            keyascii = 0
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The arrow keys walk the same chain that Enter follows: TextBox8, TextBox11, TextBox32,
    ''' TextBox39, TextBox40, TextBox41, TextBox42, then TextBox9.
    ''' </summary>
    Private Sub TextBox32_KeyDown(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox32.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox11.Focus()

            Case Keys.Down
                TextBox39.Focus()

        End Select

    End Sub

    ''' <summary>
    ''' Only digits, backspace (8), Enter (13) and space (32) are accepted. The following numeric
    ''' fields also allow the comma as a decimal separator.
    ''' </summary>
    Private Sub TextBox39_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox39.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        Dim Sbuscador As String = "0123456789" & Chr(8) & Chr(13) & Chr(32)
        If InStr(Sbuscador, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox40.Focus()
            End If
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox39_KeyDown(ByVal sender As Object, _
       ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox39.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox32.Focus()

            Case Keys.Down
                TextBox40.Focus()

        End Select

    End Sub

    Private Sub TextBox39_Validated(sender As Object, e As EventArgs) Handles TextBox39.Validated
    End Sub
    Private Sub TextBox40_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox40.TextChanged

    End Sub
    Private Sub TextBox40_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox40.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        Dim Sbuscador As String = "0123456789," & Chr(8) & Chr(13) & Chr(32)
        If InStr(Sbuscador, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox41.Focus()
            End If
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox40_KeyDown(ByVal sender As Object, _
       ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox40.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox39.Focus()

            Case Keys.Down
                TextBox41.Focus()

        End Select

    End Sub
    Private Sub TextBox40_Validated(sender As Object, e As System.EventArgs) Handles TextBox40.Validated
        ' Val stops at the first character it cannot read and returns 0 for empty text, so a blank
        ' or non-numeric distance is refused the same way as zero.
        If cmdGrabar.Enabled = True Then

            ' The comma is read as the decimal point, so "0,5" reads as 0.5 and "12,5" reads as
            ' 12.5.
            If Val(TextBox40.Text.Trim.Replace(",", ".")) <= 0 Then
                Mensaje("Debe ingresar el km a recorrer")
                TextBox40.Focus()
            Else
            End If
        Else
        End If
    End Sub
    Private Sub TextBox41_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox41.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        Dim Sbuscador As String = "0123456789," & Chr(8) & Chr(13) & Chr(32)
        If InStr(Sbuscador, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox42.Focus()
            End If
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox41_KeyDown(ByVal sender As Object, _
       ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox41.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox40.Focus()

            Case Keys.Down
                TextBox42.Focus()

        End Select

    End Sub

    ''' <summary>
    ''' In edit mode, TextBox42 is derived as TextBox41 divided by 11. Empty or non-numeric input
    ''' leaves TextBox42 unchanged.
    ''' </summary>
    Private Sub TextBox41_Validated(sender As Object, e As EventArgs) Handles TextBox41.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox41.Text = "" OrElse Not IsNumeric(TextBox41.Text) Then
                Exit Sub
            End If
            ' CInt rounds, so this equality holds only for whole numbers. For example, 110 gives
            ' 10 and 100 gives 9, while 100,5 gives 9.14 with two decimals. A value outside the
            ' Int32 range throws an OverflowException from CInt.
            If CInt(CDec(TextBox41.Text)) = CDec(TextBox41.Text) Then
                TextBox42.Text = Math.Round(CDec(TextBox41.Text) / 11, 0)
            Else
                TextBox42.Text = Math.Round(CDec(TextBox41.Text) / 11, 2)
            End If
        Else
        End If

    End Sub

    ''' <summary>
    ''' Down from this last transport field jumps to TextBox9 in the detail area, while Enter in the
    ''' KeyPress handler goes to TextBox18. Setting Handled stops the arrow from also moving the
    ''' caret.
    ''' </summary>
    Private Sub TextBox42_KeyDown(ByVal sender As Object, _
         ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox42.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox41.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True

        End Select


    End Sub

    Private Sub TextBox42_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox42.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        Dim Sbuscador As String = "0123456789," & Chr(8) & Chr(13) & Chr(32)
        If InStr(Sbuscador, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TextBox18.Focus()
            End If
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox11_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox11.TextChanged

    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox32.Focus()
                e.Handled = True

        End Select


    End Sub


    Private Sub TextBox42_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox42.TextChanged
    End Sub

    ''' <summary>
    ''' If a remision row exists for the transfer number in TextBox1, the reprint uses that row's
    ''' highest CODCOMPROBANTE. Otherwise it uses the voucher key held in TextBox3.Tag.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles Button2.Click
        If CDbl(sentFuncion.ExecuteScalar("Select isnull(max(codremision),0) from remision where codtransferencia = " & CLng(Val(TextBox1.Text)))) > 0 Then Reimprimir(CLng(Val(TextBox1.Text)), sentFuncion.ExecuteScalar("Select max(CODCOMPROBANTE) from remision where codtransferencia = " & CLng(Val(TextBox1.Text)))) Else Reimprimir(CLng(Val(TextBox1.Text)), CLng(TextBox3.Tag))
        ' Si ya esta impresa la remision electronica
    End Sub

    ''' <summary>
    ''' Confirms with the user, resolves the printer configured for the voucher on this machine,
    ''' company and branch, and then prints either the electronic remission or the Crystal report.
    ''' The form is cleared afterwards whatever the answer.
    ''' </summary>
    Private Sub Reimprimir(ByVal codTransferencia As Long, ByVal codComprobante As Long)
        If Val(codTransferencia) = 0 Then
            Mensaje("No ha seleccionado una remisión")
            TextBox4.Focus()
        Else
            Dim frm As New frmMensaje
            frm.lblMensaje.Text = "Desea imprimir en formato de Remisión"
            frm.ShowDialog()
            If frm.DialogResult = DialogResult.Yes Then
                Try
                    dr = sentdetpc.Ultimo(codComprobante, Principal.IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
                    Try
                        ' When the lookup returns several rows, the last one's printer wins. Any
                        ' error while reading is swallowed, so a failed or empty lookup leaves the
                        ' previous value in Principal.nomImpresora.
                        While dr.Read
                            Principal.nomImpresora = CStr(dr("impresora"))
                        End While
                    Catch ex As Exception
                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception
                End Try
                If Principal.nomImpresora = "" Then
                    Mensaje("No ha seleccionado una impresora")
                Else
                    ' Repeats the remision existence check from Button2_Click, reading the
                    ' transfer number from TextBox1 again, to choose between the electronic format
                    ' and the classic report.
                    If CDbl(sentFuncion.ExecuteScalar("Select isnull(max(codremision),0) from remision where codtransferencia = " & CLng(Val(TextBox1.Text)))) > 0 Then
                        ImprimirRemisionElectronica(codTransferencia, Principal.nomImpresora, sentFuncion.ExecuteScalar("Select max(CODCOMPROBANTE) from remision where codtransferencia = " & codTransferencia))
                    Else
                        ImpRemision(Principal.nomImpresora)
                    End If
                End If
            End If
            ' Runs for both answers, so declining the dialog also clears the form.
            frm.Dispose()
            limpiar()
        End If
    End Sub

    ''' <summary>
    ''' Locates DsBalance.xsd next to the application and prints the remission report with data
    ''' built from the form's fields. When the path ends in "bin", that folder is stripped, so a
    ''' path like "C:\App\bin" becomes "C:\App\DsBalance.xsd".
    ''' </summary>
    Public Sub ImpRemision(ByVal nomImpresora As String)
        Dim ruta As String
        Dim sistema As New Funcion.Sistema
        Dim informes As New SentInformes.Informes
        Dim rpt As New impNotaRemisionACTUAL
        ruta = sistema.AppPath(False)
        Try
            ' A path shorter than three characters makes Substring throw, and the empty Finally
            ' does not catch it.
            Dim fin As String = ruta.Substring(ruta.Length - 3, 3)
            If fin = "bin" Then ruta = ruta.Substring(0, ruta.Length - 4)
        Finally
        End Try
        ruta &= "\DsBalance.xsd"
        Try
            ' The report data is built from the company, the numbers in TextBox4 and TextBox5, the
            ' voucher in TextBox3 with its key, and the transfer number in TextBox1.
            rpt.SetDataSource(informes.ImpTranfereciaTipoRemision(ruta, Principal.EmpCodigo, Principal.EmpDescripcion, Val(TextBox4.Text), TextBox3.Text, CLng(Val(TextBox3.Tag)), TextBox5.Text, CLng(Val(TextBox1.Text))))
            rpt.PrintOptions.PrinterName = nomImpresora
            ' Prints one uncollated copy. Start and end page 0 tell Crystal Reports to print every
            ' page.
            rpt.PrintToPrinter(1, False, 0, 0)
        Finally
            ' Closing and disposing in Finally releases the report even when data binding or
            ' printing throws.
            rpt.Close()
            rpt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' In edit mode the voucher date is mandatory. A valid entry is rewritten as the current
    ''' culture's text form of the parsed date, and an invalid one keeps focus in the field.
    ''' </summary>
    Private Sub TextBox12_Validated(sender As Object, e As EventArgs) Handles TextBox12.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox12.Text = "" Then
                Mensaje("La fecha del comprobante no puede quedar en blanco") : TextBox12.Focus()
                Exit Sub
            End If
            If IsDate(TextBox12.Text) Then
                TextBox12.Text = CDate(TextBox12.Text)
            Else
                Mensaje("La fecha introducida no es válida")
                TextBox12.Focus()
            End If
        End If
    End Sub
End Class
End Namespace
