Imports CrystalDecisions.Shared
Imports Funcion
Imports BD

Namespace Stock
Partial Public Class VentasMinoristas2
    Inherits System.Windows.Forms.Form

    Private Sub cmdCancelarEnvase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelarEnvase.Click
        Panel3.Visible = False
        HabilitarPaneles()
        If EstadoDetalle = 0 Then
            dtEnvase.DefaultView.RowFilter = "Lin = " & detVentas.Rows.Count + 1 & " and CodProducto = " & TextBox13.Tag
            Dim i As Integer
            For i = 0 To dtEnvase.DefaultView.Count - 1
                dtEnvase.DefaultView.Delete(0)
            Next
            ResumenEnvase()
        End If
        limpiarDetalle()
        TextBox9.Focus()
    End Sub
    Private Sub VolcarEnvase2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VolcarEnvase2.Click
        If TextBox1.Text = "" Then

            AgregarEnvase()

        End If

    End Sub

    Private Sub BorrarEnvase2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarEnvase2.Click

        If TextBox1.Text = "" Then

            EliminarEnvase()

        End If
    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged

        MostrarDatagridEnvase()

    End Sub

    Private Sub dgEnvase_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgEnvase.MouseUp
        Try
            Linea_9 = dgEnvase.CurrentCell.RowNumber
            dgEnvase.Select(Linea_9)
            CargarLineaEnvase()


        Catch ex As Exception

        Finally
        End Try
    End Sub

    Private Sub CodigoBarra()
        Dim codigo As String = TextBox9.Text
        Dim CodBarra As String = codigo.Substring(1, 6)
        Dim CantGr1 As String = codigo.Substring(7, 3)
        Dim CantGr2 As String = codigo.Substring(10, 2) & "0"
        Dim CantGr As Decimal = CantGr1 & "," & CantGr2

        TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODIGOORIGINAL", CodBarra, EmpCodigo)


        TextBox9_Validated(Nothing, Nothing)
        If TextBox9.Text.Equals("") Then
            limpiarDetalle()
            TextBox9.Focus()
            Exit Sub
        End If

        TxtMoneda33.TextoSQL(CantGr)
        TxtMoneda3.TextoSQL(CantGr)

        TxtMoneda3_Validated(Nothing, Nothing)
        If TxtMoneda3.Text.Equals("") Then
            limpiarDetalle()
            TextBox9.Focus()
            Exit Sub
        End If

        Try
            Dim PesoMin, PesoMax, Peso As Decimal
            PesoMin = funcion.Descripcion_Tabla("''), (PESOMINIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
            PesoMax = funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
            Peso = TxtMoneda3.Text
            If PesoMin > 0 Or PesoMax > 0 Then
                If (Peso < PesoMin Or (PesoMax > 0 And Peso > PesoMax)) Then
                    MsgBox("El peso promedio no está dentro del márgen especificado", MsgBoxStyle.Critical, "Ventas")
                    limpiarDetalle()
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If
        Catch ex As Exception

        End Try

        If MODIFICAPRECIO = 0 Then
            If Not IsNumeric(TxtMoneda4.Text) Then
                Mensaje("Producto no tiene precio", WinPopup1)
                TextBox9.Focus()
                Exit Sub
            ElseIf CDec(TxtMoneda4.Text) <= 0 Then
                Mensaje("Producto no tiene precio", WinPopup1)
                TextBox9.Focus()
                Exit Sub
            Else
                agregarDetalle()
                TextBox9.Focus()
            End If
        Else
            If Not IsNumeric(TxtMoneda4.Text) Then
                TxtMoneda4.Focus()
                Exit Sub
            ElseIf CDec(TxtMoneda4.Text) <= 0 Then
                TxtMoneda4.Focus()
                Exit Sub
            Else
                agregarDetalle()
                TextBox9.Focus()
            End If
        End If

        If CONTROLLIMITE = 1 And RadioButton2.Checked Then
            Try
                If CDec(TxtMoneda39.Text) < 0 Then


                    If UsuNivel = 1 Then
                        If MsgBox("El Cliente ha superado el Límite de Crédito establecido" & vbNewLine & " ¿Desea Continuar? ", 4 + 16, "Venta") = 6 Then
                            Mensaje("Limite de credito excedido...", WinPopup1)
                            Exit Sub
                        Else
                            EliminarDetalleLimite()
                            Exit Sub
                        End If
                    Else
                        If MsgBox("El Cliente ha superado el Límite de Crédito establecido" & vbNewLine & "La linea se eliminara del detalle...", 16 + 256, "Venta") = 1 Then
                            EliminarDetalleLimite()
                            Exit Sub
                        End If
                    End If
                End If
            Catch ex As Exception

            End Try

        End If


    End Sub

    Private Sub Imprimir()

        If nomImpresora = "" Then
            Mensaje("Comprobante no impreso", WinPopup1)
            Exit Sub
        End If
        Dim tipoPrecio As Integer = 0

        If TextBox3.Text = "AUI" Then
            Imprimir_Ticket()
            Exit Sub
        ElseIf TextBox3.Tag = RANGOTICKET Then
            reporte = New Reportes.impBoletaVenta

            reporte.SetDataSource(informe.ImpBoletaVenta(TextBox1.Text, canDecimales, Label63.Text, True))

        Else

            If RadioButton1.Checked = True Then
                tipoPrecio = 0
            Else
                tipoPrecio = 1
            End If
            If dtEnvase.Rows.Count = 0 Then 'NO HAY ENVASE
                reporte = New Reportes.impFacturaVenta
                reporte.SetDataSource(informe.ImpFacturaVenta(TextBox1.Text, canDecimales, Label63.Text, True, TxtMoneda39.Text, tipoPrecio, codSucursalPertenece, IpMaquina))
            Else
                reporte = New Reportes.impFacturaMinorista

                reporte.SetDataSource(informe.ImpFacturaVentaMinorista(TextBox1.Text, canDecimales, Label63.Text, True, TxtMoneda34.Text, TxtMoneda39.Text, tipoPrecio, codSucursalPertenece, IpMaquina))
            End If

        End If
        reporte.PrintOptions.PrinterName = nomImpresora
        Mensaje("Imprimiendo comprobante", WinPopup1)

        If predeterminado = 0 Then
            Dim define_margenes As PageMargins = New PageMargins(l, t, r, b)
            reporte.PrintOptions.ApplyPageMargins(define_margenes)
        End If
        reporte.PrintToPrinter(1, False, 0, 0)
        reporte.Close()
        reporte.Dispose()

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.Text = "Ventas Salón - " & Now
    End Sub



    Private Sub EliminarDetalleLimite()
        Me.Linea = dgDetalle.Item(detVentas.Rows.Count - 1, 0)

        dgDetalle.Select(detVentas.Rows.Count - 1)

        CargarLinea()

        If Me.Linea <> 0 Then
            Dim LineaEliminar As Integer = Me.Linea - 1
            Me.Linea = 0
            Dim i As Integer

            Try
                If EstadoDetalle = 2 Then
                    dtEnvase.DefaultView.RowFilter = "Lin = " & LineaEliminar + 1 & " and CodProducto = " & TextBox9.Tag

                    For i = 0 To dtEnvase.DefaultView.Count - 1
                        dtEnvase.DefaultView.Delete(0)
                    Next
                End If

                detVentas.Rows(LineaEliminar).Delete()

            Catch ex As Exception
                MsgBox(ex.ToString)
                Mensaje("Seleccione una linea!", WinPopup1)
            End Try

            For LineaEliminar = 0 To detVentas.Rows.Count - 1
                Dim linOriginal As String = detVentas.Rows(LineaEliminar)("Lin")
                Dim linNueva As String = LineaEliminar + 1
                For i = 0 To dtEnvase.Rows.Count - 1
                    If dtEnvase.Rows(i)("Lin") = linOriginal Then
                        dtEnvase.Rows(i)("Lin") = linNueva
                    End If
                Next
                detVentas.Rows(LineaEliminar)("Lin") = linNueva

            Next
            EstadoDetalle = 0

            MakeTotales()

            If detVentas.Rows.Count = 0 Then TextBox6.Enabled = True Else TextBox6.Enabled = False

            agregarNuevoDetalle()

        End If

        If detVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = detVentas
            Dim celda_actual As DataGridCell = New DataGridCell(detVentas.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = celda_actual
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If

        ResumenEnvase()
        TextBox9.Focus()
    End Sub
    Private Sub Imprimir_Ticket()

        Do While nomImpresora = ""
            Mensaje("No ha seleccionado una impresora", WinPopup1)
            If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina2, EmpCodigo)
                Dim oImpresora As New System.Drawing.Printing.PrintDocument
                oImpresora.PrinterSettings.PrinterName = nomImpresora
                If oImpresora.PrinterSettings.IsValid Then
                Else
                    Mensaje("La impresora especificada no es válida", WinPopup1)
                    nomImpresora = ""
                End If
                oImpresora.Dispose()
            Else
                Exit Do
            End If
        Loop


        If nomImpresora = "" Then
            Mensaje("Comprobante no impreso", WinPopup1)
            Exit Sub
        End If


        If RadioButton2.Checked = True Then
            For i As Integer = 1 To 2

                If TextBox3.Text = "AUI" Then
                    Dim Cobrador As String = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)
                    puerto = puertoTicket 'puerto usado por bema II
                    informe.ImprimirTiketTmu(nomImpresora, Val(TextBox1.Text), SucCodigo, Cobrador, canDecimales, EmpCodigo, UsuCodigo, TxtMoneda27.Text, TxtMoneda25.Text, puerto, TxtMoneda34.Text, NroTimbrado, FechaValidez, FechaValidezInicio, "")
                End If
            Next
        Else
            If TextBox3.Text = "AUI" Then
                Dim Cobrador As String = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)
                puerto = puertoTicket 'puerto usado por bema II
                informe.ImprimirTiketTmu(nomImpresora, Val(TextBox1.Text), SucCodigo, Cobrador, canDecimales, EmpCodigo, UsuCodigo, TxtMoneda27.Text, TxtMoneda25.Text, puerto, TxtMoneda34.Text, NroTimbrado, FechaValidez, FechaValidezInicio, "")
            End If
            Mensaje("Imprimiendo comprobante", WinPopup1)
        End If

    End Sub

    Private Sub MakeTableTicket()
        dtTicket = New DataTable("detTicket")

        Dim Lin As New DataColumn("Lin", Type.GetType("System.Int64"))
        Dim Ticket As New DataColumn("Ticket", Type.GetType("System.String"))
        Dim CodigoOriginal As New DataColumn("CodigoOriginal", Type.GetType("System.String"))
        Dim Fecha As New DataColumn("Fecha", Type.GetType("System.String"))
        Dim Hora As New DataColumn("Hora", Type.GetType("System.String"))
        Dim Vendedor As New DataColumn("Vendedor", Type.GetType("System.String"))
        Dim Cantidad As New DataColumn("Cantidad", Type.GetType("System.String"))
        Dim Precio As New DataColumn("Precio", Type.GetType("System.String"))
        Dim Importe As New DataColumn("Importe", Type.GetType("System.String"))
        Dim SucPertenece As New DataColumn("SucPertenece", Type.GetType("System.String"))


        dtTicket.Columns.Add(Lin)
        dtTicket.Columns.Add(Ticket)
        dtTicket.Columns.Add(CodigoOriginal)
        dtTicket.Columns.Add(Cantidad)
        dtTicket.Columns.Add(Vendedor)
        dtTicket.Columns.Add(Fecha)
        dtTicket.Columns.Add(Hora)
        dtTicket.Columns.Add(Precio)
        dtTicket.Columns.Add(Importe)
        dtTicket.Columns.Add(SucPertenece)


    End Sub


    Private Sub cmdImportacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportacion.Click

        Try
            RecorrerDir(DirOrigen, codSucursalPertenece)
        Catch ex As Exception
            MsgBox(ex.Message, 16, "Ha ocurrido un error al intentar leer los archivos!")
        End Try

        CodTicket = 0

        Try
            Buscar_Tabla("VENTASBALANZA VB", "(SELECT DESPRODUCTO FROM PRODUCTOS WHERE CODIGOORIGINAL = VB.CODIGOPRODUCTO)", "CODTICKET", "NUMTICKET", "Buscar Ventas de la Balanza", "VB.ESTADO = 0 AND CONVERT(VARCHAR(10),FECHA, 103) = '" & Fecha1.Text & "' " _
                                & " AND CODEMPRESA =", "", "", "CONVERT(VARCHAR(10),FECHA, 103)", "Fecha", "CONVERT(VARCHAR(5),HORA , 108)", "Hora", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                CodTicket = CInt(Campo_clave_tablas)
                Me.Label51.Text = "Ticket Nro: " & Campo_numero_tablas
                Me.Label51.Visible = True
                CargarDetalle2(Campo_numero_tablas, Campo1_clave, Campo2_clave)
                Dim VendedorNum As String = funcion.Descripcion_Tabla("CODVENDEDOR", "VENTASBALANZA", "CODTICKET", Campo_clave_tablas, EmpCodigo)
                If VendedorNum.Length = 1 Then
                    VendedorNum = "0" & VendedorNum
                End If


                Me.TextBox7.Text = VendedorNum
                Me.TextBox7.Tag = funcion.Descripcion_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", VendedorNum, EmpCodigo)
                Me.Label29.Text = funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", Me.TextBox7.Tag, EmpCodigo)

            End If
            TextBox9.Focus()
        Catch ex As Exception
            Me.Label51.Visible = False
            MsgBox(ex.Message, 16, "Ha ocurrido un error al intentar leer los archivos!")
        End Try
    End Sub
    Public Sub RecorrerDir(dirDestino As String, CodSucPertenece As String)
        dtTicket.Rows.Clear()
        Dim archive As String = dirDestino
        Dim preciocosto As String
        Dim Lin As Integer

        Dim codVendedor As Integer

        For Each archive In System.IO.Directory.GetFiles(archive)
            Try
                Dim _archivo As String = archive 'Ruta de donde se encuentra el archivo
                Try
                    Dim DirDes As String = _archivo
                    If DirDes Is Nothing Then
                        DirDes = ""
                    End If

                    If DirDes Is Nothing Then
                        DirDes = ""
                    End If

                    Dim File As New System.IO.StreamReader(DirDes)
                    Dim C As String = ""
                    '' Abrimos el archivo para leerlo
                    Dim VarX As Integer = 0
                    Dim ArrayList As New ArrayList()
                    Dim Ticket, Fech, Hor, CodigoBarra, cantidad, Precio, Importe As String
                    Ticket = ""
                    Fech = ""
                    Hor = ""
                    CodigoBarra = ""
                    cantidad = ""
                    Precio = ""
                    Importe = ""
                    Lin = 0
                    codVendedor = 0
                    Try
                    Do
                        C = File.ReadLine
                        If Not C Is Nothing Then
                            ArrayList.Add(C)
                            Dim CadenaX As String = ""
                            CadenaX = ArrayList.Item(VarX)
                            VarX = VarX + 1
                            Ticket = Mid(CadenaX, 40, 4)
                            Fech = Mid(CadenaX, 23, 6)
                            Fech = Mid(Fech, 1, 2) & "/" & Mid(Fech, 3, 2) & "/" & Mid(Fech, 5, 2)
                            Fech = CDate(Fech)
                            Hor = CDate(Mid(CadenaX, 29, 2) & ":" & Mid(CadenaX, 31, 2)).ToString("HH:mm", System.Globalization.CultureInfo.InvariantCulture)
                            CodigoBarra = "0" & Mid(CadenaX, 1, 5)
                            If funcion.Descripcion_Tabla("NUMTICKET", "VENTASBALANZA", "FECHA = '" & Fech & "' AND CONVERT(VARCHAR(5),HORA,108) = '" & Hor & "' AND CODSUCURSALPERTENECE = " & CodSucPertenece & " AND NUMTICKET", Ticket, EmpCodigo) = 0 Then

                                cantidad = Mid(CadenaX, 6, 4) & "." & Mid(CadenaX, 10, 1)
                                Precio = Mid(CadenaX, 11, 6)
                                Importe = Mid(CadenaX, 17, 6)
                                Hor = CDate(Hor)
                                preciocosto = Mid(CadenaX, 33, 5)

                                codVendedor = CInt(preciocosto)
                                'insertar 
                                Lin = dtTicket.Rows.Count + 1
                                Dim dr As DataRow
                                dr = dtTicket.NewRow()
                                dr("Lin") = Lin
                                dtTicket.Rows.Add(dr)

                                dtTicket.Rows(Lin - 1)("Ticket") = Ticket
                                dtTicket.Rows(Lin - 1)("CodigoOriginal") = CodigoBarra
                                dtTicket.Rows(Lin - 1)("Fecha") = Fech
                                dtTicket.Rows(Lin - 1)("Hora") = Hor
                                dtTicket.Rows(Lin - 1)("Vendedor") = codVendedor
                                dtTicket.Rows(Lin - 1)("Cantidad") = cantidad
                                dtTicket.Rows(Lin - 1)("Precio") = Precio
                                dtTicket.Rows(Lin - 1)("Importe") = Importe
                                dtTicket.Rows(Lin - 1)("SucPertenece") = CodSucPertenece
                            Else
                                Exit Do
                            End If
                        End If
                    Loop Until C Is Nothing
                    Finally
                    File.Close()
                    End Try
                    'dtTicket tiene todas las lineas del archivo lista, pasar a la tabla general

                    If dtTicket.Rows.Count > 0 Then
                        sentVentas.InsertarDeBalanza(dtTicket, UsuCodigo, EmpCodigo)
                    End If
                    dtTicket.Rows.Clear()
                    VarX = 0
                    System.IO.File.Delete(_archivo)
                Catch ex As Exception
                    MsgBox(ex.Message, 16, "Ha ocurrido un error al intentar leer los archivos!")
                End Try

            Catch e As Exception
                MsgBox(e.Message, 16, "Ha ocurrido un error al intentar leer los archivos!")
            End Try
        Next
    End Sub

End Class
End Namespace
