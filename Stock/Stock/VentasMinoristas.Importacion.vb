Imports System.IO

Namespace Stock
Partial Public Class VentasMinoristas
    Inherits System.Windows.Forms.Form

#Region "funciones"

    Private Sub MakeTableTicket()
        dtTicket = New DataTable("detTicket")
        Dim Column1 As New DataColumn("Lin", GetType(Long))
        Dim Column2 As New DataColumn("Ticket", GetType(String))
        Dim Column3 As New DataColumn("CodigoOriginal", GetType(String))
        Dim Column4 As New DataColumn("Fecha", GetType(String))
        Dim Column5 As New DataColumn("Hora", GetType(String))
        Dim Column6 As New DataColumn("Vendedor", GetType(String))
        Dim Column7 As New DataColumn("Cantidad", GetType(String))
        Dim Column8 As New DataColumn("Precio", GetType(String))
        Dim Column9 As New DataColumn("Importe", GetType(String))
        Dim Column10 As New DataColumn("SucPertenece", GetType(String))


        dtTicket.Columns.Add(Column1)
        dtTicket.Columns.Add(Column2)
        dtTicket.Columns.Add(Column3)
        dtTicket.Columns.Add(Column7)
        dtTicket.Columns.Add(Column6)
        dtTicket.Columns.Add(Column4)
        dtTicket.Columns.Add(Column5)
        dtTicket.Columns.Add(Column8)
        dtTicket.Columns.Add(Column9)
        dtTicket.Columns.Add(Column10)

    End Sub

    Private Sub cmdImportacion_Click(sender As Object, e As EventArgs) Handles cmdImportacion.Click


        Try
            RecorrerDir(DirOrigen, CStr(codSucursalPertenece))
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ha ocurrido un error al intentar leer los archivos!")
        End Try
        CodTicket = 0
        Try
            If CheckBox3.Checked Then
                Dim dateDesde As Date = DateAdd(DateInterval.Day, -2, CDate(Fecha1.FechaCadena))
                Buscar_Tabla("VENTASBALANZA VB", "(SELECT DESPRODUCTO FROM PRODUCTOS WHERE CODIGOORIGINAL = VB.CODIGOPRODUCTO)", "CODTICKET", "NUMTICKET", "Buscar Ventas de la Balanza", " VB.CODSUCURSALPERTENECE = " & codSucursalPertenece & " AND  VB.ESTADO = 0 AND CONVERT(DATETIME, CONVERT(VARCHAR(10),FECHA, 103), 103) BETWEEN CONVERT(DATETIME, '" & dateDesde.ToShortDateString & "', 103) AND CONVERT(DATETIME, '" & CType(Me.Fecha1, TextBox).Text & "', 103)  AND CODEMPRESA =", "", "", "CONVERT(VARCHAR(10),FECHA, 103)", "Fecha", "CONVERT(VARCHAR(5),HORA , 108)", "Hora", "", "", "", "", "", "", 0L, "100")
            Else
                Buscar_Tabla("VENTASBALANZA VB", "(SELECT DESPRODUCTO FROM PRODUCTOS WHERE CODIGOORIGINAL = VB.CODIGOPRODUCTO)", "CODTICKET", "NUMTICKET", "Buscar Ventas de la Balanza", " VB.CODSUCURSALPERTENECE = " & codSucursalPertenece & " AND  VB.ESTADO = 0 AND CONVERT(VARCHAR(10),FECHA, 103) = '" & CType(Me.Fecha1, TextBox).Text & "'  AND CODEMPRESA =", "", "", "CONVERT(VARCHAR(10),FECHA, 103)", "Fecha", "CONVERT(VARCHAR(5),HORA , 108)", "Hora", "", "", "", "", "", "", 0L, "100")
            End If
            If Campo_clave_tablas <> 0 Then
                CodTicket = CInt(Campo_clave_tablas)
                Label51.Text = "Ticket Nro: " & Campo_numero_tablas
                Label51.Visible = True
                CargarDetalle2(Campo_numero_tablas, Campo1_clave, Campo2_clave)
                Dim codVendedor As String = funcion.Descripcion_Tabla("CODVENDEDOR", "VENTASBALANZA", "CODTICKET", Campo_clave_tablas, EmpCodigo)
                If codVendedor.Length = 1 Then
                    codVendedor = "0" & codVendedor
                End If
                TextBox7.Text = codVendedor
                TextBox7.Tag = funcion.Descripcion_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", codVendedor, EmpCodigo)
                Label29.Text = funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", CStr(TextBox7.Tag), EmpCodigo)
            End If

            TextBox9.Focus()
            ControlLista()
        Catch ex As Exception
            Label51.Visible = False
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Ha ocurrido un error al intentar leer los archivos!")
        End Try
    End Sub

    Public Sub RecorrerDir(dirDestino As String, CodSucPertenece As String)
        dtTicket.Rows.Clear()
        Dim dir As String = dirDestino
        Dim archivos() As String
        Dim i As Integer
        archivos = Directory.GetFiles(dir)
        For i = 0 To archivos.Length - 1
            Try

                Dim MiArchivo As String = archivos(i)
                Dim srReaded As StreamReader = Nothing
                Try


                    Dim resultImportacion As Long = 0
                    srReaded = New StreamReader(MiArchivo)
                    Dim lineaLeida As String = ""
                    Dim cont As Integer = 0
                    Dim lineas As New ArrayList
                    Dim NroTicket As String = ""
                    Dim fechaTicket As String = ""
                    Dim CodigoOriginal As String = ""
                    Dim importe As String = ""
                    Dim precio As String = ""
                    Dim cantidad As String = ""
                    Dim hora As String = ""
                    Dim Vendedor As String = ""
                    Dim unidad As String = ""
                    Dim pesable As String = ""
                    Dim canti As String = ""

                    Do
                        lineaLeida = srReaded.ReadLine
                        If lineaLeida IsNot Nothing Then
                            lineas.Add(lineaLeida)
                            Dim linea1 As String = ""
                            linea1 = CStr(lineas.Item(cont))
                            cont = cont + 1

                            NroTicket = Mid(linea1, 40, 4)
                            fechaTicket = Mid(linea1, 23, 6)
                            fechaTicket = Mid(fechaTicket, 1, 2) & "/" & Mid(fechaTicket, 3, 2) & "/" & Mid(fechaTicket, 5, 2)
                            fechaTicket = CStr(CDate(fechaTicket))
                            hora = Mid(linea1, 29, 2) & ":" & Mid(linea1, 31, 2)
                            CodigoOriginal = "0" & Mid(linea1, 1, 5)
                            If funcion.Descripcion_Tabla("NUMTICKET", "VENTASBALANZA", "CONVERT(VARCHAR(10),FECHA,103) = '" & fechaTicket & "' AND CONVERT(VARCHAR(5),HORA,108) = '" & hora & "' AND CODSUCURSALPERTENECE = " & CodSucPertenece & " AND NUMTICKET", NroTicket, EmpCodigo) = 0 Then
                                unidad = funcion.Descripcion_Tabla("UNIDAD", "PRODUCTOS", "CODIGOORIGINAL", CodigoOriginal, EmpCodigo)
                                pesable = funcion.Descripcion_Tabla("PESABLE", "PRODUCTOS", "CODIGOORIGINAL", CodigoOriginal, EmpCodigo)
                                If pesable = 1 Then
                                    canti = Mid(linea1, 6, 4) & "." & Mid(linea1, 10, 2)
                                ElseIf unidad = 1 Then
                                    canti = Mid(linea1, 6, 6)
                                Else
                                    canti = ""
                                End If
                                precio = Mid(linea1, 12, 5)
                                importe = Mid(linea1, 17, 6)
                                hora = CStr(CDate(hora))
                                Vendedor = Mid(linea1, 33, 5)
                                Dim IntVendedor As Integer = CInt(Vendedor)
                                Dim newRow As DataRow
                                Dim lin As Integer = dtTicket.Rows.Count + 1
                                newRow = dtTicket.NewRow
                                newRow.Item("Lin") = lin
                                dtTicket.Rows.Add(newRow)
                                dtTicket.Rows(lin - 1).Item("Ticket") = NroTicket
                                dtTicket.Rows(lin - 1).Item("CodigoOriginal") = CodigoOriginal
                                dtTicket.Rows(lin - 1).Item("Fecha") = fechaTicket
                                dtTicket.Rows(lin - 1).Item("Hora") = hora
                                dtTicket.Rows(lin - 1).Item("Vendedor") = IntVendedor
                                dtTicket.Rows(lin - 1).Item("Cantidad") = canti
                                dtTicket.Rows(lin - 1).Item("Precio") = precio
                                dtTicket.Rows(lin - 1).Item("Importe") = importe
                                dtTicket.Rows(lin - 1).Item("SucPertenece") = CodSucPertenece
                            Else
                                resultImportacion = 1 'ya fue importado
                                Exit Do
                            End If
                        End If
                    Loop Until lineaLeida Is Nothing
                    srReaded.Close()
                    If dtTicket.Rows.Count > 0 Then
                        resultImportacion = sentVentas.InsertarDeBalanza(dtTicket, UsuCodigo, CInt(EmpCodigo))
                    End If
                    dtTicket.Rows.Clear()
                    cont = 0
                    If resultImportacion = 1 Then
                        IO.File.Delete(MiArchivo)
                    End If

                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Ha ocurrido un error al intentar leer los archivos!")
                Finally
                    If srReaded IsNot Nothing Then srReaded.Close()
                End Try
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Ha ocurrido un error al intentar leer los archivos!")
            End Try
        Next
    End Sub

    Private Sub CargarDetalle2(ByVal nroticket As String, ByVal fechaTicket As String, ByVal hora As String)
        dt = sentVentas.DsRecorrerBalanza(nroticket, fechaTicket, hora, EmpCodigo, codSucursalPertenece)
        If dt.Rows.Count > 0 Then
            Dim unidad As String
            For i As Integer = 0 To dt.Rows.Count - 1
                Dim codigobarra As String = CStr(dt.Rows(i).Item("CODIGOBARRA"))
                Dim desproducto As String = CStr(dt.Rows(i).Item("DESPRODUCTO"))
                TextBox9.Text = codigobarra.Trim
                TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", CType(TextBox9, TextBox).Text, CStr(EmpCodigo) & "AND PRODUCTOACTIVO = 1")
                unidad = funcion.Descripcion_Tabla("UNIDAD", "PRODUCTOS", "CODIGOBARRA", CType(TextBox9, TextBox).Text, EmpCodigo)
                funcion.restringeCantDecimales(CLng(TextBox9.Tag), TxtMoneda3, CInt(CANDECIMALESCANTIDAD), EmpCodigo, Me.Name)

                If unidad = 1 Then
                    CType(TxtMoneda35, TextBox).Text = "0"
                    CType(TxtMoneda35, TextBox).Tag = 0
                    CType(TxtMoneda3, TextBox).Text = CStr(CDec(dt.Rows(i).Item("PESOTOTAL")))
                    TxtMoneda3.TextoSQL(CType(TxtMoneda3, TextBox).Text)
                    CType(TxtMoneda33, TextBox).Text = CStr(0)
                Else
                    CType(TxtMoneda35, TextBox).Text = "0"
                    CType(TxtMoneda35, TextBox).Tag = 0

                    CType(TxtMoneda3, TextBox).Text = CStr(dt.Rows(i).Item("PESOTOTAL"))
                    TxtMoneda3.TextoSQL(CType(TxtMoneda3, TextBox).Text)
                    CType(TxtMoneda33, TextBox).Text = CStr(dt.Rows(i).Item("PESOTOTAL"))
                End If
                TextBox9_Validated(Nothing, Nothing)
                Call agregarDetalle()
            Next

        End If

        If detVentas.Rows.Count <> 0 Then
            dgDetalle.DataSource = detVentas
            Dim celda As New System.Windows.Forms.DataGridCell(detVentas.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = celda
            cmdImportacion.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            cmdImportacion.Enabled = True
        End If

        MakeDataStyle()
    End Sub

    Private Sub TextBox2_GotFocus(sender As Object, e As EventArgs) Handles TextBox2.GotFocus
        If detVentas.Rows.Count > 0 Then
            Mensaje("No se puede cambiar el cliente, porque la fatura tiene lineas de detalle", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If
    End Sub

    Public Sub actualizarImpreso()
        Dim result As Integer = 0
        Dim result2 As Integer = 0

        result = CInt(funcion.ExecuteScalar("SELECT ISNULL(IMPRESO, 0) FROM VENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & ""))
        result2 = result + 1

        funcion.ExecuteScalar(" UPDATE VENTAS SET IMPRESO = " & result2 & " WHERE CODVENTA = " & Val(TextBox1.Text) & " ")
    End Sub

    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Call AgregarEnvase()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Public Sub recalcularDetalle()
        Dim f As Integer
        Dim Peso As Decimal = 0
        Dim pesobase As Decimal
        Dim pesable As Integer = 0
        If Me.Linea = 0 Then
            dtEnvase.DefaultView.RowFilter = "Lin = " & CStr(detVentas.Rows.Count + 1) & " and CodProducto = " & TextBox13.Tag
        Else
            dtEnvase.DefaultView.RowFilter = "Lin = " & CStr(Me.Linea) & " and CodProducto = " & TextBox9.Tag
        End If
        If dtEnvase.DefaultView.Count > 0 Then
            For f = 0 To dtEnvase.DefaultView.Count - 1
                Peso = Peso + CDec(dtEnvase.DefaultView(f).Item("Peso"))
            Next
        End If
        If CType(TxtMoneda33, TextBox).Text = 0 Or Me.TextBox9.Text.Length = 12 Or banlong12 = 1 Then
            pesable = CInt(funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODIGOBARRA", CType(TextBox9, TextBox).Text.Trim, CStr(EmpCodigo)))
            If pesable = 1 Then
                CType(TxtMoneda33, TextBox).Text = CStr(CDec(CType(TxtMoneda3, TextBox).Text))
                TxtMoneda33.TextoSQL(CStr(CDec(CType(TxtMoneda33, TextBox).Text)))
            End If
            If Me.TextBox9.Text.Length = 12 Or banlong12 = 1 Then
                pesobase = CDec(funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", CStr(Val(TextBox9.Tag)), EmpCodigo))
                TxtMoneda33.TextoSQL(CStr(CDec(CType(TxtMoneda3, TextBox).Text) * pesobase + Peso))
            End If
        End If

    End Sub

    Private Function existeEnvase(ByVal numLinea As Integer, ByVal codProducto As Long, ByVal cantidadLineasVentas As Integer, ByRef dtEnvase As DataTable) As Boolean
        Dim result As Boolean = False
        If numLinea = 0 Then
            dtEnvase.DefaultView.RowFilter = "Lin = " & cantidadLineasVentas + 1 & " and CodProducto = " & codProducto & ""
        Else
            dtEnvase.DefaultView.RowFilter = "Lin = " & numLinea & " and CodProducto = " & codProducto & ""
        End If
        If dtEnvase.DefaultView.Count > 0 Then
            result = True
        End If
        Return result
    End Function

    Private Sub recalcularPrecio()
        If productoDescuento = False Then
            If Val(TextBox11.Text) = MINORISTA Then
                Dim maxcantmayor As Decimal = CDec(funcion.Descripcion_Tabla("''), (CANTIDADMAYORISTA", "PRODUCTOS", "CODPRODUCTO", CStr(Val(TextBox9.Tag)), EmpCodigo))
                If maxcantmayor > 0 And IsNumeric(CType(TxtMoneda3, TextBox).Text) Then
                    If CDec(CType(TxtMoneda3, TextBox).Text) >= maxcantmayor Then
                        PrecioSinIva = SugerirPrecio(CLng(TextBox9.Tag), CLng(TextBox17.Tag), CLng(TextBox14.Tag), MAYORISTA)
                        If PrecioSinIva = 0 Then
                            PrecioSinIva = SugerirPrecio(CLng(TextBox9.Tag), 0, CLng(TextBox14.Tag), MAYORISTA)

                        End If
                    Else
                        PrecioSinIva = SugerirPrecio(CLng(TextBox9.Tag), CLng(TextBox17.Tag), CLng(TextBox14.Tag), CLng(TextBox11.Text))

                    End If
                Else
                    PrecioSinIva = SugerirPrecio(CLng(TextBox9.Tag), CLng(TextBox17.Tag), CLng(TextBox14.Tag), CLng(TextBox11.Text))
                End If
            Else
                PrecioSinIva = SugerirPrecio(CLng(TextBox9.Tag), CLng(TextBox17.Tag), CLng(TextBox14.Tag), CLng(TextBox11.Text))
            End If
            If PrecioSinIva = 0 Then
                PrecioSinIva = SugerirPrecio(CLng(TextBox9.Tag), 0, CLng(TextBox14.Tag), CLng(TextBox11.Text))
                If PrecioSinIva = 0 Then
                    Mensaje("Producto no tiene precio", WinPopup1)
                    limpiarDetalle()
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If

            If ClienteExento = 1 Then
                TxtMoneda4.TextoSQL(CStr(Math.Round(PrecioSinIva, canDecimales)))
                CType(TxtMoneda6, TextBox).Text = CStr(0)
            Else
                If CDec(CType(TxtMoneda20, TextBox).Text) = 0 Then
                    CType(TxtMoneda20, TextBox).Text = CStr(1)
                End If

                TxtMoneda4.TextoSQL(CStr(Math.Round((PrecioSinIva * CDec(CType(TxtMoneda20, TextBox).Text)), canDecimales)))
                If CType(TxtMoneda19, TextBox).Text = 0 Then
                    CType(TxtMoneda6, TextBox).Text = CStr(0)
                End If
            End If
            precioventalista = CDec(CType(TxtMoneda4, TextBox).Text)
        Else
            If CType(TxtMoneda3, TextBox).Text = "" Then
                TxtMoneda3.TextoSQL(CStr(1))
            End If
            TxtMoneda4.TextoSQL(CStr(0))
        End If

    End Sub


    Public Sub CargarCliente()
        Dim insertar As ClienteRapido = New ClienteRapido
        Dim func As Funcion.Funcion = New Funcion.Funcion

        Campo_clave_tablas = CStr(0)
        insertar.codSucursal = CLng(Me.TextBox17.Tag)
        insertar.Tag = 3
        If TextBox2.Text = "" Or TextBox2.Tag = 22 Then
            Dim cluser As String = sentCliente.UltimoNumero(EmpCodigo)
            If Val(cluser) <> 0 Then
                Me.TextBox2.Text = CStr(Val(cluser) + 1)
            End If
            insertar.TextBox1.Text = TextBox2.Text
            insertar.TextBox5.Text = "44444401-7"
        Else
            insertar.TextBox1.Text = TextBox2.Text
            insertar.TextBox1.Tag = TextBox2.Tag
            insertar.TextBox2.Focus()
            insertar.TextBox1.Enabled = False
            insertar.TextBox2.Enabled = False
            insertar.TextBox3.Enabled = False
            insertar.TextBox4.Enabled = False
            insertar.TextBox5.Enabled = False
            insertar.TextBox17.Enabled = False
        End If
        insertar.ShowDialog()
        Dim e As EventArgs
        If insertar.DialogResult = DialogResult.OK Then
            TextBox2.Text = insertar.TextBox1.Text
            validated_forzado = True
            TextBox2_Validated(Me, e)
            MsgBox("REGISTRO ACTUALIZADO/GUARDADO", MsgBoxStyle.Information)
        Else
            TextBox2.Focus()
        End If
        insertar.Dispose()
    End Sub

    Private Sub TextBox2_RegionChanged(sender As Object, e As EventArgs) Handles TextBox2.RegionChanged

    End Sub
#End Region
End Class
End Namespace
