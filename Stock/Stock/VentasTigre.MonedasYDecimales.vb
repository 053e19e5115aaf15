Option Compare Text
Imports System.Drawing.Color
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Drawing.Printing

Namespace stock
Partial Public Class VentasTigre
    Inherits System.Windows.Forms.Form

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim numero As Long
        Dim indice As Long

        If cmdGrabar.Enabled = True Then

            If CInt(cmdGrabar.Text = "&Grabar") Then

                If Principal.SucursalTimbrado <> Strings.Left(TextBox4.Text.Trim, 3) Then
                    Mensaje("El número de sucursal de la factura no corresponde a su sucursal")
                    TextBox4.Focus()
                    Exit Sub
                End If

                If Principal.PuntoExpedicion <> Mid(TextBox4.Text.Trim, 4, 3) Then
                    Mensaje("El punto de expedición de la factura no corresponde a su máquina")
                    TextBox4.Focus()
                    Exit Sub
                End If

                If TextBox4.Text.Length > 0 Then


                    Dim idComprobante As Long = TextBox3.Tag
                    Dim numcontado As Long = sentFuncion.Validar_Tabla("codcomprobante", "tipocomprobante", "numtipocompro", "CON", EmpCodigo, True)
                    Dim numctacte As Long = sentFuncion.Validar_Tabla("codcomprobante", "tipocomprobante", "numtipocompro", "CRE", EmpCodigo, True)
                    numcompro = "CON"

                    If TextBox3.Text = "CON" Or TextBox3.Text = "CRE" Then
                        numero = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TextBox4.Text, EmpCodigo & " /*AND FECHAVENTA = '" & TextBox5.Text.Replace("'", "''") & "'*/ AND NROTIMBRADO= '" & TextBox24.Text.Replace("'", "''") & "' AND ESTADO <> 5 and (codcomprobante= " & numcontado & " or codcomprobante= " & numctacte & "  )", True)
                    Else
                        numero = sentFuncion.Validar_Tabla("codventa", "Ventas", "NUMVENTA", TextBox4.Text, EmpCodigo & " /*AND FECHAVENTA = '" & TextBox5.Text.Replace("'", "''") & "'*/ AND NROTIMBRADO= '" & TextBox24.Text.Replace("'", "''") & "' AND codsucursal = " & TextBox17.Tag & " AND ESTADO <> 5 and codcomprobante= " & TextBox3.Tag & "  ", True)
                    End If
                    If numero = 0 Then
                        'VALIDAR , SI NO ESTA FUERA DE RANGO
                        If Not (CDbl(Me.numero) >= Val(Me.rango1) And CDbl(Me.numero) <= Val(Me.rango2)) Then

                            Mensaje("Numero fuera del rango para el tipo de comprobante " & TextBox3.Text & " en la Maquina " & Principal.IpMaquina2 & " !!!")
                            TextBox3.Tag = 0
                            TextBox3.Text = ""
                            Label20.Text = ""
                            Me.numero = ""
                            Principal.nomImpresora = ""
                            TextBox4.Text = ""
                            TextBox3.Focus()
                            Exit Sub
                        End If
                        Mensaje("Codigo nuevo")

                    Else
                        If CInt(cmdGrabar.Text = "&Grabar") Then
                            TextBox1.Text = numero
                            If CInt(cmdGrabar.Enabled = True) Then
                                Mensaje("Comprobante ya Existe..!!!")
                            End If
                            Call HabilitarBotones()
                            Call AsignarDataBindsBuscar(TextBox1.Text)
                            CargarDatos = True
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
            'Si esta con el boton grabar no se ejecuta este codigo
            If TextBox4.Text.Length > 0 Then

                If TextBox3.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de comprobante")
                    TextBox3.Focus()
                    Exit Sub
                End If
                Dim idComprobante As Long = TextBox3.Tag
                TextBox4.Text = TextBox4.Text.ToUpper
                indice = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & idComprobante & " ", True)
                TextBox1.Text = indice
                If indice = 0 Then
                    Mensaje("Comprobante no Existe!!!")

                Else
                    Call HabilitarBotones()
                    Call AsignarDataBindsBuscar(TextBox1.Text)
                    CargarDatos = True
                    CargarDetalle()
                    Call saldocliente()
                End If
            End If
        End If
        Dim idfactura As Long
        Dim comprobante As Long

        comprobante = TextBox3.Tag

        idfactura = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND FECHAVENTA = '" & TextBox5.Text.Replace("'", "''") & "'  AND CODCOMPROBANTE = " & comprobante & " ", True)
        If TextBox2.Text = "9999" Then
            TextBox2.ReadOnly = False
        Else
            TextBox2.ReadOnly = True
        End If

        If idfactura = "0" Then
            TextBox2.ReadOnly = False
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated


        If cmdGrabar.Enabled Then
            Label21.Text = ""
            TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo, True)
            If TextBox6.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox6.Focus()

            Else
                Dim nombre As String

                nombre = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo, True)
                Label21.Text = nombre

                Call DecimalMoneda()
                DecimalCotizacion()
                MonedaCotizacion()
            End If
        End If
    End Sub
    Private Sub MonedaPredeterminadaDetalle()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()

            Label21.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))


            codmoneda = CLng(TextBox6.Tag)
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
    Private Sub MonedaPredeterminadaMayorista()
        Try
            TextBox6.Text = "DL"
            TextBox6.Tag = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo, True)
            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo, True)
            codmoneda = CLng(TextBox6.Tag)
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
    Private Sub MonedaCotizacion()
        '/*esta funcion trae la cotizacion en relacion a la moneda y la fecha elegida*/
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, CLng(TextBox6.Tag), TextBox5.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()

            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()


            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", ds, "Table.Cotizacion2Compra"))
            rbCotizacion1Venta.Checked = True
            TxtMoneda1.Text = Me.rbCotizacion1Venta.Tag
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)

            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = Me.rbCotizacion2Venta.Tag
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

            TextBox15.DataBindings.Add(New Binding("Tag", ds, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", ds, "Table.MONEDA2"))


        Catch
        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        '/*esta funcion trae la cotizacion en relacion a la moneda y la fecha elegida*/
        Dim ds As New DataSet

        ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, moneda, TextBox5.Text)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)

    End Sub
    Public Sub CotizacionMonedaProducto()
        '/*esta funcion trae la cotizacion en relacion a la moneda y la fecha elegida*/
        Dim ds As New DataSet

        ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, TextBox5.Text)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)

    End Sub
    Public Sub DecimalMoneda()
        Me.decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo, True)
        If Me.decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = Principal.CANDECIMALESIMPORTE
        End If
        TxtMoneda4.TxtMonedaDecimales = canDecimales
        TxtMoneda5.TxtMonedaDecimales = canDecimales
        TxtMoneda6.TxtMonedaDecimales = canDecimales
        TxtMoneda7.TxtMonedaDecimales = canDecimales
        TxtMoneda8.TxtMonedaDecimales = canDecimales
        TxtMoneda9.TxtMonedaDecimales = canDecimales

        TxtMoneda10.TxtMonedaDecimales = canDecimales
        TxtMoneda11.TxtMonedaDecimales = canDecimales
        TxtMoneda12.TxtMonedaDecimales = canDecimales
        TxtMoneda13.TxtMonedaDecimales = canDecimales
        TxtMoneda14.TxtMonedaDecimales = canDecimales


        TxtMonedaTemp.TxtMonedaDecimales = canDecimales
        TxtMonedaTemp2.TxtMonedaDecimales = canDecimales
        TxtMonedaTemp3.TxtMonedaDecimales = canDecimales
        txtPrecio.TxtMonedaDecimales = canDecimales



    End Sub
    Public Sub DecimalCotizacion()
        If ((CBool(sentFuncion.DecimalPrincipal(EmpCodigo)))) Then

            TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        End If

    End Sub
    Public Sub DecimalCotizacionProducto()
        If (CBool(sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo, True))) Then


            TxtMoneda15.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = 5
            TxtMoneda30.TxtMonedaDecimales = 5
        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
            TxtMoneda30.TxtMonedaDecimales = 0
        End If

    End Sub

    Public Sub DecimalPrecio(ByVal moneda As Long)
        If (CBool(sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo, True))) Then


            TxtMoneda24.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda24.TxtMonedaDecimales = 0
        End If

    End Sub

    Private Sub IvaPredeterminado()
        Try
            Dim ds As New DataSet
            Dim ds2 As New DataSet

            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()

            ds = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")

            TextBox12.DataBindings.Add(New Binding("Text", ds, "Table.CODIVA"))

            ds2 = sentIva.DsRecorrerDescripcion2(CLng(Val(TextBox12.Text)), EmpCodigo)
            TxtMoneda22.DataBindings.Add(New Binding("Text", ds2, "Table.PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New Binding("Text", ds2, "Table.COHEFICIENTE"))
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()

            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)

        Catch bd As SqlException
            MsgBox(bd.ToString)
        Finally
            If TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
            End If
        End Try

    End Sub

    Private Sub OrdenPrioridad()
        Try
            Dim ds As New DataSet
            TextBox14.DataBindings.Clear()

            ds = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)
            TextBox14.DataBindings.Add(New Binding("tag", ds, "Table.CODPRIORIDAD"))

        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique")
            End If
        End Try
    End Sub

    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
        Else
            Try
                Dim grilla As DataGrid
                Dim hti As DataGrid.HitTestInfo
                Dim args As System.EventArgs
                grilla = sender
                hti = grilla.HitTest(e.X, e.Y)
                Linea = dgDetalle.Item(hti.Row, 0)
                dgDetalle.Select(hti.Row)
                Call CargarLinea()
                TextBox9_Validated(Me, args)

            Catch
            Finally
            End Try
        End If

    End Sub

End Class
End Namespace
