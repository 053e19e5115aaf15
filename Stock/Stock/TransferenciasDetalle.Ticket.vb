Imports System.Data.SqlClient
Imports Stock.Funcion
Imports BD
Imports System.Math
Imports WinPopup
Imports Stock.TxtConta.TxtConta
Imports Stock.cmdCargar
Imports Stock.cmdNuevo
Imports Stock.cmdBorrar
Imports Stock.cmdGrabar
Imports vbWindowsUI

Imports SentAuditoria.SentAuditoria
Imports Fecha.Fecha
Imports sentLimiteCredito.SentLimiteCredito
Imports Stock.TxtMoneda.TxtMoneda

Imports System.Type
Imports SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
Imports SentAjustes.SentAjustes
Imports SentCompras.SentCompras
Imports JalreNix.JalreNix
Imports SentConcepto.SentConcepto
Imports SentVentas.SentVentas
Imports SentDevolucion.SentDevolucion
Imports ZalroRex.ZalroRex
Imports SentPresupuesto.SentPresupuesto
Imports SentTransferencias.SentTransferencias
Imports SentFormula.SentFormula
Imports SentChoferes.SentChoferes
Imports QuaneRio.QuaneRio
Imports Stock.TxtConta
Imports SentCiudad.SentCiudad
Imports SentClientes.SentClientes
Imports SentClienteagrupacion.SentClienteagrupacion
Imports SentCobrador.SentCobrador
Imports SentColores.SentColores
Imports SentCompraImportacion.SentCompraImportacion
Imports SentConfiguracion.SentConfiguracion
Imports SentConfiguracionNVR.SentConfiguracionNVR
Imports SentEmpresa.SentEmpresa
Imports SentIva.SentIva
Imports sentCotizaciones.SentCotizaciones
Imports SentDepartamento.SentDepartamento
Imports SentSucursal.SentSucursal
Imports sentDescuentoClienteProducto.SentDescuentoClienteProducto
Imports sentDescuentoProducto.SentDescuentoProducto
Imports SentDevolucionCompra.SentDevolucionCompra
Imports SentDevolucionEnvase.SentDevolucionEnvase
Imports SentEnvase.SentEnvase
Imports SentPais.SentPais
Imports sentEstadoProducto.SentEstadoProducto
Imports sentFamilia.SentFamilia
Imports SentFeriados.SentFeriados
Imports SentGastoCompra.SentGastoCompra
Imports SentGeneraPrecio.SentGeneraPrecio
Imports SentProducto.SentProducto
Imports SentInformes.SentInformes
Imports SentIngresoDerivadosProductosTerminados.SentIngresoDerivadosProductosTerminados
Imports SentOrdenProduccionDerivado.SentOrdenProduccionDerivado

Namespace Stock
Partial Public Class TransferenciasDetalle
    Inherits System.Windows.Forms.Form

    Private Sub CargarDetalle2(nroticket As String, fecha As String, nroBascula As String)
        Dim Origen As String
        Dim Destino As String
        Dim fechaRemision As String
        Dim NumTicket As String
        Dim i As Integer

        dt = SentTransferencias.DsRecorrerBascula(nroticket, nroBascula, fecha, Principal.EmpCodigo)



        If dt.Rows.Count > 0 Then

            For i = 0 To dt.Rows.Count - 1

                Origen = dt.Rows(i)("ORIGEN")
                Destino = dt.Rows(i)("DESTINO")
                NumTicket = dt.Rows(i)("NUMREMISION")
                fechaRemision = dt.Rows(i)("FECHA")

                TextBox1.Text = Origen.Trim
                TextBox1.Tag = Principal.funcion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, Principal.EmpCodigo)
                Label2.Text = Principal.funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox1.Tag, Principal.EmpCodigo)
                If TextBox1.Text <> "" Then
                    codSucursalPertenece = Principal.funcion.Validar_Tabla("ISNULL(CODSUCURSALPERTENECE, 0)",
                                                                           "SUCURSAL",
                                                                           "CODSUCURSAL",
                                                                           Val(TextBox1.Tag),
                                                                           Principal.EmpCodigo)
                    If codSucursalPertenece = 0 Then
                        codSucursalPertenece = TextBox1.Tag
                    End If
                End If


                TextBox2.Text = Destino.Trim
                TextBox2.Tag = Principal.funcion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, Principal.EmpCodigo)
                Label3.Text = Principal.funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox2.Tag, Principal.EmpCodigo)
                If TextBox2.Text <> "" Then
                    codSucursalPerteneceDestino = Principal.funcion.Validar_Tabla("ISNULL(CODSUCURSALPERTENECE, 0)",
                                                                           "SUCURSAL",
                                                                           "CODSUCURSAL",
                                                                           Val(TextBox2.Tag),
                                                                           Principal.EmpCodigo)
                    If codSucursalPerteneceDestino = 0 Then
                        codSucursalPerteneceDestino = TextBox2.Tag
                    End If
                End If

                Fecha1.Text = fechaRemision.Trim
                '------------------------------------------ RANGO COMPROBANTE
                Dim CodTransferencia As String = Principal.funcion.Descripcion_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "315", Principal.EmpCodigo)
                Dim CodTranferenciaSinStock As String = Principal.funcion.Descripcion_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "75", Principal.EmpCodigo)
                Dim resultado As Boolean
                resultado = Principal.funcion.Validar_Tabla_cod_string("ULTIMO",
                                                                       "DETPC",
                                                                       "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & CodTransferencia & " AND IP",
                                                                       Principal.IpMaquina,
                                                                       Principal.EmpCodigo)

                If resultado = False Then
                    Dim resultado2 As Boolean
                    resultado2 = Principal.funcion.Validar_Tabla_cod_string("ULTIMO",
                                                                            "DETPC",
                                                                            "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & CodTranferenciaSinStock & " AND IP",
                                                                            Principal.IpMaquina,
                                                                            Principal.EmpCodigo)
                    If resultado2 = False Then
                        Principal.Mensaje("Para la transferencia solicitada la sucursal no cuenta con el comprobante necesario", WinPopup1)
                        Limpiar()
                        Exit Sub
                    Else
                        TextBox3.Text = "75"
                        TextBox3.Tag = Principal.funcion.Descripcion_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, Principal.EmpCodigo)
                        Label5.Text = Principal.funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, Principal.EmpCodigo)
                    End If
                Else
                    TextBox3.Text = "315"
                    TextBox3.Tag = Principal.funcion.Descripcion_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, Principal.EmpCodigo)
                    Label5.Text = Principal.funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, Principal.EmpCodigo)
                    TextBox4.Enabled = False
                End If

                TextBox4.Text = NumTicket.Trim

                If TextBox3.Text = "315" Then
                    Dim NumERO1, NUMERO2 As String
                    NumERO1 = TextBox4.Text.Trim
                    NUMERO2 = Principal.funcion.Descripcion_Tabla("ULTIMO",
                                                           "DETPC",
                                                           "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP",
                                                           Principal.IpMaquina,
                                                           Principal.EmpCodigo)
                    NUMERO2 = Val(NUMERO2) + 1
                    If Val(NumERO1) <> Val(NUMERO2) Then
                        Principal.Mensaje("El numero de la de Remision importada es distinta " & NumERO1 & vbCrLf & " a la registrada en RANGO COMPROBANTE " & NUMERO2, WinPopup1)
                        TextBox3_Validated(Nothing, Nothing)
                    End If
                End If
                cargarTimbrado()

                If Fecha1.FechaDate > Principal.funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", Principal.EmpCodigo) Then
                    MsgBox("La fecha es mayor a la fecha del servidor..." & "Ticket nº" & CInt(nroticket), MsgBoxStyle.Information, "Validación de Fecha")

                    LimpiarDetalle()
                    LimpiarEnvase()
                    LimpiarTicket()
                    Limpiar()
                    TextBox1.Focus()
                    Exit Sub
                End If
                If Fecha1.FechaDate < Principal.funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", Principal.EmpCodigo) Then
                    MsgBox("La fecha es menor a la fecha del servidor..." & "Ticket nº" & CInt(nroticket), MsgBoxStyle.Information, "Validación de Fecha")

                    LimpiarDetalle()
                    LimpiarEnvase()
                    LimpiarTicket()
                    Limpiar()
                    TextBox1.Focus()
                    Exit Sub
                End If

                fechaFin = Principal.funcion.Descripcion_Tabla("FECHAFIN", "PRODUCCIONPOLLO", " CODSUCLOTE = " & TextBox9.Tag & " AND CODSUCURSAL", TextBox2.Tag, Principal.EmpCodigo)
                If fechaFin <> "0" Then
                    Principal.Mensaje("La sucursal " & Destino.Trim & "  pertenece a una Producción Finalizada, verifique!", WinPopup1)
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

                TxtMoneda3.Text = dt.Rows(i)("PESONETO")
                Call TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                Call TxtMoneda3.TextoSQL(TxtMoneda33.Text)

                TextBox6.Text = dt.Rows(i)("CODIGOBARRA")
                TextBox6.Tag = dt.Rows(i)("CODPRODUCTO")

                TextBox6_Validated(Nothing, Nothing)

                Try
                    Dim suc As String = Principal.funcion.Descripcion_Tabla("CODSUCURSALPERTENECE",
                                                                            "SUCURSAL",
                                                                            "NUMSUCURSAL",
                                                                            Origen,
                                                                            Principal.EmpCodigo)
                    Dim codSucursal As String = Principal.funcion.Descripcion_Tabla("CODSUCURSAL",
                                                                                    "SUCURSAL",
                                                                                    "NUMSUCURSAL",
                                                                                    Origen,
                                                                                    Principal.EmpCodigo)
                    Dim Cantidad As Decimal = TxtMoneda3.Text
                    Dim canFaltante As Decimal = 0

                    For o = 1 To detTransferencias.Rows.Count
                        If EstadoDetalle = 2 And o <> Linea Then
                            If detTransferencias.Rows(o - 1)("CodProducto") = TextBox6.Tag Then
                                canFaltante = canFaltante + detTransferencias.Rows(o - 1)("Cantidad")
                            End If
                        Else
                            If EstadoDetalle = 0 Then
                                If detTransferencias.Rows(o - 1)("CodProducto") = TextBox6.Tag Then
                                    canFaltante = canFaltante + detTransferencias.Rows(o - 1)("Cantidad")
                                End If
                            End If
                        End If
                    Next

                    Dim EXISTE As Long
                    EXISTE = Convert.ToInt64(SentTransferencias.ProductoSucursal(Val(TextBox6.Tag), codSucursal))

                    Dim ADM As Boolean
                    If Principal.funcion.Descripcion_Tabla("NUMSUCURSAL",
                                                           "SUCURSAL",
                                                           "CODSUCURSAL",
                                                           suc, Principal.EmpCodigo) = "01" Then
                        ADM = True
                    Else
                        ADM = False
                    End If

                    If actualizarProduccionProducto = True Or actualizarProduccionBalanceado = True Or ADM = True Then
                        If EXISTE = 0 Then
                            Principal.Mensaje("Este ticket " & CInt(nroticket) & " con el producto " _
                                              & TextBox6.Text & " no tiene existencia en esta Sucursal...Verifique!!!", WinPopup1)
                            LimpiarDetalle()
                            LimpiarEnvase()
                            LimpiarTicket()

                            Limpiar()
                            TextBox1.Focus()
                            Exit Sub

                        ElseIf Cantidad + canFaltante > EXISTE Then
                            Principal.Mensaje("Este ticket " & CInt(nroticket) & " con el producto " & TextBox6.Text _
                                              & " solo tiene " & EXISTE & " en esta Sucursal", WinPopup1)
                            LimpiarDetalle()
                            LimpiarEnvase()
                            LimpiarTicket()

                            Limpiar()
                            TextBox1.Focus()
                            Exit Sub

                        End If
                    Else
                        If EXISTE = 0 And STOCKNEGATIVO = 0 Then
                            Principal.Mensaje("Este ticket " & CInt(nroticket) & " con el producto " & TextBox6.Text & " no tiene existencia en esta Sucursal...Verifique!!!", WinPopup1)
                            LimpiarDetalle()
                            LimpiarEnvase()
                            LimpiarTicket()
                            Limpiar()
                            TextBox1.Focus()
                            Exit Sub

                        ElseIf Cantidad + canFaltante > EXISTE And STOCKNEGATIVO = 0 Then
                            Principal.Mensaje("Este ticket " & CInt(nroticket) & " con el producto " & TextBox6.Text _
                                              & " solo tiene " & EXISTE & " en esta Sucursal", WinPopup1)
                            LimpiarDetalle()
                            LimpiarEnvase()
                            LimpiarTicket()
                            Limpiar()
                            TextBox1.Focus()
                            Exit Sub

                        End If
                    End If

                Catch ex As Exception
                    Principal.Mensaje("Ocurrio un Error! Vuelva a intentar" & vbCrLf & ex.Message, WinPopup1)
                    Exit For
                End Try

                Call TxtMoneda3_Validated(Nothing, Nothing)

                Call agregarDetalle()
                TextBox9.Enabled = False

            Next
        End If
        If detTransferencias.Rows.Count <> 0 Then
            dgDetalle.DataSource = detTransferencias
            Dim a As New System.Windows.Forms.DataGridCell(detTransferencias.Rows.Count - 1, 0)
            dgDetalle.CurrentCell = a
            cmdImportar.Enabled = False
            Me.Label19.BackColor = Color.MediumSpringGreen
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            cmdImportar.Enabled = True
            Me.Label19.BackColor = Color.MediumTurquoise
        End If

        MakeDataStyle()

    End Sub

    Sub LimpiarTicket()
        Me.Label16.Text = ""
        Me.CodTicketBal = 0
        Me.Label16.Visible = False
    End Sub


    Private Sub TxtMoneda7_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            AgregarEnvase()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox11_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox12.Focus()
        End Select
    End Sub

    Private Sub TextBox12_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                TextBox14.Focus()
        End Select
    End Sub

    Private Sub TextBox14_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down
                TextBox15.Focus()
        End Select
    End Sub

    Private Sub TextBox15_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down
                TextBox16.Focus()
        End Select
    End Sub

    Private Sub TextBox16_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
            Case Keys.Down
                TextBox17.Focus()
        End Select
    End Sub

    Private Sub TextBox17_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub

    Private Sub TextBox18_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                TextBox24.Focus()
        End Select
    End Sub

    Private Sub TextBox24_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox24.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TextBox23.Focus()
        End Select
    End Sub

    Private Sub TextBox23_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox23.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox24.Focus()
            Case Keys.Down
                TextBox22.Focus()
        End Select
    End Sub

    Private Sub TextBox22_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox22.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox23.Focus()
            Case Keys.Down
                TextBox21.Focus()
        End Select
    End Sub

    Private Sub TextBox21_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox21.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox22.Focus()
            Case Keys.Down
                TextBox28.Focus()
        End Select
    End Sub

    Private Sub TextBox28_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox28.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
            Case Keys.Down
                TextBox27.Focus()
        End Select
    End Sub

    Private Sub TextBox27_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox27.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox28.Focus()
            Case Keys.Down
                TextBox26.Focus()
        End Select
    End Sub

    Private Sub TextBox26_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox26.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox27.Focus()
            Case Keys.Down
                TextBox25.Focus()
        End Select
    End Sub

    Private Sub TextBox25_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox25.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox26.Focus()
            Case Keys.Down
                TextBox32.Focus()
        End Select
    End Sub

    Private Sub TextBox32_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox32.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
            Case Keys.Down
                TextBox31.Focus()
        End Select
    End Sub

    Private Sub TextBox31_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox31.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox32.Focus()
            Case Keys.Down
                TextBox30.Focus()
        End Select
    End Sub

    Private Sub TextBox30_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox30.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox31.Focus()
            Case Keys.Down
                TextBox29.Focus()
        End Select
    End Sub

    Private Sub TextBox29_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox29.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox30.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL",
                         "DESSUCURSAL",
                         "CODSUCURSAL",
                         "NUMSUCURSAL",
                         "Buscar Lote",
                         "TIPO = 2 AND CODEMPRESA=",
                         "", "", "", "", "", "", "", "", "", "", "", "",
                         0,
                         "100")
            If Campo_clave_tablas <> "0" Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label23.Text = Campo_descripcion_tablas
            End If

            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox1.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox16.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox16_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox17.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox18.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox18_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox24.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox24_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox24.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox23.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox23_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox23.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox22.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox22_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox21.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox21_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox28.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox28_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox28.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox27.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox27_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox27.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox26.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox26_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox26.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox25.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox25_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox32.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox32_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox32.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox31.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox31_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox31.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox30.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox30_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox30.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox29.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox29_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox6.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
End Class
End Namespace
