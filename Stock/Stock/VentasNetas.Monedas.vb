Option Compare Text

Imports System.Data.SqlClient
Imports Funcion
Imports SentVentas
Imports SentIva
Imports TxtMoneda
Imports SentInformes
Imports SentEntregaMercaderia
Imports SentTransferencia
Imports SentCiudad
Imports SentClientes
Imports SentCompra
Imports SentEnvioFlyer
Imports BD.Database

Namespace stock
Partial Public Class VentasNetas
    Inherits System.Windows.Forms.Form

#Region "Evento Controles txt"

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim codigo, codtipocompro, codcredito, codcontado As Long
        If Me.cmdGrabar.Enabled Then
            If Me.cmdGrabar.Text = "&Grabar" Then

                If Me.TextBox4.Text.Length > 0 AndAlso Principal.SucursalTimbrado <> Strings.Left(TextBox4.Text.Trim(), 3) Then
                    Mensaje("El número de sucursal de la factura no corresponde a su sucursal")
                    TextBox4.Focus()
                    Exit Sub
                End If
                If Me.TextBox4.Text.Length > 0 AndAlso Principal.PuntoExpedicion <> Mid(TextBox4.Text.Trim(), 4, 3) Then
                    Mensaje("El punto de expedición de la factura no corresponde a su máquina")
                    TextBox4.Focus()
                    Exit Sub
                End If

                If Me.TextBox4.Text.Length > 0 Then
                    codtipocompro = TextBox3.Tag
                    codcontado = sentFuncion.Validar_Tabla("codcomprobante", "tipocomprobante", "numtipocompro", "CON", Principal.EmpCodigo, True)
                    codcredito = sentFuncion.Validar_Tabla("codcomprobante", "tipocomprobante", "numtipocompro", "CRE", Principal.EmpCodigo, True)
                    numcompro = "CON"
                    If TextBox3.Text = "CON" Or TextBox3.Text = "CRE" Then
                        codigo = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", Me.TextBox4.Text, Principal.EmpCodigo & " /*AND FECHAVENTA = '" & Replace(TextBox5.Text, "*", "") & "'*/ AND NROTIMBRADO= '" & Replace(TextBox24.Text, "'", "''") & "' AND ESTADO <> 5 and (codcomprobante= " & codcontado & " or codcomprobante= " & codcredito & ")", True)
                    Else
                        codigo = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", Me.TextBox4.Text, Principal.EmpCodigo & " /*AND FECHAVENTA = '" & Replace(TextBox5.Text, "*", "") & "'*/ AND NROTIMBRADO= '" & Replace(TextBox24.Text, "'", "''") & "' AND codsucursal = " & TextBox17.Tag & " AND ESTADO <> 5 and codcomprobante= " & TextBox3.Tag & " ", True)
                    End If
                    Dim tipo As Integer = 0
                    tipo = sentFuncion.Descripcion_Tabla("TIPOVENTANETA", "VENTAS", "CODVENTA", codigo, Principal.EmpCodigo, True)
                    If codigo <> 0 And tipo = 0 Then
                        Mensaje("Esta Venta es de tipo precio bruto")
                        TextBox3.Text = ""
                        TextBox4.Text = ""
                        TextBox3.Focus()
                        Exit Sub
                    End If
                    If codigo = 0 Then
                        If (numero >= Val(rango1) And numero <= Val(rango2)) = False Then
                            Mensaje("Numero fuera del rango para el tipo de comprobante " & TextBox3.Text & " en la Maquina " & Principal.IpMaquina2 & " !!!")
                            TextBox3.Tag = 0
                            TextBox3.Text = ""
                            Label20.Text = ""
                            numero = ""
                            Principal.nomImpresora = ""
                            TextBox4.Text = ""
                            TextBox3.Focus()
                            Exit Sub
                        End If
                        Mensaje("Codigo nuevo")
                    Else
                        If Me.cmdGrabar.Text = "&Grabar" Then
                            TextBox1.Text = codigo
                            If Me.cmdGrabar.Enabled = True Then
                                Mensaje("Comprobante ya Existe..!!!")
                            End If
                            tipo = sentFuncion.Descripcion_Tabla("TIPOVENTANETA", "VENTAS", "CODVENTA", codigo, Principal.EmpCodigo, True)
                            If tipo = 0 Then
                                Mensaje("Esta Venta es de tipo precio bruto")
                                TextBox3.Text = ""
                                TextBox4.Text = ""
                                TextBox3.Focus()
                                Exit Sub
                            End If

                            Call HabilitarBotones()
                            AsignarDataBindsBuscar(TextBox1.Text)
                            Me.CargarDatos = True
                            CargarDetalle()
                            Call saldocliente()
                        End If
                    End If
                Else
                    Mensaje("Debe ingresar un numero de comprobante")
                    TextBox4.Focus()
                End If
            End If
        Else
            If Me.TextBox4.Text.Length > 0 Then
                If TextBox3.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de comprobante")
                    TextBox3.Focus()
                    Exit Sub
                End If
                codtipocompro = TextBox3.Tag
                TextBox4.Text = TextBox4.Text.ToUpper
                Dim id As Long = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", Me.TextBox4.Text, Principal.EmpCodigo & " AND CODCOMPROBANTE = " & codtipocompro & " ", True)
                TextBox1.Text = id
                If id = 0 Then
                    Mensaje("Comprobante no Existe!!!")
                Else
                    Dim tipo As Integer = 0
                    tipo = sentFuncion.Descripcion_Tabla("TIPOVENTANETA", "VENTAS", "CODVENTA", id, Principal.EmpCodigo, True)
                    If tipo = 0 Then
                        Mensaje("Esta Venta es de tipo precio bruto")
                        TextBox3.Text = ""
                        TextBox4.Text = ""
                        TextBox3.Focus()
                        Exit Sub
                    End If
                    Call HabilitarBotones()
                    AsignarDataBindsBuscar(TextBox1.Text)
                    Me.CargarDatos = True
                    CargarDetalle()
                    Call saldocliente()
                End If
            End If
        End If

        codtipocompro = TextBox3.Tag
        Dim codigo2 As Long = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, Principal.EmpCodigo & " AND FECHAVENTA = '" & Replace(TextBox5.Text, "'", "''") & "'  AND CODCOMPROBANTE = " & codtipocompro & " ", True)
        If TextBox2.Text = "9999" Then
            TextBox2.ReadOnly = False
        Else
            TextBox2.ReadOnly = True
        End If
        If codigo2 = "0" Then
            TextBox2.ReadOnly = False
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If Me.cmdGrabar.Enabled Then
            Me.Label21.Text = ""
            Me.TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox6.Text, Principal.EmpCodigo, True)
            If Me.TextBox6.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                Me.TextBox6.Focus()
            Else
                Dim desmoneda As String = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox6.Text, Principal.EmpCodigo, True)
                Me.Label21.Text = desmoneda
                Call DecimalMoneda()
                Call DecimalCotizacion()
                MonedaCotizacion()
            End If
        End If
    End Sub

#End Region

#Region "Predeterminados"

    Private Sub MonedaPredeterminadaDetalle()
        Try
            Dim dsMoneda As New DataSet
            dsMoneda = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", _
                                                  "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            Me.TextBox6.DataBindings.Clear()
            Me.Label21.DataBindings.Clear()

            Me.Label21.DataBindings.Add(New _
          System.Windows.Forms.Binding("Text", dsMoneda, "Table.DESMONEDA"))
            Me.TextBox6.DataBindings.Add(New _
          System.Windows.Forms.Binding("Text", dsMoneda, "Table.NUMMONEDA"))
            Me.TextBox6.DataBindings.Add(New _
             System.Windows.Forms.Binding("Tag", dsMoneda, "Table.CODMONEDA"))
            codmoneda = Me.TextBox6.Tag
            Call DecimalCotizacion()
            Call DecimalMoneda()
            MonedaCotizacion()
        Catch
            Me.TextBox6.Tag = 0
            Me.TextBox6.Text = ""
            Me.Label21.Text = ""
        Finally

        End Try

    End Sub

    Private Sub MonedaPredeterminadaMayorista()
        Try
            Me.TextBox6.Text = "DL"
            Me.TextBox6.Tag = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", _
                                                  "NUMMONEDA", Me.TextBox6.Text.Trim, Principal.EmpCodigo, True)
            Me.Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", _
                                                  "NUMMONEDA", Me.TextBox6.Text.Trim, Principal.EmpCodigo, True)
            codmoneda = Me.TextBox6.Tag
            Call DecimalCotizacion()
            Call DecimalMoneda()
            MonedaCotizacion()
        Catch
            Me.TextBox6.Tag = 0
            Me.TextBox6.Text = ""
            Me.Label21.Text = ""
        Finally

        End Try

    End Sub

    Private Sub MonedaCotizacion()
        Try
            Dim dsCot As New DataSet
            dsCot = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, Me.TextBox6.Tag, Me.TextBox5.Text)
            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda2.DataBindings.Clear()
            Me.TextBox15.DataBindings.Clear()
            Me.TextBox16.DataBindings.Clear()

            Me.rbCotizacion2Venta.DataBindings.Clear()

            Me.rbCotizacion1Compra.DataBindings.Clear()
            Me.rbCotizacion1Venta.DataBindings.Clear()
            Me.rbCotizacion2Compra.DataBindings.Clear()

            Me.rbCotizacion1Venta.DataBindings.Add( _
                New System.Windows.Forms.Binding("Tag", dsCot, "Table.Cotizacion1Venta"))
            Me.rbCotizacion1Compra.DataBindings.Add( _
                New System.Windows.Forms.Binding("Tag", dsCot, "Table.Cotizacion1Compra"))
            Me.rbCotizacion2Venta.DataBindings.Add( _
                New System.Windows.Forms.Binding("Tag", dsCot, "Table.Cotizacion2Venta"))
            Me.rbCotizacion2Compra.DataBindings.Add( _
                New System.Windows.Forms.Binding("Tag", dsCot, "Table.Cotizacion2Compra"))

            Me.rbCotizacion1Venta.Checked = True
            Me.TxtMoneda1.Text = Me.rbCotizacion1Venta.Tag
            TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)


            Me.rbCotizacion2Venta.Checked = True
            Me.TxtMoneda2.Text = Me.rbCotizacion2Venta.Tag
            Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)

            Me.TextBox15.DataBindings.Add( _
            New System.Windows.Forms.Binding("Tag", dsCot, "Table.MONEDA1"))
            Me.TextBox16.DataBindings.Add( _
            New System.Windows.Forms.Binding("Tag", dsCot, "Table.MONEDA2"))
        Catch
            Me.TxtMoneda1.Text = ""
            Me.TxtMoneda2.Text = ""
        Finally
            If Me.TxtMoneda1.Text.Length = 0 Or Me.TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Me.TextBox5.Text & " , por favor ingrese una")
            End If
        End Try

    End Sub

    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim dsCot As New DataSet
        dsCot = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, moneda, Me.TextBox5.Text)

        Me.TxtMoneda24.DataBindings.Clear()

        Me.TxtMoneda24.DataBindings.Add( _
            New System.Windows.Forms.Binding("Text", dsCot, "Table.Cotizacion1Venta"))
        Me.TxtMoneda24.DataBindings.Clear()
        Me.TxtMoneda24.TextoSQL(Me.TxtMoneda24.Text)

    End Sub

    Public Sub CotizacionMonedaProducto()
        Dim dsCot As New DataSet
        dsCot = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, Me.TextBox10.Tag, Me.TextBox5.Text)

        Me.TxtMoneda15.DataBindings.Clear()

        Me.TxtMoneda15.DataBindings.Add( _
            New System.Windows.Forms.Binding("Text", dsCot, "Table.Cotizacion1Venta"))
        Me.TxtMoneda15.DataBindings.Clear()
        Me.TxtMoneda15.TextoSQL(Me.TxtMoneda15.Text)

    End Sub

    Public Sub DecimalMoneda()
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Me.TextBox6.Text, Principal.EmpCodigo, True)
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = Principal.CANDECIMALESIMPORTE
        End If


        Me.TxtMoneda3.TxtMonedaDecimales = 2
        Me.TxtMoneda4.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda5.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda6.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda7.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda8.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda9.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda10.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda11.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda12.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda13.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda14.TxtMonedaDecimales = canDecimales

        Me.TxtMonedaTemp.TxtMonedaDecimales = canDecimales
        Me.TxtMonedaTemp2.TxtMonedaDecimales = canDecimales
        Me.TxtMonedaTemp3.TxtMonedaDecimales = canDecimales

        Me.txtPrecio.TxtMonedaDecimales = canDecimales
    End Sub

    Public Sub DecimalCotizacion()

        If sentFuncion.DecimalPrincipal(Principal.EmpCodigo) Then
            Me.TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            Me.TxtMoneda2.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            Me.TxtMoneda1.TxtMonedaDecimales = 0
            Me.TxtMoneda2.TxtMonedaDecimales = 0
        End If

    End Sub

    Public Sub DecimalCotizacionProducto()

        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Me.TextBox10.Tag, Principal.EmpCodigo, True) Then
            Me.TxtMoneda15.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            Me.TxtMoneda18.TxtMonedaDecimales = 5
            Me.TxtMoneda30.TxtMonedaDecimales = 5
        Else
            Me.TxtMoneda15.TxtMonedaDecimales = 0
            Me.TxtMoneda18.TxtMonedaDecimales = 0
            Me.TxtMoneda30.TxtMonedaDecimales = 0
        End If

    End Sub

    Public Sub DecimalPrecio(ByVal moneda As Long)

        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, Principal.EmpCodigo, True) Then
            Me.TxtMoneda24.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            Me.TxtMoneda24.TxtMonedaDecimales = 0
        End If

    End Sub

    Private Sub IvaPredeterminado()
        Try
            Dim dsIva As New DataSet
            Dim dsPorc As New DataSet

            Me.TextBox12.DataBindings.Clear()
            Me.TxtMoneda22.DataBindings.Clear()
            Me.TxtMoneda23.DataBindings.Clear()

            dsIva = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", _
                                                  "IVA", Principal.EmpCodigo, "PRIORIDAD")

            Me.TextBox12.DataBindings.Add(New _
                          System.Windows.Forms.Binding("Text", dsIva, "Table.CODIVA"))
            dsPorc = sentIva.DsRecorrerDescripcion2(Val(Me.TextBox12.Text), Principal.EmpCodigo)

            Me.TxtMoneda22.DataBindings.Add(New _
                             System.Windows.Forms.Binding("Text", dsPorc, "Table.PORCENTAJEIVA"))
            Me.TxtMoneda23.DataBindings.Add(New _
                             System.Windows.Forms.Binding("Text", dsPorc, "Table.COHEFICIENTE"))
            Me.TxtMoneda22.DataBindings.Clear()
            Me.TxtMoneda23.DataBindings.Clear()
            Me.TxtMoneda22.TextoSQL(Me.TxtMoneda22.Text)
            Me.TxtMoneda23.TextoSQL(Me.TxtMoneda23.Text)
        Catch ex As SqlException
            MsgBox(ex.ToString)
        Finally
            If Me.TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
            End If
        End Try
    End Sub

    Private Sub OrdenPrioridad()
        Try
            Dim dsprio As New DataSet
            Me.TextBox14.DataBindings.Clear()
            dsprio = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", _
                                               Principal.EmpCodigo)
            Me.TextBox14.DataBindings.Add(New _
              System.Windows.Forms.Binding("tag", dsprio, "Table.CODPRIORIDAD"))
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            If Me.TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique")
            End If
        End Try

    End Sub
#End Region

#Region "DATAGRID DETALLE"

    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        If e.KeyCode = Keys.Delete Then
            Dim op As MsgBoxResult = MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo)
            If op = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If Me.cmdGrabar.Enabled = False Then
            Me.cmdNuevo.Focus()
        Else
            Try
                Dim dg As DataGrid = CType(sender, DataGrid)
                Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
                Linea = dgDetalle.Item(hti.Row, 0)
                dgDetalle.Select(hti.Row)
                CargarLinea()
                TextBox9_Validated(Me, Nothing)
            Catch

            Finally

            End Try
        End If
    End Sub

#End Region

End Class
End Namespace
