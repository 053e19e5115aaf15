Option Compare Text

Imports System.Data.SqlClient
Imports Funcion.Funcion

Namespace stock
Partial Public Class PresupuestoVentaDolarNeto
    Inherits System.Windows.Forms.Form

#Region "Declaración de Variables"

    Dim sentIva As SentIva.Iva
    Dim codmoneda As Long
    Dim decimales As Integer
    Dim txtPrecio As TxtMoneda.TxtMoneda

#End Region

    Friend WithEvents rbCotizacion1Venta As System.Windows.Forms.RadioButton
    Friend WithEvents rbCotizacion2Venta As System.Windows.Forms.RadioButton
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents rbCotizacion1Compra As System.Windows.Forms.RadioButton
    Friend WithEvents rbCotizacion2Compra As System.Windows.Forms.RadioButton

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text = "" Then
            Mensaje("Este comprobante no tiene rango de comprobante")
            Exit Sub
        End If
        If Me.cmdGrabar.Enabled = True Then

            If Me.cmdGrabar.Text = "&Grabar" Then

                If Me.TextBox4.Text.Length > 0 Then
                    Dim R As Long 'Retorno de validacion de existencia
                    Dim codc As Long = CLng(TextBox3.Tag)
                    R = sentFuncion.Validar_Tabla("codpresupuesto", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", TextBox4.Text, Principal.EmpCodigo & " " & "AND CODCOMPROBANTE = " & codc & " ", True)
                    Dim ut As Integer = 0
                    ut = sentFuncion.Descripcion_Tabla("TIPOVENTANETA", "PRESUPUESTOVENTAS", "codpresupuesto", R, Principal.EmpCodigo, True)
                    If R <> 0 And ut = 0 Then
                        Mensaje("Este Presupuesto es de tipo precio bruto")
                        Me.TextBox4.Text = ""
                        Me.TextBox4.Focus()
                        Exit Sub
                    End If

                    If R = 0 Then
                        Mensaje("Codigo nuevo")
                    Else
                        'Validaciones de tipo de precio en caso de exitencia de comprobante
                        Dim c As Long
                        c = sentFuncion.Validar_Tabla("TIPOPRECIO", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", TextBox4.Text, Principal.EmpCodigo & " " & "AND CODCOMPROBANTE = " & codc & " AND TIPOPRECIO = " & tipoPrecio & " ", True)
                        If c = 0 Then
                            If tipoPrecio = 1 Then
                                Mensaje(" ESTE COMPROBANTE ES DEL TIPO DETALLE  Y LA PANTALLA INGRESADA ES DEL TIPO DE PRESUPUESTO MAYORISTA !!!")
                                TextBox4.Focus()
                                Exit Sub
                            ElseIf tipoPrecio = 2 Then
                                Mensaje(" ESTE COMPROBANTE ES DEL TIPO MAYORISTA Y LA PANTALLA INGRESADA ES DEL TIPO DE PRESUPUESTO DETALLE !!!")
                                TextBox4.Focus()
                                Exit Sub
                            End If
                        End If
                        If Me.cmdGrabar.Text = "&Grabar" Then
                            TextBox1.Text = R
                            If Me.cmdGrabar.Enabled = True Then
                                Mensaje("Comprobante ya Existe..!!!")
                            End If
                            Dim uk As Integer = 0
                            uk = sentFuncion.Descripcion_Tabla("TIPOVENTANETA", "PRESUPUESTOVENTAS", "codpresupuesto", R, Principal.EmpCodigo, True)
                            If R <> 0 And uk = 0 Then
                                Mensaje("Esta Presupuesto es de tipo precio bruto")
                                Me.TextBox4.Text = ""
                                Me.TextBox4.Focus()
                                Exit Sub
                            End If
                            Me.HabilitarBotones()
                            Me.AsignarDataBindsBuscar(TextBox1.Text)

                            CargarDatos = True
                            CargarDetalle()
                        End If
                    End If

                Else
                    Mensaje("Debe ingresar un numero de comprobante")
                    TextBox4.Focus()
                End If

            End If

        Else
            If Me.TextBox4.Text.Length > 0 Then

                If Me.TextBox3.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de comprobante")
                    TextBox3.Focus()
                    Exit Sub
                Else

                    Dim R As Long
                    Dim codigo As Long = TextBox3.Tag
                    TextBox4.Text = TextBox4.Text.ToUpper
                    R = sentFuncion.Validar_Tabla("codpresupuesto", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", TextBox4.Text, Principal.EmpCodigo & " " & "AND CODCOMPROBANTE = " & codigo & " AND TIPOPRECIO = " & tipoPrecio & " ", True)
                    TextBox1.Text = R
                    If R = 0 Then
                        Mensaje("COMPROBANTE NO EXISTE O NO CORRESPONDE A ESTE TIPO DE PRESUPUESTO!!!")
                    Else
                        Dim kk As Integer = 0
                        kk = sentFuncion.Descripcion_Tabla("TIPOVENTANETA", "PRESUPUESTOVENTAS", "codpresupuesto", R, Principal.EmpCodigo, True)
                        If R <> 0 And kk = 0 Then
                            Mensaje("Esta Presupuesto es de tipo precio bruto")
                            Me.TextBox4.Text = ""
                            Me.TextBox4.Focus()
                            Exit Sub
                        End If

                        Me.HabilitarBotones()
                        Me.AsignarDataBindsBuscar(TextBox1.Text)

                        CargarDatos = True
                        CargarDetalle()

                    End If
                End If


            End If

        End If
        Dim codc1 As Long = TextBox3.Tag
        Dim rb As Long = sentFuncion.Validar_Tabla("codpresupuesto", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", TextBox4.Text, Principal.EmpCodigo & " " & "AND CODCOMPROBANTE = " & codc1 & " ", True)
        If rb = "0" Then
            TextBox2.ReadOnly = False
        End If

    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If Me.cmdGrabar.Enabled = True Then
            Label21.Text = ""
            TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, Principal.EmpCodigo, True)
            If TextBox6.Tag = 0 Then
                TextBox6.Text = ""
                TxtMoneda1.Text = ""
                TxtMoneda2.Text = ""
            Else
                Dim r As String
                r = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, Principal.EmpCodigo, True)
                Label21.Text = r
                DecimalMoneda()
                Call DecimalCotizacion()
                Call MonedaCotizacion()
            End If
        End If
    End Sub

    Private Sub MonedaPredeterminadaDetalle()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")

            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()

            Label21.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            codmoneda = TextBox6.Tag
            Call DecimalCotizacion()
            DecimalMoneda()
            Call MonedaCotizacion()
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
            TextBox6.Tag = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, Principal.EmpCodigo, True)
            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, Principal.EmpCodigo, True)
            codmoneda = TextBox6.Tag
            Call DecimalCotizacion()
            DecimalMoneda()
            Call MonedaCotizacion()
        Catch
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally
        End Try
    End Sub

    Private Sub MonedaCotizacion()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox6.Tag, TextBox5.Text)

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
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)

            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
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
        Dim ds As New DataSet
        ds = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, moneda, TextBox5.Text)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))

        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)

    End Sub

    Public Sub CotizacionMonedaProducto()
        Dim ds As New DataSet
        ds = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox10.Tag, TextBox5.Text)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

    Public Sub DecimalMoneda()
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, Principal.EmpCodigo, True)
        If decimales = 0 Then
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
        TxtMonedaTemp.TxtMonedaDecimales = canDecimales
        TxtMonedaTemp2.TxtMonedaDecimales = canDecimales
        TxtMonedaTemp3.TxtMonedaDecimales = canDecimales
        txtPrecio.TxtMonedaDecimales = canDecimales
    End Sub

    Public Sub DecimalCotizacion()
        If sentFuncion.DecimalPrincipal(Principal.EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        End If
    End Sub

    Public Sub DecimalCotizacionProducto()
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, Principal.EmpCodigo, True) Then
            TxtMoneda15.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = 5
        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
        End If
    End Sub

    Public Sub DecimalPrecio(ByVal moneda As Long)
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, Principal.EmpCodigo, True) Then
            TxtMoneda24.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda24.TxtMonedaDecimales = 0
        End If
    End Sub

    Private Sub IvaPredeterminado()
        Try
            Dim ds, dsIva As New DataSet
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            ds = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", Principal.EmpCodigo, "PRIORIDAD")

            TextBox12.DataBindings.Add(New Binding("Text", ds, "Table.CODIVA"))
            dsIva = sentIva.DsRecorrerDescripcion2(CLng(Val(TextBox12.Text)), Principal.EmpCodigo)
            TxtMoneda22.DataBindings.Add(New Binding("Text", dsIva, "Table.PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New Binding("Text", dsIva, "Table.COHEFICIENTE"))
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)

        Catch ex As SqlException
            MsgBox(ex.ToString)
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
            ds = sentPresupuestoVenta.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", Principal.EmpCodigo)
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
        If Me.cmdGrabar.Enabled = False Then
            Me.cmdNuevo.Focus()
            Exit Sub
        End If

        Try
            Dim Grilla As DataGrid = CType(sender, DataGrid)
            Dim Tabla As DataGrid.HitTestInfo 'Para saber en que fila se hizo click
            Tabla = Grilla.HitTest(e.X, e.Y) 'Determina que fila se selecciono
            Linea = dgDetalle(Tabla.Row, 0)
            dgDetalle.Select(Tabla.Row)
            CargarLinea()
            TextBox9_Validated(Me, Nothing)
        Catch
        Finally

        End Try


    End Sub

End Class
End Namespace
