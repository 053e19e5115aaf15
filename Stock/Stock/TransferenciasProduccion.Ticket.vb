Imports SentTransferencias
Imports System.IO

Namespace Stock
Partial Public Class TransferenciasProduccion
    Inherits System.Windows.Forms.Form

    Sub RecorrerDir(ByVal dirDestino As String)
        Dim strDir As String
        Dim strArchivo As String
        Dim aryArchivos() As String
        Dim I As Integer

        strDir = dirDestino

        'Recupera todos los archivos del directorio en un array
        aryArchivos = IO.Directory.GetFiles(strDir)

        'Recorre la array devolviendo el nombre de archivo uno a uno
        For I = 0 To aryArchivos.Length - 1
            Try
                strArchivo = aryArchivos(I)
                Try
                    'Lee el archivo
                    Using sr As New StreamReader(strArchivo, System.Text.Encoding.GetEncoding(1252))
                    Dim fila As String = ""
                    Dim varri As New ArrayList
                    Dim cont As Integer = 0
                    Dim ticketProcesado As String = ""

                    Do
                        fila = sr.ReadLine()

                        If Not fila Is Nothing Then

                            varri.Add(fila)

                            Dim codigoDeBascula As String
                            Dim nroTicket As String
                            Dim Fecha As String
                            Dim Modelo As String
                            Dim NroChapa As String
                            Dim Pesador As String
                            Dim Peso1 As String
                            Dim Peso2 As String
                            Dim PesoNeto As String
                            Dim Chofer As String
                            Dim Producto As String
                            Dim Color As String
                            Dim Caj2 As String
                            Dim Pat2 As String
                            Dim Cap2 As String
                            Dim Pat1 As String
                            Dim Caj1 As String
                            Dim Cap1 As String

                            Dim dato As String = ""
                            dato = varri(cont)
                            cont += 1

                            codigoDeBascula = Mid(dato, 1, 2)
                            nroTicket = Mid(dato, 3, 10)

                            If cont = 1 Then

                                Dim nrotick As String = funcion.Descripcion_Tabla("NUMTICKETBAL", "TRANSFERENCIABALANCEADO", "NUMBASCULA = '" & codigoDeBascula.Replace("'", "''") & "' AND NUMTICKETBAL ",
                                                                                    nroTicket, EmpCodigo)

                                If nrotick = 0 Then

                                    Fecha = Mid(dato, 13, 2) & "/" & Mid(dato, 15, 2) & "/" & Mid(dato, 17, 4)
                                    Modelo = Mid(dato, 41, 10)
                                    NroChapa = Mid(dato, 51, 10)
                                    Pesador = Mid(dato, 61, 10)
                                    Chofer = Mid(dato, 113, 50)
                                    Producto = Mid(dato, 162, 10)
                                    Color = Mid(dato, 173, 10)
                                    PesoNeto = Mid(dato, 21, 10)
                                    Peso1 = Mid(dato, 31, 10)
                                    Caj2 = Mid(dato, 71, 6)
                                    Pat2 = Mid(dato, 77, 6)
                                    Cap2 = Mid(dato, 83, 6)
                                    Pat1 = Mid(dato, 89, 6)
                                    Caj1 = Mid(dato, 95, 6)
                                    Cap1 = Mid(dato, 101, 6)
                                    Peso2 = Mid(dato, 107, 6)

                                    If funcion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS",
                                                                                   "CODFAMILIA = (SELECT CODFAMILIA FROM FAMILIA WHERE CODFAMILIA = PRODUCTOS.CODFAMILIA AND NUMFAMILIA = '3') AND CODIGOBARRA",
                                                                                    PesoNeto.Trim, EmpCodigo) <> "0" Then

                                        SentTransferenciasProduccion.InsertarBascula(codigoDeBascula, nroTicket, Fecha, Modelo, NroChapa, Pesador, Chofer, Producto, Color, PesoNeto, Peso1,
                                                                 Caj2, Pat2, Cap2, Pat1, Caj1, Cap1, Peso2, UsuCodigo, EmpCodigo)
                                    End If
                                Else
                                    ticketProcesado = codigoDeBascula & nroTicket
                                End If
                            ElseIf codigoDeBascula & nroTicket <> ticketProcesado Then

                                Fecha = Mid(dato, 13, 2) & "/" & Mid(dato, 15, 2) & "/" & Mid(dato, 17, 4)
                                Modelo = Mid(dato, 41, 10)
                                NroChapa = Mid(dato, 51, 10)
                                Pesador = Mid(dato, 61, 10)
                                Chofer = Mid(dato, 113, 50)
                                Producto = Mid(dato, 162, 10)
                                Color = Mid(dato, 173, 10)
                                PesoNeto = Mid(dato, 21, 10)
                                Peso1 = Mid(dato, 31, 10)
                                Caj2 = Mid(dato, 71, 6)
                                Pat2 = Mid(dato, 77, 6)
                                Cap2 = Mid(dato, 83, 6)
                                Pat1 = Mid(dato, 89, 6)
                                Caj1 = Mid(dato, 95, 6)
                                Cap1 = Mid(dato, 101, 6)
                                Peso2 = Mid(dato, 107, 6)

                                If funcion.Descripcion_Tabla("CODPRODUCTO", "PRODUCTOS",
                                                                                   "CODFAMILIA = (SELECT CODFAMILIA FROM FAMILIA WHERE CODFAMILIA = PRODUCTOS.CODFAMILIA AND NUMFAMILIA = '3') AND CODIGOBARRA",
                                                                                    PesoNeto.Trim, EmpCodigo) <> "0" Then

                                    SentTransferenciasProduccion.InsertarBascula(codigoDeBascula, nroTicket, Fecha, Modelo, NroChapa, Pesador, Chofer, Producto, Color, PesoNeto, Peso1,
                                                             Caj2, Pat2, Cap2, Pat1, Caj1, Cap1, Peso2, UsuCodigo, EmpCodigo)
                                End If

                            End If
                        End If
                    Loop While Not fila Is Nothing

                    End Using

                    File.Delete(strArchivo)

                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Ha ocurrido un error al intentar leer los archivos!")
                End Try

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Ha ocurrido un error al intentar leer los archivos!")
            End Try
        Next I
    End Sub

    Private Sub CargarDetalle2(ByVal nroticket As String, ByVal fecha As String, ByVal nroBascula As String)

        dt = SentTransferenciasProduccion.DsRecorrerBascula(nroticket, nroBascula, fecha, EmpCodigo)

        Dim origen As String
        Dim destino As String
        Dim fecha2 As String
        Dim nrorem As String

        If dt.Rows.Count > 0 Then

            For I As Integer = 0 To dt.Rows.Count - 1

                origen = dt.Rows(I).Item("ORIGEN")
                destino = dt.Rows(I).Item("DESTINO")
                nrorem = dt.Rows(I).Item("NUMREMISION")
                fecha2 = dt.Rows(I).Item("FECHA")

                TextBox1.Text = origen.Trim
                TextBox1.Tag = funcion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo)
                Label2.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox1.Tag, EmpCodigo)

                TextBox2.Text = destino.Trim
                TextBox2.Tag = funcion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo)
                Label3.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox2.Tag, EmpCodigo)

                Fecha1.Text = fecha2.Trim

                TextBox3.Text = "75"
                TextBox3.Tag = funcion.Descripcion_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)
                Label5.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo)

                TextBox4.Text = nrorem.Trim

                cargarTimbrado()

                If Fecha1.FechaDate > funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo) Then
                    MsgBox("La fecha es mayor a la fecha del servidor...Ticket nº" & CInt(nroticket), MsgBoxStyle.Information, "Validación de Fecha")
                    LimpiarDetalle()
                    LimpiarEnvase()
                    LimpiarTicket()
                    Limpiar()
                    TextBox1.Focus()

                    Exit Sub
                ElseIf Fecha1.FechaDate < funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo) Then
                    MsgBox("La fecha es menor a la fecha del servidor...Ticket nº" & CInt(nroticket), MsgBoxStyle.Information, "Validación de Fecha")
                    LimpiarDetalle()
                    LimpiarEnvase()
                    LimpiarTicket()
                    Limpiar()
                    TextBox1.Focus()

                    Exit Sub
                End If

                fechaFin = funcion.Descripcion_Tabla("FECHAFIN", "PRODUCCIONPOLLO",
                                                         " CODSUCLOTE = " & TextBox9.Tag & " AND CODSUCURSAL", TextBox2.Tag, EmpCodigo)

                If fechaFin <> "0" Then

                    Mensaje("La sucursal " & destino.Trim & "  pertenece a una Producción Finalizada, verifique!", WinPopup1)

                    iniciarProduccion = False
                    actualizarProduccion = False
                    actualizarProduccionBalanceado = False
                    actualizarProduccionProducto = False

                    LimpiarDetalle()
                    LimpiarEnvase()
                    LimpiarTicket()
                    Limpiar()
                    TextBox1.Focus()

                    Exit Sub
                End If

                TxtMoneda3.Text = dt.Rows(I).Item("PESONETO")
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda3.TextoSQL(TxtMoneda33.Text)

                TextBox6.Text = dt.Rows(I).Item("CODIGOBARRA")
                TextBox6.Tag = dt.Rows(I).Item("CODPRODUCTO")
                TextBox6_Validated(Nothing, Nothing)

                Try
                    Dim valorLogico As Boolean
                    Dim nroSucur As String = funcion.Descripcion_Tabla("CODSUCURSALPERTENECE", "SUCURSAL",
                                                                        "NUMSUCURSAL", origen, EmpCodigo)

                    Dim numSucurPertene As String = funcion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL",
                                                                               "NUMSUCURSAL", origen, EmpCodigo)
                    Dim cantidad As Decimal = TxtMoneda3.Text
                    Dim cantTotal As Decimal = 0

                    For r As Integer = 1 To detTransferencias.Rows.Count
                        If EstadoDetalle = 2 And r <> Linea Then
                            If detTransferencias.Rows(r - 1).Item("CodProducto") = TextBox6.Tag Then
                                cantTotal += CDec(detTransferencias.Rows(r - 1).Item("Cantidad"))
                            End If
                        Else
                            If EstadoDetalle = 0 Then
                                If detTransferencias.Rows(r - 1).Item("CodProducto") = TextBox6.Tag Then
                                    cantTotal += CDec(detTransferencias.Rows(r - 1).Item("Cantidad"))
                                End If

                            End If
                        End If
                    Next

                    Dim StockProd As Long = SentTransferenciasProduccion.ProductoSucursal(Val(TextBox6.Tag), numSucurPertene)
                    If funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", nroSucur, EmpCodigo) = "01" Then
                        valorLogico = True
                    Else
                        valorLogico = False
                    End If


                    If actualizarProduccionProducto = True Or actualizarProduccionBalanceado = True Or valorLogico = True Then
                        If StockProd = 0 Then
                            Mensaje("Este ticket " + CInt(nroticket).ToString + " con el producto " + TextBox6.Text + " no tiene existencia en esta Sucursal...Verifique!!!", WinPopup1)
                            LimpiarDetalle()
                            LimpiarEnvase()
                            LimpiarTicket()
                            Limpiar()
                            TextBox1.Focus()
                            Exit Sub
                        ElseIf cantidad + cantTotal > StockProd Then
                            Mensaje("Este ticket " + CInt(nroticket).ToString + " con el producto " + TextBox6.Text + " solo tiene " + StockProd.ToString + " en esta Sucursal", WinPopup1)
                            LimpiarDetalle()
                            LimpiarEnvase()
                            LimpiarTicket()
                            Limpiar()
                            TextBox1.Focus()
                            Exit Sub
                        End If

                    Else
                        If StockProd = 0 And STOCKNEGATIVO = 0 Then
                            Mensaje("Este ticket " + CInt(nroticket).ToString + " con el producto " + TextBox6.Text + " no tiene existencia en esta Sucursal...Verifique!!!", WinPopup1)
                            LimpiarDetalle()
                            LimpiarEnvase()
                            LimpiarTicket()
                            Limpiar()
                            TextBox1.Focus()
                            Exit Sub
                        ElseIf cantidad + cantTotal > StockProd And STOCKNEGATIVO = 0 Then
                            Mensaje("Este ticket " + CInt(nroticket).ToString + " con el producto " + TextBox6.Text + " solo tiene " + StockProd.ToString + " en esta Sucursal", WinPopup1)
                            LimpiarDetalle()
                            LimpiarEnvase()
                            LimpiarTicket()
                            Limpiar()
                            TextBox1.Focus()
                            Exit Sub
                        End If
                    End If
                Catch ex As Exception
                    Mensaje("Ocurrio un Error! Vuelva a intentar", Nothing)
                    Exit Sub
                End Try

                TxtMoneda3_Validated(Nothing, Nothing)
                agregarDetalle()
                TextBox9.Enabled = False
            Next
        End If

        If detTransferencias.Rows.Count <> 0 Then
            dgDetalle.DataSource = detTransferencias
            Dim last As Integer = detTransferencias.Rows.Count - 1
            Dim curpos As New DataGridCell(last, 0)
            dgDetalle.CurrentCell = curpos
            cmdImportar.Enabled = False
            Label19.BackColor = Color.MediumSpringGreen
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            cmdImportar.Enabled = True
            Label19.BackColor = Color.MediumTurquoise
        End If

        MakeDataStyle()

    End Sub

    Public Sub LimpiarTicket()
        Label16.Text = ""
        CodTicketBal = Nothing
        Label16.Visible = False
    End Sub

    Private Sub TxtMoneda7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda7.KeyPress
        Dim tecla As Short
        tecla = CShort(Asc(e.KeyChar))
        If tecla = 13 Then
            AgregarEnvase()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
            Case Keys.Down
                Me.TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim tecla As Short
        tecla = CShort(Asc(e.KeyChar))
        If tecla = 13 Then
            Me.TextBox3.Focus()
        End If
        If tecla = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Lote", "TIPO = 2 AND CODEMPRESA=", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" And Me.cmdGrabar.Enabled = True Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label23.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated

        Dim Result As String = funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox9, Label23, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo)

        Mensaje(Result, WinPopup1)

        If TextBox9.Text.Trim <> "" Then
            Dim Tipo As String = funcion.Descripcion_Tabla("TIPO", "SUCURSAL", "CODSUCURSAL", TextBox9.Tag, EmpCodigo)
            If Tipo <> 2 Then
                Mensaje("Codigo no Válido", WinPopup1)
                TextBox9.Text = ""
                TextBox9.Tag = 0
                Label23.Text = ""
                TextBox9.Focus()
            End If

            If TextBox10.Text.Trim <> "" Then

                If TextBox9.Text.Trim <> "" And TextBox10.Text.Trim <> TextBox9.Text.Trim Then
                    Mensaje("El origen ya Tiene lote. Verifique!", WinPopup1)
                    TextBox9.Focus()
                    Exit Sub
                End If

            End If

            fechaFin = funcion.Descripcion_Tabla("FECHAFIN", "PRODUCCIONPOLLO",
                                                         "CODSUCLOTE = " & TextBox9.Tag & " AND CODSUCURSAL", TextBox2.Tag, EmpCodigo)


            If fechaFin <> "0" Then
                If CDate(fechaFin) > CDate(Fecha1.Text) Then
                    Mensaje("La sucursal pertenece a una Producción Finalizada, verifique!", WinPopup1)
                    iniciarProduccion = False
                    actualizarProduccion = False
                    actualizarProduccionBalanceado = False
                    actualizarProduccionProducto = False
                    TextBox2.Focus()

                    Exit Sub
                Else
                End If
            Else
            End If
        Else
        End If

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()
            Case Keys.Down
                Me.TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim tecla As Short
        tecla = CShort(Asc(e.KeyChar))
        If tecla = 13 Then
            Me.TextBox2.Focus()
        End If
        If tecla = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Lote", "TIPO = 2 AND CODEMPRESA=", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label25.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated

        Dim Result As String = funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox10, Label25, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo)

        Mensaje(Result, WinPopup1)

        If TextBox10.Text.Trim <> "" Then
            Dim Tipo As String = funcion.Descripcion_Tabla("TIPO", "SUCURSAL", "CODSUCURSAL", TextBox10.Tag, EmpCodigo)
            If Tipo <> 2 Then
                Mensaje("Codigo no Válido", WinPopup1)
                TextBox10.Text = ""
                TextBox10.Tag = 0
                Label25.Text = ""
                TextBox10.Focus()
            End If

        End If

        fechaFin = funcion.Descripcion_Tabla("FECHAFIN", "PRODUCCIONPOLLO",
                                                         "CODSUCLOTE = " & TextBox10.Tag & " AND CODSUCURSAL", TextBox1.Tag, EmpCodigo)

        cantPOLLOSaTransferir = funcion.Validar_Tabla_Especial("CANTIDAD", "PRODUCTOSUCURSAL",
                                                               "CODSUCLOTE = " & TextBox10.Tag & " AND CODPRODUCTO =" & CODPOLLO & " AND CODSUCURSAL", TextBox1.Tag)

        If fechaFin <> "0" And cantPOLLOSaTransferir = 0 Then

            Mensaje("La sucursal pertenece a una Producción Finalizada, verifique!", WinPopup1)

            iniciarProduccion = False
            actualizarProduccion = False
            actualizarProduccionBalanceado = False
            actualizarProduccionProducto = False
            TextBox10.Focus()

            Exit Sub
        Else
        End If
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub
End Class
End Namespace
