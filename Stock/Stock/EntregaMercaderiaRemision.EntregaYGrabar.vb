Option Compare Text

Imports System.Data.SqlClient
Imports Funcion
Imports CrystalDecisions.CrystalReports.Engine
Imports FacturacionElectronica

Namespace stock
Partial Public Class EntregaMercaderiaRemision
    Inherits System.Windows.Forms.Form

    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)

        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()

        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar
        Linea6.Visible = Mostrar

        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)
        Linea4.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)

    End Sub

    Private Sub EntregaTotal()
        limpiar()
        limpiarDetalle()

        If TextBox5.Text = "" Then TextBox5.Text = funFecha()
        TextBox11.Text = 0
        TextBox13.Text = 0
        Dim nrofactura As String
        nrofactura = TextBox3.Text

        Nuevo = True
        nomImpresora = ""
        DeshabilitarBotones()

        TextBox3.ReadOnly = False
        TextBox4.ReadOnly = False
        cmdGrabar.Text = "&Grabar"
        TextBox3.Enabled = True

        If SucCodigo = 7 Then
            If sentFuncion.Validar_Tabla_cod_string("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", _
                                            "NUMTIPOCOMPRO", "REM", EmpCodigo) = True Then
                TextBox35.Text = "REM"
                TextBox29.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", _
                                                          "NUMTIPOCOMPRO", "REM", EmpCodigo, True)
            Else
                cancelar()

                Mensaje("No existe el tipo de comprobante REM (Remisión) previsto para este movimiento!")
                TextBox29.Tag = 0
                TextBox29.Text = ""
                Exit Sub
            End If
        Else
            If SucCodigo = 17 Then
                If sentFuncion.Validar_Tabla_cod_string("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", _
                                               "NUMTIPOCOMPRO", "RE8", EmpCodigo) = True Then
                    TextBox35.Text = "RE8"
                    TextBox29.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", _
                                                              "NUMTIPOCOMPRO", "RE8", EmpCodigo, True)
                Else
                    cancelar()

                    Mensaje("No existe el tipo de comprobante REM (Remisión) previsto para este movimiento!")
                    TextBox29.Tag = 0
                    TextBox29.Text = ""
                    Exit Sub
                End If
            End If
        End If

        Label48.Visible = True 'NROCOMPROBANTE
        Label49.Visible = True 'FECHADESDE
        Label50.Visible = True 'FECHAHASTA
        Label51.Visible = True
        Label56.Visible = True 'DESTINO
        Label57.Visible = True 'FECHASALIDA
        Label52.Visible = True 'CHOFER
        Label59.Visible = True 'NOTRANF
        Label60.Visible = True 'NOMMARCA
        Label61.Visible = True 'CIRCULA
        Label62.Visible = True 'CEDULA

        TextBox29.Visible = True 'NROCOMPROBANTE
        TextBox35.Visible = True
        TextBox30.Visible = True 'FECHADESDE
        TextBox31.Visible = True 'FECHAHASTA
        TextBox32.Visible = True 'CODVEHICULO
        TextBox33.Visible = True 'CODCHOFER
        TextBox37.Visible = True 'NOTRANF
        TextBox38.Visible = True 'NOMMARCA
        TextBox39.Visible = True 'CIRCULA
        TextBox40.Visible = True 'CEDULA
        TextBox41.Visible = True
        TextBox42.Visible = True


        TextBox30.Text = funFecha()
        TextBox31.Text = funFecha()

        ValidarComprobante()

        TextBox6.Enabled = True


    End Sub
    Private Sub ValidarComprobante()

        If cmdGrabar.Enabled = True Then
            If Not (TextBox29.Tag = 0) Then

                ' obtener el nuevo numero a grabar
                nomImpresora = ""
                Try
                    dr = sentdetpc.Ultimo(Val(TextBox29.Tag), IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
                    Try
                        Do While dr.Read
                            If Me.cmdGrabar.Text = "&Grabar" Then
                                numero = dr("ultimo") + 1
                                Iniciovigencia = dr("FECHAVALIDEZINICIO")
                                If sentFuncion.Validar_NumCodigo("NUMREMISION", "VENTASENTREGA", _
                                                  "NUMREMISION = " & numero & "  AND FECHAENTREGA = '" & TextBox30.Text & "' AND CODSUCURSAL = " & SucCodigo & "  AND CODEMPRESA = ", EmpCodigo) Then
                                    Mensaje("El número de Remisión generado ya existe")
                                    cancelar()
                                    Exit Sub
                                End If
                                TextBox29.Text = numero
                            End If
                            nomImpresora = dr("impresora")
                        Loop
                    Catch ex As Exception
                    Finally
                        dr.Close()
                    End Try

                Catch exe As Exception
                    Mensaje(exe.Message)
                End Try


                If RTrim(TextBox29.Text) = "" Then
                    Mensaje("El comprobante del movimiento no tiene un rango de numero asignado")

                    TextBox29.Tag = 0
                    TextBox29.Text = ""
                    Call cancelar()
                End If
                If PCElectronico = True Then
                    NroSerie = sentFuncion.Descripcion_Tabla("SERIE", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & _
                                                             " And IP = '" & IpMaquina2 & "' AND CODCOMPROBANTE",
                                                             TextBox35.Tag, EmpCodigo, True)
                    If NroSerie = "" Then
                        Mensaje("Verificar Nro de Serie")
                        TextBox35.Text = ""
                        TextBox35.Tag = 0
                        Label57.Text = ""
                        TextBox35.Focus()
                    End If
                End If
            Else
                Mensaje("No existe tipo de comprobante")

                Call cancelar()
            End If

        End If
    End Sub
    Private Sub EntregaParcial()
        Dim tot As Long

        Dim codp As Long
        codp = CLng(TextBox1.Text)
        tot = sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & _
                               codp & " ")
        If tot > 0 Then
            Mensaje("Esta venta no se puede modificar porque ya tiene cobros aplicados")
        Else
            Dim res As DialogResult
            Dim l As New frmMensaje
            l.lblMensaje.Text = "Desea modificar el Comprobante"
            l.ShowDialog()
            res = l.DialogResult
            If res = DialogResult.Yes Then

                DeshabilitarBotones()

                TextBox9.ReadOnly = True
                TextBox10.ReadOnly = True
                TxtMoneda3.ReadOnly = True
                TextBox8.ReadOnly = True

                cmdGrabar.Text = "&Grabar"
            End If
            l.Dispose()

        End If
    End Sub
    Private Sub Grabar()
        Dim i As Integer
        Dim var10 As Decimal
        Dim TXT1 As New TxtMoneda.TxtMoneda
        If detEntrega.Rows.Count = 0 Then
            Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
        Else
            If RTrim(TextBox32.Text) = "" Then
                Mensaje("Ingrese un Vehiculo")
                TextBox32.Focus()
            ElseIf RTrim(TextBox33.Text) = "" Then
                Mensaje("Ingrese un Chofer")
                TextBox33.Focus()
            Else
                If sentFuncion.Validar_NumCodigo("NUMREMISION", "VENTASENTREGA", "NUMREMISION = '" & LiteralSql(TextBox29.Text.Trim) & "' " & _
                                   " AND FECHAENTREGA = '" & LiteralSql(TextBox30.Text) & "' and CODSUCURSAL = " & SucCodigo & _
                                   " and CODEMPRESA = ", EmpCodigo) Then
                    Mensaje("El número de Remisión generado ya existe")
                Else
                    Dim Entrega As New ConfirmarEntrega
                    Dim ValorIngresado As Object = 0
                    Entrega.TextBox2.Focus()
                    Entrega.ShowDialog()
                    ValorIngresado = Entrega.TextBox2.Text
                    Entrega.Dispose()

                    If TextBox4.Text <> ValorIngresado Then
                        Mensaje("Verifique el Número de factura, Ingrese correctamente!!")
                        TextBox6.Focus()
                    Else
                        Dim TotalCantEntregada As Decimal = 0

                        Dim detOriginal As System.Data.DataTable = detEntrega.Copy()
                        'DETALLE
                        For i = 0 To detEntrega.Rows.Count - 1
                            Dim codMonedaBase As Long = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "PRIORIDAD", "1", EmpCodigo, True)
                            Dim CodMonedaProd As Long = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODPRODUCTO", detEntrega.Rows(i).Item("CodProducto"), EmpCodigo, True)
                            Dim Factor As Decimal
                            If Not codMonedaBase = CodMonedaProd Then
                                Dim aps As String = Cadenas.Reemplazar(sentFuncion.Descripcion_Tabla("FACTORVENTA", "COTIZACION",
                                        "FECHAMOVIMIENTO = (select max(FECHAMOVIMIENTO) as maximo from COTIZACION where" &
                                        " CODEMPRESA  = " & EmpCodigo & " and CODMONEDA = " & CodMonedaProd & " and FECHAMOVIMIENTO <= '" & LiteralSql(TextBox5.Text) & "')" &
                                        " and CODMONEDA", CodMonedaProd, EmpCodigo, True), ".", ",")
                                Factor = aps
                            Else
                                Factor = 1
                            End If

                            Dim PreCostoPromedio As Decimal = CDec(detEntrega.Rows(i).Item("CostoPromedio"))
                            Dim PreCostoUltimo As Decimal = CDec(detEntrega.Rows(i).Item("CostoUltimo"))
                            PreCostoPromedio = Math.Round(PreCostoPromedio * Factor, 0)
                            PreCostoUltimo = Math.Round(PreCostoUltimo * Factor, 0)
                            detEntrega.Rows(i).Item("CostoPromedio") = PreCostoPromedio
                            detEntrega.Rows(i).Item("CostoUltimo") = PreCostoUltimo

                            'variables de detalleventa y nota credito
                            Dim CantEntrega As Decimal = detEntrega.Rows(i).Item("CantidadEntregada")
                            Dim MontoEntrega As Decimal = detEntregaDetVentas.Rows(i).Item("TotalEntrega")
                            Dim PrecioProducto As Decimal = detEntrega.Rows(i).Item("CantidadAEntregar")

                            var10 = PrecioProducto
                            detEntrega.Rows(i).Item("CantidadEntregada") = var10
                            TotalCantEntregada = TotalCantEntregada + var10

                            Dim sucVar As String = detEntrega.Rows(i).Item("Sucursal")
                            detEntrega.Rows(i).Item("Sucursal") = sentFuncion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", sucVar, EmpCodigo, True)
                        Next
                        'END DETALLE

                        If TotalCantEntregada = 0 Then
                            RestaurarDetalle(detOriginal)
                            Mensaje("No indicó la cantidad entregada, Verifique!!")
                        Else
                            Dim tipoComp As Long
                            tipoComp = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox35.Text, EmpCodigo, True)
                            If Me.cmdGrabar.Text = "&Grabar" Then
                                If Me.sentEntregaMercaderia.insertar(CLng(TextBox1.Text), EmpCodigo, SucCodigo, CInt(TextBox29.Tag), usuCodigo, _
                                TextBox30.Text, detEntrega, IpMaquina, Nuevo, _
                                TextBox29.Text, TextBox31.Text, CLng(Val(TextBox32.Tag)), CLng(Val(TextBox33.Tag)), _
                                RTrim(TextBox6.Text), tipoComp, TextBox38.Tag, TextBox39.Text, TextBox40.Text, _
                                TextBox41.Text, TextBox42.Text, NroTimbrado, nrotimb, "", NroVersion, NroSerie, _
                                Iniciovigencia, SucursalTimbrado, PuntoExpedicion, 1, 1, _
                                1, 1) = 0 Then

                                    RestaurarDetalle(detOriginal)
                                    Mensaje("El registro no se ha grabado, vuelva a intentarlo")
                                    Exit Sub
                                Else
                                    cargarDatos = True
                                    Mensaje("Registro grabado correctamente")

                                    cmdGrabar.Text = ""
                                    ImprimirComprobante()

                                    '************************************************************
                                    '*** GENERAR TRANSFERENCIA AUTOMATICA ***
                                    '************************************************************
                                    GenerarTransferenciaInterna()
                                    '************************************************************
                                    'BORRAR ESTOS CAMPOS EN PANTALLA
                                    TextBox29.Text = "" 'NRO DOCUMENTO
                                    TextBox30.Text = "" 'FECHADESDE
                                    TextBox31.Text = "" 'FECHAHASTA
                                    TextBox32.Text = "" 'CODVEHICULO
                                    TextBox33.Text = "" 'CODCHOFER
                                    Label53.Text = ""
                                    Label54.Text = ""

                                    Label48.Visible = False 'NROCOMPROBANTE
                                    Label49.Visible = False 'FECHADESDE
                                    Label50.Visible = False 'FECHAHASTA
                                    Label51.Visible = False
                                    Label52.Visible = False 'CHOFER

                                    TextBox29.Visible = False 'NROCOMPROBANTE
                                    TextBox30.Visible = False 'FECHADESDE
                                    TextBox31.Visible = False 'FECHAHASTA
                                    TextBox32.Visible = False 'CODVEHICULO
                                    TextBox33.Visible = False 'CODCHOFER
                                End If
                            End If

                            HabilitarBotones()

                            TextBox3.ReadOnly = True
                            TextBox4.ReadOnly = True


                            EntregaTotal()
                            TextBox3.Focus()
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub GenerarTransferenciaInterna()
        'VERIFICAR DETALLE
        For Fila As Integer = 0 To detEntrega.Rows.Count - 1
            'VERIFICAR SUCURSAL
            If detEntrega.Rows(Fila).Item("Sucursal") <> TextBox17.Tag Then
                For X As Integer = 0 To detEntrega.Rows.Count - 1
                    If Not detEntrega.Rows(X).Item("Sucursal") = Val(TextBox17.Tag) Then
                        Dim NumTransferencia As String = ""
                        NumTransferencia = InputBox("Ingrese el número de Transferencia", "Transferencia Automática")

                        Dim verificarCodTR As Boolean = True
                        While verificarCodTR = True
                            'VERIFICAR SI EXISTE UNA TRANSFERENCIA CON ESE CODIGO
                            If sentFuncion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA",
                                         "CODCOMPROBANTE = 72 and CODSUCURSAL = " & detEntrega.Rows(X).Item("Sucursal") &
                                         " and NUMTRANSFERENCIA", NumTransferencia, EmpCodigo, True) > 0 Then
                                NumTransferencia = InputBox("Ingrese un número de transferencia nuevo",
                                                            "Número de Transferencia EXISTENTE")
                                verificarCodTR = True
                            Else
                                verificarCodTR = False
                            End If

                            If NumTransferencia = "" Then
                                NumTransferencia = InputBox("Ingrese el número de Transferencia.", "Falta el Número de Transferencia")
                                verificarCodTR = True
                            End If
                        End While

                        'Hay que ubicar la primera sucursal que no sea la del usuario conectado para asignarle un numero de transferencia
                        codTransferencia = 0
                        codTransferencia = Me.sentEntregaMercaderia.insertarTransferencia(1, 7, usuCodigo, EmpCodigo,
                                                                                          detEntrega.Rows(X).Item("Sucursal"),
                                                                                          CInt(TextBox17.Tag), 72, NumTransferencia,
                                                                                          TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase,
                                                                                          detEntrega, TextBox29.Text, TextBox1.Text, IpMaquina, SucCodigo)
                        If codTransferencia = 0 Then
                            MessageBox.Show("No se generó Transferencia alguna")
                        Else
                            MessageBox.Show("Se ha generado una transferencia interna." & vbCrLf & "Nº: " & NumTransferencia & "")
                            ImprimirTransferencia(NumTransferencia)
                            Exit For
                        End If
                    End If
                Next
                Exit For
            End If
        Next
    End Sub

    Private Sub ImprimirTransferencia(nroTransferencia As String)

        Dim res As DialogResult
        Dim l As New frmMensaje
        l.lblMensaje.Text = "Desea imprimir el Comprobante de Transferencia Nº: " & nroTransferencia & ""
        l.ShowDialog()
        res = l.DialogResult
        If res = DialogResult.Yes Then
            nomImpresora = ""
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(72, IpMaquina, Principal.EmpCodigo, Principal.SucCodigo)
                    Try
                        Do While dr.Read
                            nomImpresora = dr("impresora")
                        Loop
                    Catch ex As Exception

                    Finally
                        dr.Close()
                    End Try
                Catch exe As Exception
                End Try
            End If
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
                l.Dispose()
                Exit Sub
            End If

            PrintReport(nomImpresora)
        End If
        l.Dispose()
    End Sub

    Private Sub PrintReport(ByVal printerName As String)
        Dim pageMargins As CrystalDecisions.Shared.PageMargins
        Dim ImpTrans As New ImpTransferenciaAuto

        pageMargins = ImpTrans.PrintOptions.PageMargins
        pageMargins.bottomMargin = 350
        pageMargins.leftMargin = 350
        pageMargins.rightMargin = 350
        pageMargins.topMargin = 350

        ImpTrans.PrintOptions.ApplyPageMargins(pageMargins)

        ImpTrans.SetDataSource(Me.ImpTransferenciaAuto())
        ImpTrans.PrintOptions.PrinterName = printerName
        ImpTrans.PrintToPrinter(1, False, 0, 0)
        ImpTrans.Close()
        ImpTrans.Dispose()
    End Sub

    ''' <summary>
    ''' Puts back the columns that Grabar rewrites in detEntrega (costs by the rate, quantity,
    ''' branch number to code), so a save that stops can be made again.
    ''' </summary>
    Private Sub RestaurarDetalle(ByVal original As System.Data.DataTable)
        For j As Integer = 0 To original.Rows.Count - 1
            detEntrega.Rows(j).Item("CostoPromedio") = original.Rows(j).Item("CostoPromedio")
            detEntrega.Rows(j).Item("CostoUltimo") = original.Rows(j).Item("CostoUltimo")
            detEntrega.Rows(j).Item("CantidadEntregada") = original.Rows(j).Item("CantidadEntregada")
            detEntrega.Rows(j).Item("Sucursal") = original.Rows(j).Item("Sucursal")
        Next
    End Sub

End Class
End Namespace
