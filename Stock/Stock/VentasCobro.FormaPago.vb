Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Namespace Stock
Partial Public Class VentasCobro
    Inherits System.Windows.Forms.Form

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated


        TxtMoneda5.TxtMonedaDecimales = 4
        TxtMoneda6.TxtMonedaDecimales = 4
        TxtMoneda7.TxtMonedaDecimales = 4
        TxtMoneda8.TxtMonedaDecimales = 4

        Dim anterior As String
        Dim i As Integer
        Dim cant As Integer

        anterior = TextBox9.Text

        For i = 0 To detVentas.Rows.Count - 1
            If detVentas.Rows(i)("Codigo") = TextBox9.Text Then
                productoIgual = 1
                cant = detVentas.Rows(i)("cantidad")
                Linea = i + 1
            End If
        Next

        If TextBox9.Text <> "" Then
            Dim res As Long = 0
            Dim res2 As Long = 0
            TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")
            If TextBox9.Tag = 0 And TextBox9.Text.Length = 13 Then
                CodigoBalanza()
                res = 1
                If TextBox9.Text = "0" Then
                    TextBox9.Text = anterior
                    TxtMoneda3.Text = 1
                    TxtMoneda3_Validated(Nothing, Nothing)
                End If
            Else
                If productoIgual = 1 Then
                    TxtMoneda3.Text = cant + 1
                Else
                    TxtMoneda3.Text = 1
                End If
                TxtMoneda3_Validated(Nothing, Nothing)
            End If

            res2 = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)

            If res2 <> 0 Then
                TextBox6.ReadOnly = True
                If detVentas.Rows.Count = cantidadLineas And EstadoDetalle = 0 And TextBox3.Text = "FAC" Then
                    MsgBox("Ha llegado al lìmite de lineas: " & vbCrLf & "grabe este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
                    TextBox9.Text = ""
                    TextBox9.Focus()
                Else
                    Dim ij As Integer
                    Dim cantold As Decimal
                    Dim canttext As Decimal
                    For ij = 1 To detVentas.Rows.Count
                        If EstadoDetalle = 2 And ij <> Linea Then
                            If (detVentas.Rows(ij - 1)("codigo") = TextBox9.Text) Then
                                EstadoDetalle = 2
                                Linea = ij
                                cantold = detVentas.Rows(ij - 1)("Cantidad")
                                canttext = TxtMoneda3.Text
                                TxtMoneda3.Text = "1"
                                TxtMoneda4.Text = detVentas.Rows(ij - 1)("precioventabruto")
                                Exit For
                            End If
                        ElseIf EstadoDetalle = 0 Then
                            If (detVentas.Rows(ij - 1)("codigo") = TextBox9.Text) Then
                                If res = 1 Then
                                    EstadoDetalle = 0
                                Else
                                    EstadoDetalle = 2
                                End If
                                Linea = ij
                                cantold = detVentas.Rows(ij - 1)("Cantidad")
                                canttext = TxtMoneda3.Text

                                TxtMoneda4.Text = detVentas.Rows(ij - 1)("precioventabruto")
                                Exit For
                            End If
                        End If
                    Next
                    Dim dsProductos As New DataSet
                    Dim DsMonedaDetalle As New DataSet
                    TextBox9.Tag = res2
                    dsProductos.Dispose()
                    dsProductos.Clear()
                    dsProductos = sentVentas.Productos_Datos(res2, EmpCodigo, SucCodigo, 1, TextBox6.Tag)
                    LimpiarDatabindsMoneda()
                    LimpiarDatabinds()
                    estadotxt.DataBindings.Clear()
                    activotxt.DataBindings.Clear()
                    TextBox10.DataBindings.Add(New Binding("Text", dsProductos, "Table.DESPRODUCTO"))
                    TextBox10.DataBindings.Add(New Binding("Tag", dsProductos, "Table.CODMONEDA"))

                    TxtMoneda18.DataBindings.Add(New Binding("Text", dsProductos, "Table.ULTIMOCOSTO"))
                    TxtMoneda28.DataBindings.Add(New Binding("Text", dsProductos, "Table.COSTOPP"))
                    TxtMoneda19.DataBindings.Add(New Binding("Text", dsProductos, "Table.PORCENTAJEIVA"))
                    TxtMoneda20.DataBindings.Add(New Binding("Text", dsProductos, "Table.COHEFICIENTEIVA"))
                    TxtMoneda21.DataBindings.Add(New Binding("Text", dsProductos, "Table.PORCENTAJEDESCUENTO"))
                    TextBox19.DataBindings.Add(New Binding("Text", dsProductos, "Table.NUMESTADOPRODUCTO"))
                    TextBox19.DataBindings.Add(New Binding("Tag", dsProductos, "Table.PRODUCTOACTIVO"))
                    If ClienteExento = 1 Then
                        TxtMoneda19.Text = "0"
                        TxtMoneda20.Text = "1"
                    End If

                    If TextBox19.Tag = 0 Then
                        Mensaje("Este producto ya está INACTIVO...")
                        TextBox9.Text = ""
                        TextBox9.Focus()
                        Exit Sub
                    End If
                    DecimalCotizacionProducto()
                    TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                    TxtMoneda28.TextoSQL(TxtMoneda28.Text)
                    TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                    TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                    TxtMoneda21.TextoSQL(TxtMoneda21.Text)

                    Dim preciolista As Decimal
                    If EstadoDetalle = 0 Then
                        TxtMoneda4.Text = 0
                    Else
                        preciolista = TxtMoneda4.Text         ' precio de lista 
                    End If

                    SugerirPrecio(res2, listaprecio)

                    '------------------------------------------------------ADM Cotizacion
                    codmoneda = TextBox6.Tag
                    CotizacionMonedaProducto()

                    If TextBox11.Text = 1 Then           'IVA incluido
                        Dim dinteres As Decimal
                        Dim baseimponible As Decimal
                        Dim poriva As Decimal

                        baseimponible = precioventalista
                        If CALCIVA = 0 Then
                            poriva = TxtMoneda19.Text
                        Else
                            poriva = TxtMoneda22.Text
                        End If
                        dinteres = baseimponible + ((baseimponible * poriva) / 100)
                        dinteres = sentFuncion.Ajuste(dinteres, 2)
                        dinteres = Math.Round(dinteres, canDecimales)
                        TxtMoneda4.Text = dinteres
                        TxtMoneda4.TextoSQL(dinteres)
                    End If

                    precioventalista = TxtMoneda4.Text         ' precio de lista      
                    If TxtMoneda18.Text = "" Then TxtMoneda18.Text = 0
                    '--------------------------------------------------- Costos
                    ultimocosto = TxtMoneda18.Text
                    If TextBox10.Tag <> TextBox6.Tag Then
                        ultimocosto = sentFuncion.Ajuste(ultimocosto * TxtMoneda15.Text / TxtMoneda1.Text, 2)
                    End If
                    TxtMoneda18.Text = ultimocosto
                    TxtMoneda18.TextoSQL(TxtMoneda18.Text)

                    costopro = TxtMoneda28.Text
                    costoproorigen = TxtMoneda28.Text

                    If TextBox10.Tag <> TextBox6.Tag Then
                        costopro = sentFuncion.Ajuste(costopro * TxtMoneda15.Text / TxtMoneda1.Text, 2)
                    End If
                    TxtMoneda28.Text = costopro
                    TxtMoneda28.TextoSQL(TxtMoneda28.Text)

                    If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = 0
                    '-------------------------------------- Consultas para validar existencia
                    dr = sentVentas.Producto_Sucursal(TextBox9.Tag, txtNumSucursal.Tag)
                    Dim canttextimprime As Decimal
                    Dim CantidadDisponible As Decimal
                    canttextimprime = TxtMoneda3.Text
                    If dr.HasRows Then
                        While dr.Read
                            CantidadDisponible = dr.Item("cantidad")
                            If CantidadDisponible = 0 And StockNegativo = 0 Then
                                men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                                agregarNuevoDetalle()
                                TextBox9.Focus()
                                MsgBox(men, MsgBoxStyle.Critical, "Ventas")
                            Else
                                If canttextimprime > CantidadDisponible And StockNegativo = 0 Then
                                    men = "Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!"
                                    agregarNuevoDetalle()
                                    TextBox9.Focus()
                                    MsgBox(men, MsgBoxStyle.Critical, "Ventas")
                                End If
                            End If
                        End While
                    Else
                        If StockNegativo = 0 Then
                            men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                            agregarNuevoDetalle()
                            TextBox9.Focus()
                            MsgBox(men, MsgBoxStyle.Critical, "Ventas")
                        End If
                    End If
                    dr.Close()

                    If cmdGrabar.Enabled = True And TxtMoneda3.Text <> "" Then

                        Dim cant_p, preci_p As Decimal
                        cant_p = TxtMoneda3.Text
                        preci_p = TxtMoneda4.Text

                        If ModificaPrecio = 2 Then
                            If preci_p < precioventalista Then
                                Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                                TxtMoneda4.TextoSQL(precioventalista)
                                preci_p = precioventalista
                                TxtMoneda4.Focus()
                            End If
                        End If

                        If TxtMoneda19.Text = 0 Then
                            TxtMoneda5.TextoSQL(cant_p * preci_p)
                            TxtMoneda6.Text = 0
                        Else
                            TxtMoneda5.Text = 0
                            TxtMoneda6.TextoSQL(cant_p * preci_p)
                        End If
                    End If

                    '-------------------------------------------------- Porcentaje de Descuentos
                    If TextBox19.Text.Trim = "NOR" Then
                        TxtMoneda29.ReadOnly = False
                        TxtMoneda30.ReadOnly = False
                        comision = sentFuncion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                        Dim coddescuento As Long = sentFuncion.Validar_Tabla("CODDESCUENTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
                        porcen = sentFuncion.Validar_Tabla("PORCENTAJEDESCUENTO", "DESCUENTOPRODUCTO", "CODDESCUENTO", coddescuento, EmpCodigo)
                        TxtMoneda29.Text = porcen
                    Else
                        TxtMoneda29.ReadOnly = True

                        Dim valorestado As Decimal
                        Dim descripcionestado As String

                        valorestado = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
                        descripcionestado = funcion.Descripcion_Tabla("DESESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", valorestado, EmpCodigo)
                        If descripcionestado = "OFERTA" Then

                            TxtMoneda30.ReadOnly = True


                            comision = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
                            Dim coddescuento As Long = sentFuncion.Validar_Tabla("CODDESCUENTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
                            porcen = sentFuncion.Validar_Tabla("PORCENTAJEDESCUENTO", "DESCUENTOPRODUCTO", "CODDESCUENTO", coddescuento, EmpCodigo)

                            TxtMoneda29.Text = porcen


                        Else
                            Dim coddescuento As Decimal
                            coddescuento = sentFuncion.Validar_Tabla("CODDESCUENTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
                            porcen = sentFuncion.Validar_Tabla("PORCENTAJEDESCUENTO", "DESCUENTOPRODUCTO", "CODDESCUENTO", coddescuento, EmpCodigo)
                        End If
                    End If
                    TxtMoneda30.Text = comision
                    TxtMoneda29.TextoSQL(TxtMoneda29.Text)
                    TxtMoneda30.TextoSQL(TxtMoneda30.Text)
                    TxtMoneda31.Text = CantidadDisponible
                    TxtMoneda31.TextoSQL(TxtMoneda31.Text)
                    TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                End If
            Else
                limpiarDetalle()
                Mensaje("El codigo de producto no existe")
                TextBox9.Focus()
            End If
        Else
            limpiarDetalle()
        End If

    End Sub

    Private Sub CodigoBarra()
        Dim strCodigo As String
        Dim strCodigoBarra As String
        Dim strCodigoTipo As String
        Dim strCodigoCantidad As String
        Dim decCodigoCantidad As Decimal
        strCodigoBarra = TextBox9.Text
        strCodigo = strCodigoBarra.Substring(2, 5)
        strCodigoTipo = strCodigoBarra.Substring(0, 2)
        If strCodigoTipo = "20" Or strCodigoTipo = "21" Then
            strCodigoCantidad = strCodigoBarra.Substring(7, 5)
            decCodigoCantidad = strCodigoCantidad
            If strCodigoTipo = "20" Then
                decCodigoCantidad = decCodigoCantidad / 1000
            End If
            TextBox9.Text = strCodigo
            TxtMoneda3.TextoSQL(decCodigoCantidad)
            TextBox9_Validated(Nothing, Nothing)
            TxtMoneda3_Validated(Nothing, Nothing)
            txtmoneda4_Validated(Nothing, Nothing)
            If TxtMoneda3.Text.Equals("") Then
                limpiarDetalle()
                TextBox9.Focus()
            Else
            End If

        Else

        End If
    End Sub

    Private Sub txtmoneda4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        '--------------------------------------------- totales de produccto
        If cmdGrabar.Enabled Then
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = 0
                If TxtMoneda29.Text.Length = 0 Then TxtMoneda29.Text = 0
                If TxtMoneda4.Text.Length = 0 Then TxtMoneda4.Text = 0
                Dim cant_p, preci_p, decuent As Decimal
                cant_p = TxtMoneda3.Text
                preci_p = TxtMoneda4.Text
                decuent = TxtMoneda29.Text
                If ModificaPrecio = 2 Then
                    If preci_p < precioventalista Then
                        Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                        TxtMoneda4.TextoSQL(precioventalista)
                        preci_p = precioventalista
                        TxtMoneda4.Focus()
                    End If
                End If

                If TxtMoneda19.Text = 0 Then
                    TxtMoneda5.TextoSQL(Math.Round(cant_p * (preci_p - (preci_p * decuent / 100)), canDecimales))
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(Math.Round(cant_p * (preci_p - Math.Round(preci_p * decuent / 100, canDecimales)), canDecimales))
                    Dim tot1 As Decimal = Math.Round(cant_p * (preci_p - (preci_p * decuent / 100)), canDecimales)
                End If
                cotizacionMP = TxtMoneda1.Text
                If preci_p * cotizacionMP <= 0 Then
                    Mensaje("Este producto no tiene precio...Verifique!!!")
                    limpiarDetalle()
                    TextBox9.Focus()
                End If
            End If
        End If


    End Sub

    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        '--------------------------------------------------- Aceptar recepcion
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TxtMoneda11.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        '-------------------------------------------- Cambio
        MakeTotales()
    End Sub

    '/////////////////////////////////////////////////////////////// cobranza
    Private Sub LimpiaFormaPago()
        ' limpiando forma de pago
        NumericUpDown1.Value = 0
        TxtMoneda13.Text = ""
        TxtMoneda14.Text = ""
        TxtMoneda16.Text = ""
        TextBox22.Text = ""
        TextBox25.Text = ""
        TextBox26.Text = ""
        NumericUpDown1.Focus()
    End Sub

    Private Sub Limpiardetallepago()
        TxtMoneda16.Text = ""
        TxtMoneda13.Text = ""
        TextBox25.Text = ""
    End Sub

    Private Sub textfocus2_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles textfocus2.GotFocus

        If textfocus2.Text = "linea" Then
            agregarNuevaCuota()
            textfocus2.Text = "agregarcuotas()"
            textfocus2.Focus()
        End If
        If textfocus2.Text = "agregarcuotas()" Then
            agregarcuotas()
            TxtMoneda16.Focus()
        End If

    End Sub

    Private Function MakeTableFpago()
        detCobranza = New DataTable("detCobranza")
        Dim Lin As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim Cuota As DataColumn = New DataColumn("Cuota", GetType(Long))
        Dim Importe As DataColumn = New DataColumn("Importe", GetType(String))
        Dim Venc As DataColumn = New DataColumn("Vencimiento", GetType(String))

        detCobranza.Columns.Add(Lin)
        detCobranza.Columns.Add(Cuota)
        detCobranza.Columns.Add(Importe)
        detCobranza.Columns.Add(Venc)
    End Function
End Class
End Namespace
