Imports System.Data.SqlClient
Imports Funcion
Imports BD
Imports System.IO
Imports SentVentas
Imports CrystalDecisions.Shared
Imports System.Globalization

Namespace Stock
Partial Public Class VentasMinoristas2015
    Inherits System.Windows.Forms.Form

    Private Sub CodigoBarra()

        Dim CodigoBarra1 As String
        CodigoBarra1 = TextBox9.Text
        Dim Producto As String
        Producto = CodigoBarra1.Substring(1, 6)
        Dim CadenaPeso As String
        Dim CadenaDecimal As String
        Dim PesoDecimal As Decimal
        Dim verificar As String
        verificar = funcion.Descripcion_Tabla("PESABLE", "PRODUCTOS", "CODIGOORIGINAL", Producto, EmpCodigo)
        If verificar = 1 Then
            CadenaPeso = CodigoBarra1.Substring(7, 3)
            CadenaDecimal = CodigoBarra1.Substring(10, 2) + "0"
            PesoDecimal = CadenaPeso + "," + CadenaDecimal
            TextBox9.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODIGOORIGINAL", Producto, EmpCodigo)
            TextBox9_Validated(Nothing, Nothing)
            If TextBox9.Text.Equals("") Then
                limpiarDetalle()
                TextBox9.Focus()
                Exit Sub
            Else
                Dim SqlFamilia As String = " SELECT CODFAMILIA FROM FAMILIA WHERE NUMFAMILIA = '6' OR NUMFAMILIA = '7' "
                Dim SqlCodMedida As String = " SELECT CODMEDIDA FROM UNIDADMEDIDA WHERE NUMMEDIDA = '02' "
                Dim Control As String = funcion.Descripcion_Tabla("CODIGOORIGINAL", "PRODUCTOS", " ESTADO = 0 AND PRODUCTOACTIVO = 1 AND CODMEDIDA = (" + SqlCodMedida + ") AND PESOMAXIMO > 0 " + " AND CODFAMILIA IN ((" + SqlFamilia + "))" + " AND CODIGOORIGINAL", Producto, EmpCodigo)
                If Not Control = "0" Then
                    If TextBox9.Text.Substring(0, 1).Equals("A") Then
                        TxtMoneda33.TextoSQL(PesoDecimal)
                        MostrarEnvase()
                    Else
                        If EstadoDetalle = 2 Then
                            dtEnvase.DefaultView.RowFilter = "Lin = " + Me.Linea.ToString + " and CodProducto = " & TextBox9.Tag
                        Else
                            dtEnvase.DefaultView.RowFilter = "Lin = " + (detVentas.Rows.Count + 1).ToString + " and CodProducto = " & TextBox9.Tag
                        End If
                        TxtMoneda33.TextoSQL(0)
                        TxtMoneda3.TextoSQL(PesoDecimal)
                        TxtMoneda3_Validated(Nothing, Nothing)
                        If CType(TxtMoneda3, TextBox).Text.Equals("") Then
                            limpiarDetalle()
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    End If
                Else
                    TxtMoneda33.TextoSQL(PesoDecimal)
                    TxtMoneda3.TextoSQL(PesoDecimal)
                    TxtMoneda3_Validated(Nothing, Nothing)
                    If CType(TxtMoneda3, TextBox).Text.Equals("") Then
                        limpiarDetalle()
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If

            End If
        End If

        Dim PesoMinimo As Decimal
        Dim PesoMaximo As Decimal
        Dim PesoActual As Decimal

        Try
            PesoMinimo = funcion.Descripcion_Tabla("''), (PESOMINIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
            PesoMaximo = funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
            PesoActual = CType(TxtMoneda3, TextBox).Text
            If PesoMinimo > 0 Or PesoMaximo > 0 Then
                If Not (PesoActual >= PesoMinimo And (PesoMaximo = 0 Or PesoActual <= PesoMaximo)) Then
                    MsgBox("El peso promedio no está dentro del márgen especificado", MsgBoxStyle.Critical, "Ventas")
                    limpiarDetalle()
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If
        Catch ex As Exception
        End Try
        If MODIFICAPRECIO = 0 Then
            If Not IsNumeric(CType(TxtMoneda4, TextBox).Text) Then
                Mensaje("Producto no tiene precio", WinPopup1)
                TextBox9.Focus()
            Else
                If CDec(CType(TxtMoneda4, TextBox).Text) <= 0 Then
                    Mensaje("Producto no tiene precio", WinPopup1)
                    TextBox9.Focus()
                Else
                    agregarDetalle()
                    TextBox9.Focus()
                End If
            End If
        Else

            If Not IsNumeric(CType(TxtMoneda4, TextBox).Text) Then
                CType(TxtMoneda4, TextBox).Focus()
            Else
                If CDec(CType(TxtMoneda4, TextBox).Text) <= 0 Then
                    CType(TxtMoneda4, TextBox).Focus()
                Else

                    agregarDetalle()
                    TextBox9.Focus()
                End If
            End If

        End If

    End Sub

    Private Sub Imprimir()
        If nomImpresora = "" Then
            Mensaje("Comprobante no impreso", WinPopup1)
            Exit Sub
        End If
        If TextBox3.Text = "AUI" Then
            Imprimir_Ticket()
            Exit Sub
        End If

        Dim tipoEmite As Integer = 0
        If (TextBox3.Tag = RANGOTICKET) Then
            If (dtEnvase.Rows.Count = 0) Then
                reporte = New Reportes.impBoletaVenta
                reporte.SetDataSource(informe.ImpBoletaVenta(TextBox1.Text, canDecimales, Label63.Text, True))
            Else
                reporte = New Reportes.impBoletaVenta
                reporte.SetDataSource(informe.ImpBoletaMinorista(TextBox1.Text, canDecimales, Label63.Text, True))
            End If

        Else
            If RadioButton1.Checked = True Then
                tipoEmite = 0  'vendedor
            Else
                tipoEmite = 1 'delivery
            End If
            If (dtEnvase.Rows.Count = 0) Then
                reporte = New Reportes.impFacturaVenta
                reporte.SetDataSource(informe.ImpFacturaVenta(TextBox1.Text, canDecimales, Label63.Text, True, TxtMoneda39.Text, tipoEmite, codSucursalPertenece, IpMaquina))
            Else
                reporte = New Reportes.impFacturaMinorista
                reporte.SetDataSource(informe.ImpFacturaVentaMinorista(TextBox1.Text, canDecimales, Label63.Text, True, TxtMoneda34.Text, TxtMoneda39.Text, tipoEmite, codSucursalPertenece, IpMaquina))
            End If
        End If


        reporte.PrintOptions.PrinterName = nomImpresora
        Mensaje("Imprimiendo comprobante", WinPopup1)
        If predeterminado = 0 Then
            Dim margins As New PageMargins
            margins.bottomMargin = b
            margins.leftMargin = l
            margins.rightMargin = r
            margins.topMargin = t
            reporte.PrintOptions.ApplyPageMargins(margins)
        End If
        reporte.PrintToPrinter(1, False, 0, 0)
        reporte.Close()
        reporte.Dispose()
    End Sub


#Region "TIMER"

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.Text = "Ventas Salón - " & Now()
    End Sub

#End Region


    Private Sub EliminarDetalleLimite()

        Linea = dgDetalle(detVentas.Rows.Count - 1, 0)
        dgDetalle.Select(detVentas.Rows.Count - 1)
        CargarLinea()
        If Not Linea = 0 Then
            Dim cont As Integer = Linea - 1
            Linea = 0

            Try
                If EstadoDetalle = 2 Then
                    dtEnvase.DefaultView.RowFilter = "Lin = " + (cont + 1).ToString + " and CodProducto = " & TextBox9.Tag

                    For i As Integer = 0 To dtEnvase.DefaultView.Count - 1
                        dtEnvase.DefaultView.Delete(0)
                    Next

                End If
                detVentas.Rows(cont).Delete()
            Catch ex As Exception
                MsgBox(ex.ToString)
                Mensaje("Seleccione una linea!", WinPopup1)
            End Try

            Dim codigo, code As String
            For cont = 0 To detVentas.Rows.Count - 1
                codigo = detVentas.Rows(cont).Item("Lin")
                code = cont + 1
                For i As Integer = 0 To dtEnvase.Rows.Count - 1
                    If dtEnvase.Rows(i).Item("Lin") = codigo Then
                        dtEnvase.Rows(i).Item("Lin") = code
                    End If
                Next
                detVentas.Rows(cont).Item("Lin") = code
            Next
            EstadoDetalle = 0
            MakeTotales()
            If detVentas.Rows.Count = 0 Then
                TextBox6.Enabled = True
            Else
                TextBox6.Enabled = False
            End If
            agregarNuevoDetalle()
        End If

        If (detVentas.Rows.Count <> 0) Then
            dgDetalle.DataSource = detVentas
            Dim oCell As New DataGridCell(detVentas.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = oCell
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        ResumenEnvase()
        TextBox9.Focus()

    End Sub

    Private Sub Imprimir_Ticket()

        While nomImpresora = ""
            Mensaje("No ha seleccionado una impresora", WinPopup1)
            If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " + codSucursalPertenece.ToString + " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina2, EmpCodigo)

                Dim pr As New System.Drawing.Printing.PrintDocument
                pr.PrinterSettings.PrinterName = nomImpresora
                If Not pr.PrinterSettings.IsValid Then
                    Mensaje("La impresora especificada no es válida", WinPopup1)
                    nomImpresora = ""
                End If
                pr.Dispose()
            Else
                Exit While
            End If
        End While

        If nomImpresora = "" Then
            Mensaje("Comprobante no impreso", WinPopup1)
            Exit Sub
        End If
        If RadioButton2.Checked Then
            Dim i As Integer = 1
            While i <= 2
                If TextBox3.Text = "AUI" Then
                    Dim nomCobrador As String = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)
                    puerto = puertoTicket
                    informe.ImprimirTiketTmu(nomImpresora, Val(TextBox1.Text), SucCodigo, nomCobrador, canDecimales, EmpCodigo, UsuCodigo, TxtMoneda27.TxtMonedaBase, TxtMoneda25.TxtMonedaBase, puerto, TxtMoneda34.Text, NroTimbrado, FechaValidez, FechaValidezInicio, "")

                End If
                i = i + 1
            End While

        Else
            If TextBox3.Text = "AUI" Then
                Dim nomCobrador As String = funcion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", NumCobrador, EmpCodigo)
                puerto = puertoTicket
                informe.ImprimirTiketTmu(nomImpresora, Val(TextBox1.Text), SucCodigo, nomCobrador, canDecimales, EmpCodigo, UsuCodigo, TxtMoneda27.TxtMonedaBase, TxtMoneda25.TxtMonedaBase, puerto, TxtMoneda34.Text, NroTimbrado, FechaValidez, FechaValidezInicio, "")
            End If

            Mensaje("Imprimiendo comprobante", WinPopup1)
        End If



    End Sub


    Private Sub MakeTableTicket()
        dtTicket = New DataTable("detTicket")
        Dim cod As New DataColumn("Lin", Type.GetType("System.Int64"))
        Dim ticke As New DataColumn("Ticket", Type.GetType("System.String"))
        Dim Producto As New DataColumn("CodigoOriginal", Type.GetType("System.String"))
        Dim Fech As New DataColumn("Fecha", Type.GetType("System.String"))
        Dim hor As New DataColumn("Hora", Type.GetType("System.String"))
        Dim Vend As New DataColumn("Vendedor", Type.GetType("System.String"))
        Dim Can As New DataColumn("Cantidad", Type.GetType("System.String"))
        Dim Prec As New DataColumn("Precio", Type.GetType("System.String"))
        Dim Impo As New DataColumn("Importe", Type.GetType("System.String"))
        Dim Suc As New DataColumn("SucPertenece", Type.GetType("System.String"))

        dtTicket.Columns.Add(cod)
        dtTicket.Columns.Add(ticke)
        dtTicket.Columns.Add(Producto)
        dtTicket.Columns.Add(Can)
        dtTicket.Columns.Add(Vend)
        dtTicket.Columns.Add(Fech)
        dtTicket.Columns.Add(hor)
        dtTicket.Columns.Add(Prec)
        dtTicket.Columns.Add(Impo)
        dtTicket.Columns.Add(Suc)

    End Sub


    Private Sub cmdImportacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportacion.Click
        Try
            RecorrerDir(DirOrigen, codSucursalPertenece)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ha ocurrido un error al intentar leer los archivos!")
        End Try
        CodTicket = 0
        Try
            If (CheckBox3.Checked) Then
                Buscar_Tabla("VENTASBALANZA VB", "(SELECT DESPRODUCTO FROM PRODUCTOS WHERE CODIGOORIGINAL = VB.CODIGOPRODUCTO)", "CODTICKET", "NUMTICKET", "Buscar Ventas de la Balanza", " VB.CODSUCURSALPERTENECE = " + codSucursalPertenece.ToString + " AND " _
                + " VB.ESTADO = 0 AND FECHA >= '" + DateAdd(DateInterval.Day, -2, CDate(Fecha1.FechaCadena)).ToString("yyyyMMdd", CultureInfo.InvariantCulture) + "' AND FECHA < '" + DateAdd(DateInterval.Day, 1, CDate(Fecha1.FechaCadena)).ToString("yyyyMMdd", CultureInfo.InvariantCulture) + "' " _
                + " AND CODEMPRESA =", "", "", "CONVERT(VARCHAR(10),FECHA, 103)", "Fecha", "CONVERT(VARCHAR(5),HORA , 108)", "Hora", "", "", "", "", "", "", 0, "100")
            Else
                Buscar_Tabla("VENTASBALANZA VB", "(SELECT DESPRODUCTO FROM PRODUCTOS WHERE CODIGOORIGINAL = VB.CODIGOPRODUCTO)", "CODTICKET", "NUMTICKET", "Buscar Ventas de la Balanza", " VB.CODSUCURSALPERTENECE = " + codSucursalPertenece.ToString + " AND " _
                  + " VB.ESTADO = 0 AND CONVERT(VARCHAR(10),FECHA, 103) = '" + Fecha1.Text + "' " _
                  + " AND CODEMPRESA =", "", "", "CONVERT(VARCHAR(10),FECHA, 103)", "Fecha", "CONVERT(VARCHAR(5),HORA , 108)", "Hora", "", "", "", "", "", "", 0, "100")
            End If

            If CDbl(Campo_clave_tablas) <> 0 Then
                CodTicket = CInt(Campo_clave_tablas)
                Label51.Text = "Ticket Nro: " + Campo_numero_tablas
                Label51.Visible = True
                CargarDetalle2(Campo_numero_tablas, Campo1_clave, Campo2_clave)
                Dim Cod As String = funcion.Descripcion_Tabla("CODVENDEDOR", "VENTASBALANZA", "CODTICKET", Campo_clave_tablas, EmpCodigo)
                If Cod.Length = 1 Then
                    Cod = "0" + Cod
                End If
                TextBox7.Text = Cod
                TextBox7.Tag = funcion.Descripcion_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", Cod, EmpCodigo)
                Label29.Text = funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo)
            End If
            TextBox9.Focus()
            ControlLista()
        Catch ex As Exception
            Label51.Visible = False
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ha ocurrido un error al intentar leer los archivos!")
        End Try
    End Sub

    Public Sub RecorrerDir(ByVal dirDestino As String, ByVal CodSucPertenece As String)
        dtTicket.Rows.Clear()
        Dim Directorio As String = dirDestino
        Dim NumTick As String
        Dim codProducto As String
        Dim Cantidad As String
        Dim Precio As String
        Dim Importe As String
        Dim CodFecha As String
        Dim CodHora As String
        Dim codVendedor As String
        Dim [CInt] As Integer

        For Each s As String In System.IO.Directory.GetFiles(Directorio)
            Try
                Dim nroCaja As String = s
                Try
                    Dim linAffected As Long = 0
                    Dim objReader As New StreamReader(If(nroCaja, ""))
                    Dim registro As String = ""
                    Dim nroLinea As Integer = 0
                    Dim columnas As New ArrayList
                    Try
                    Do
                        registro = objReader.ReadLine()
                        If Not registro Is Nothing Then
                            columnas.Add(registro)
                            Dim linea1 As String = ""
                            linea1 = columnas(nroLinea)
                            nroLinea = nroLinea + 1
                            NumTick = Mid(linea1, 40, 4)
                            If Not Long.TryParse(NumTick, NumberStyles.AllowLeadingWhite Or NumberStyles.AllowTrailingWhite, CultureInfo.InvariantCulture, Nothing) Then
                                Throw New FormatException("Número de ticket inválido: " + NumTick)
                            End If
                            'Fecha
                            CodFecha = Mid(linea1, 23, 6)
                            CodFecha = Mid(CodFecha, 1, 2) + "/" + Mid(CodFecha, 3, 2) + "/" + Mid(CodFecha, 5, 2)
                            CodFecha = CDate(CodFecha)
                            'Hora
                            CodHora = Mid(linea1, 29, 2) + ":" + Mid(linea1, 31, 2)
                            CodHora = CDate(CodHora).ToString("HH:mm", CultureInfo.InvariantCulture)
                            'Codigo Original
                            codProducto = "0" + Mid(linea1, 1, 5)
                            Dim BUsTicket As Double = funcion.Descripcion_Tabla("NUMTICKET", "VENTASBALANZA", "FECHA = '" + CodFecha + "' AND CONVERT(VARCHAR(5),HORA,108) = '" + CodHora + "' AND CODSUCURSALPERTENECE = " + CodSucPertenece + " AND NUMTICKET", NumTick, EmpCodigo)
                            'Precio
                            If BUsTicket = 0 Then
                                Cantidad = Mid(linea1, 6, 4) + "." + Mid(linea1, 10, 1)
                                Precio = Mid(linea1, 11, 6)
                                Importe = Mid(linea1, 17, 6)
                                CodHora = CDate(CodHora)
                                'Codigo Vendedor
                                codVendedor = Mid(linea1, 33, 5)
                                [CInt] = codVendedor
                                Dim dr As DataRow
                                Dim ret As Integer = dtTicket.Rows.Count + 1
                                dr = dtTicket.NewRow
                                dr("Lin") = ret
                                dtTicket.Rows.Add(dr)
                                dtTicket.Rows(ret - 1)("Ticket") = NumTick
                                dtTicket.Rows(ret - 1)("CodigoOriginal") = codProducto
                                dtTicket.Rows(ret - 1)("Fecha") = CodFecha
                                dtTicket.Rows(ret - 1)("Hora") = CodHora
                                dtTicket.Rows(ret - 1)("Vendedor") = [CInt]
                                dtTicket.Rows(ret - 1)("Cantidad") = Cantidad
                                dtTicket.Rows(ret - 1)("Precio") = Precio
                                dtTicket.Rows(ret - 1)("Importe") = Importe
                                dtTicket.Rows(ret - 1)("SucPertenece") = CodSucPertenece
                            Else
                                linAffected = 1
                                Exit Do
                            End If

                        End If
                    Loop Until registro Is Nothing
                    Finally
                        objReader.Close()
                    End Try
                    If dtTicket.Rows.Count > 0 Then
                        linAffected = sentVentas.InsertarDeBalanza(dtTicket, UsuCodigo, EmpCodigo)
                    End If

                    dtTicket.Rows.Clear()
                    nroLinea = 0
                    If linAffected = 1 Then
                        File.Delete(nroCaja)
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Ha ocurrido un error al intentar leer los archivos!")
                End Try
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Ha ocurrido un error al intentar leer los archivos!")
            End Try
        Next
    End Sub
End Class
End Namespace
