#Region "Imports"
Imports System.Data
Imports System.Data.DataSet
Imports System.Data.OleDb
Imports Funcion
Imports LaMarvin.Windows
Imports System.Data.SqlClient
Imports Reportes
Imports System.IO.Ports
#End Region
Namespace Stock
Partial Public Class VentasPDVnuevo
    Inherits System.Windows.Forms.Form

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Dim codproducto As Long
        Dim precioActual As Decimal
        CantidadPaquete = 0
        Me.TxtMoneda4.TxtMonedaDecimales = 4
        Me.TxtMoneda5.TxtMonedaDecimales = 4
        Me.TxtMoneda6.TxtMonedaDecimales = 4
        Me.TxtMoneda7.TxtMonedaDecimales = 4
        Me.TxtMoneda8.TxtMonedaDecimales = 4

        If Me.TextBox9.Text <> "" Then
            codproducto = Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, Principal.EmpCodigo & "AND PRODUCTOACTIVO = 1")
            If codproducto <> 0 Then

                Me.TextBox6.ReadOnly = True
                If detVentas.Rows.Count = cantidadLineas And EstadoDetalle = 0 And Me.Tag = 1 And Not TextBox3.Tag = 22 Or detVentas.Rows.Count = cantidadLineas And EstadoDetalle = 0 And Me.Tag = 2 And Not TextBox3.Tag = 22 Then
                    MsgBox("Ha llegado al límite de lineas: " & Chr(13) & Chr(10) & "grabe este comprobante.!!!", MsgBoxStyle.Critical, "Ventas")
                    TextBox9.Text = ""
                    TextBox9.Focus()
                Else 'si la cantidad de lineas es menor a lo establecido dentro de la configuracion
                    CantidadPaquete = Validar_Tabla("ISNULL(STOCKPAQUETE, 0)", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, Principal.EmpCodigo)
                    If CantidadPaquete = 0 Then
                        CantidadPaquete = 1
                    End If
                    If EstadoDetalle = 0 Then
                        TxtMoneda3.Text = 1
                        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                        TxtMoneda32.Text = 1
                        TxtMoneda32.TextoSQL(TxtMoneda32.Text)
                        TxtMoneda3.Text = TxtMoneda3.Text * Convert.ToDouble(CantidadPaquete)
                        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                    End If

                    Dim ds As New DataSet
                    Dim aux As New DataSet
                    TextBox9.Tag = codproducto
                    ds.Dispose()
                    ds.Clear()

                    If EstadoDetalle <> 2 And Not (sender Is Nothing) _
      Then ''si no esta editando la linea o no se presiona Tab saliendo de la grilla
                        Dim dt As DataTable = funcion.Predeterminado("CODLISTA", "NUMLISTA", "DESLISTA", "TIPOLISTA", Principal.EmpCodigo, "PREDETERMINADO").Tables(0)
                        If dt.Rows.Count = 0 Then
                            Mensaje("No existe lista de precio predeterminada...")
                            TextBox21.Text = "01"
                            TextBox21.Tag = 01
                        Else
#Region "Consulto la lista de precio habilidata para el cobrador"
                            Dim objTipoLista As New sentTipoListaPrecio.TipoListaPrecio
                            'Verifica si esta disponible para el cobrador la lista de precio predeterminada
                            Dim bDisponible As Boolean = objTipoLista.ListaDisponiblePorCobrador(Principal.CodCobrador, CType(dt.Rows(0)("CODLISTA"), Integer))
                            If bDisponible Then
                                TextBox21.Text = CStr(dt.Rows(0)("NUMLISTA"))
                                TextBox21.Tag = dt.Rows(0)("CODLISTA")
                            Else
                                TextBox21.Tag = sentFuncion.ExecuteScalar("SELECT ISNULL(MAX(CODLISTA),0) FROM TIPOLISTA TL" & vbCrLf &
                                "WHERE EXISTS (SELECT 1 FROM COBRADORTIPOLISTA WHERE CODCOBRADOR = " & Principal.CodCobrador & " AND CODLISTA = TL.CODLISTA)")
                                If TextBox21.Tag = 0 Then
                                    MsgBox("Este Cobrador no posee permisos para ninguna Lista de Precio disponible... ", MsgBoxStyle.Information)
                                    TextBox21.Focus()
                                    Exit Sub
                                Else
                                    TextBox21.Text = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", TextBox21.Tag, Principal.EmpCodigo)
                                End If
                            End If
#End Region
                        End If
                    End If
                    listaprecio = TextBox21.Tag

                    ds = sentVentas.Productos_Datos(codproducto, Principal.EmpCodigo, Principal.SucCodigo, listaprecio, TextBox6.Tag)
                    LimpiarDatabindsMoneda()
                    LimpiarDatabinds()
                    estadotxt.DataBindings.Clear()
                    activotxt.DataBindings.Clear()
                    TextBox10.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.DESPRODUCTO"))
                    TextBox10.DataBindings.Add(New System.Windows.Forms.Binding("Tag", ds, "Table.CODMONEDA"))
                    TxtMoneda18.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.ULTIMOCOSTO"))
                    TxtMoneda28.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.COSTOPP"))
                    TxtMoneda19.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.PORCENTAJEIVA"))
                    TxtMoneda20.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.COHEFICIENTEIVA"))
                    TxtMoneda21.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.PORCENTAJEDESCUENTO"))
                    TextBox19.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMESTADOPRODUCTO"))
                    TextBox19.DataBindings.Add(New System.Windows.Forms.Binding("Tag", ds, "Table.PRODUCTOACTIVO"))
                    TxtMoneda17.DataBindings.Add(New System.Windows.Forms.Binding("Tag", ds, "Table.CODLINEA"))
                    TxtMoneda17.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMLINEA"))
                    UltimoCostoPaquete = CDec(ds.Tables(0).Rows(0).Item("ULTIMOCOSTOPAQUETE"))
                    CostoPPPaquete = CDec(ds.Tables(0).Rows(0).Item("COSTOPPPAQUETE"))

                    numlinea = TxtMoneda17.Text

                    'si es exento iva se pone cero el valor de iva
                    If ClienteExento = 1 Then

                        TxtMoneda19.Text = "0"
                        TxtMoneda20.Text = "1"

                    End If

                    If TextBox19.Tag = 0 Then
                        men = "Este producto ya está INACTIVO...Verifique!!!"
                        MsgBox(men, MsgBoxStyle.Critical, "Ventas")
                        Me.TextBox9.Text = ""
                        Me.TextBox9.Focus()
                    Else

                        DecimalCotizacionProducto()

                        'aca se pasa raw a la base auque cambie el formato de visualizacion
                        TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                        TxtMoneda28.TextoSQL(TxtMoneda28.Text)
                        TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                        TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                        TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                        TxtMoneda17.TextoSQL(TxtMoneda17.Text)


                        If EstadoDetalle = 0 Then
                            TxtMoneda4.Text = 0
                        Else
                            precioActual = TxtMoneda4.Text
                        End If

                        SugerirPrecio(codproducto, listaprecio)

                        codmoneda = TextBox6.Tag
                        CotizacionMonedaProducto()

                        If TextBox11.Text = 1 Then
                            Dim precioSinDos As Decimal
                            Dim ivaDotras As Decimal
                            precioSinDos = precioventalista
                            'Se agrego la cifra Numero 2 en el si por que se necesita que muestre el precio con dos numero decimales y la cotizacion se muestra a 4 numeros con el TxtMonedaDecimales ok
                            If CALCIVA = 0 Then
                                ivaDotras = TxtMoneda19.Text
                            Else
                                ivaDotras = TxtMoneda22.Text
                            End If
                            precioSinDos = (precioSinDos + (precioSinDos * ivaDotras) / 100)
                            Dim precioDosCero As Decimal = sentFuncion.Ajuste(precioSinDos, 2)
                            precioDosCero = Math.Round(precioDosCero, canDecimales)
                            TxtMoneda4.Text = precioDosCero
                            TxtMoneda4.TextoSQL(precioDosCero)
                        End If

                        If CantidadPaquete > 0 Then
                            TxtMoneda4.Text = TxtMoneda4.Text / Convert.ToDouble(CantidadPaquete)
                            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                        End If
                        precioventalista = TxtMoneda4.Text

                        If TxtMoneda18.Text = "" Then
                            TxtMoneda18.Text = 0
                        End If
                        ultimocosto = CDec(TxtMoneda18.Text)
                        ' realizamos un ajuste a 2 decimales el precio de la cotizacion de un ultimo comprobante a una nueva moneda
                        If TextBox10.Tag <> TextBox6.Tag Then
                            ultimocosto = sentFuncion.Ajuste(ultimocosto * TxtMoneda15.Text / TxtMoneda1.Text, 2)
                        End If
                        TxtMoneda18.Text = ultimocosto
                        TxtMoneda18.TextoSQL(TxtMoneda18.Text)

                        costopro = CDec(TxtMoneda28.Text)
                        costoproorigen = CDec(TxtMoneda28.Text)
                        ' realizamos un ajuste a 2 decimales el precio de la cotizacion de un ultimo comprobante a una nueva moneda
                        If TextBox10.Tag <> TextBox6.Tag Then
                            costopro = sentFuncion.Ajuste(costopro * TxtMoneda15.Text / TxtMoneda1.Text, 2)
                        End If
                        TxtMoneda28.Text = costopro
                        TxtMoneda28.TextoSQL(TxtMoneda28.Text)

                        If TxtMoneda3.Text.Length = 0 Then
                            TxtMoneda3.Text = 0
                        End If

                        dr = sentVentas.Producto_Sucursal(TextBox9.Tag, txtNumSucursal.Tag)
                        Dim cantact As Decimal = TxtMoneda3.Text
                        Dim cantdisponible As Decimal
                        If dr.HasRows Then
                            While dr.Read
                                cantdisponible = dr("cantidad")
                                If cantdisponible = 0 And StockNegativo = 0 Then
                                    men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                                    agregarNuevoDetalle()
                                    TextBox9.Focus()
                                    MsgBox(men, MsgBoxStyle.Critical, "Ventas")
                                ElseIf cantact > cantdisponible And StockNegativo = 0 Then
                                    men = "Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!"
                                    agregarNuevoDetalle()
                                    TextBox9.Focus()
                                    MsgBox(men, MsgBoxStyle.Critical, "Ventas")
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

                        If Me.cmdGrabar.Enabled And TxtMoneda3.Text <> "" Then

                            Dim cantidad As Decimal = TxtMoneda3.Text
                            Dim precio As Decimal = TxtMoneda4.Text

                            'BUSCA si se pidio autorizar de que no se modifique el precio de lista establecido
                            If ModificaPrecio = 2 Then
                                If precio < precioventalista Then
                                    Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                                    TxtMoneda4.TextoSQL(precioventalista)
                                    TxtMoneda4.Focus()
                                End If
                            End If

                            If TxtMoneda19.Text = 0 Then
                                TxtMoneda5.TextoSQL(cantidad * precio)
                                TxtMoneda6.Text = 0
                            Else
                                TxtMoneda5.Text = 0
                                TxtMoneda6.TextoSQL(cantidad * precio)
                            End If
                        End If

                        If TextBox19.Text.Trim = "NOR" Then
                            TxtMoneda29.Text = porcen
                            TxtMoneda29.ReadOnly = False
                            TxtMoneda30.ReadOnly = False
                            comision = sentFuncion.TraeImporte("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
                        Else
                            TxtMoneda29.ReadOnly = True
                            Dim codestado As Long = Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
                            Dim desestado As String
                            desestado = funcion.Descripcion_Tabla("DESESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", codestado, Principal.EmpCodigo)
                            If desestado = "OFERTA" Then
                                TxtMoneda30.ReadOnly = True
                                comision = Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
                                Dim coddesc As Long = Validar_Tabla("CODDESCUENTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
                                porcen = Validar_Tabla("PORCENTAJEDESCUENTO", "DESCUENTOPRODUCTO", "CODDESCUENTO", coddesc, Principal.EmpCodigo)
                                TxtMoneda29.Text = porcen
                            End If
                        End If
                        TxtMoneda30.Text = comision
                        TxtMoneda29.TextoSQL(TxtMoneda29.Text)
                        TxtMoneda30.TextoSQL(TxtMoneda30.Text)
                        ''estockproducto de la sucursal
                        TxtMoneda31.Text = cantdisponible
                        TxtMoneda31.TextoSQL(TxtMoneda31.Text)

                    End If

                End If
            Else
                Me.limpiarDetalle()
                Mensaje("El codigo de producto no existe")
                Me.TextBox9.Focus()
            End If
        Else
            Me.limpiarDetalle()
            Me.cmdGrabar.Focus()
        End If
    End Sub

    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If Me.cmdGrabar.Enabled = True Then
            If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then
                If TxtMoneda3.Text.Length = 0 Then
                    TxtMoneda3.Text = 0
                End If
                If TxtMoneda29.Text.Length = 0 Then
                    TxtMoneda29.Text = 0
                End If
                If TxtMoneda4.Text.Length = 0 Then
                    TxtMoneda4.Text = 0
                End If

                Dim cantidad, precio, porcendescuento As Decimal
                cantidad = TxtMoneda3.Text
                precio = TxtMoneda4.Text
                porcendescuento = TxtMoneda29.Text
                'BUSCA si se pidio autorizar de que no se modifique el precio de lista establecido
                If ModificaPrecio = 2 Then
                    If precio < precioventalista Then
                        Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                        TxtMoneda4.TextoSQL(precioventalista)
                        precio = precioventalista
                        TxtMoneda4.Focus()
                    End If
                End If
                If TxtMoneda19.Text = 0 Then
                    Dim total As Decimal
                    total = Math.Round(cantidad * (precio - (precio * porcendescuento / 100)), canDecimales)
                    TxtMoneda5.TextoSQL(total)
                    TxtMoneda6.Text = 0
                Else
                    Dim total As Decimal
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(Math.Round(cantidad * (precio - Math.Round((precio * porcendescuento) / 100, canDecimales)), canDecimales))
                    total = Math.Round(cantidad * (precio - (precio * porcendescuento / 100)), canDecimales)
                End If

                cotizacionMP = TxtMoneda1.Text

                If precio * cotizacionMP <= 0 Then
                    Mensaje("Este producto no tiene precio...Verifique!!!")
                    Me.limpiarDetalle()
                    Me.TextBox9.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress 'Afectan la Formapago!!
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then 'Salta al siguiente control
            TxtMoneda11.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated 'Afectan la Formapago!!
        MakeTotales()
    End Sub

#Region "Pago"

    Private Sub LimpiaFormaPago()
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

    Private Sub textfocus2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles textfocus2.GotFocus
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
        Dim Lineas As New DataColumn("Lin", GetType(Long))
        Dim Cuota As New DataColumn("Cuota", GetType(Long))
        Dim Importe As New DataColumn("Importe", GetType(String))
        Dim ImporteBruto As New DataColumn("Vencimiento", GetType(String))

        detCobranza.Columns.Add(Lineas)
        detCobranza.Columns.Add(Cuota)
        detCobranza.Columns.Add(Importe)
        detCobranza.Columns.Add(ImporteBruto)
        Return Nothing
    End Function

#End Region

End Class


End Namespace
