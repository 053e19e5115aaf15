Namespace Stock
Partial Public Class Expedicion
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    ' Declaraciones de Variables
    ' Declaraciones de DataTable

#End Region
    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox4.Text <> "" Then
                If funcion.Validar_Tabla("CODVENTA", "Expedicion", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " ") > 0 Then
                    Mensaje("Número de Comprobante ya Existe.!!!", WinPopup1)
                    TextBox4.Text = ""
                    TextBox4.Focus()
                End If
            End If
        End If
    End Sub
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.TextoSQL(1)
        End If
        If TxtMoneda4.Text = "" Then Exit Sub
        Dim cant As Decimal = TxtMoneda3.Text
        TxtMoneda3.TextoSQL(cant)
        If Me.cmdGrabar.Enabled = True Then
            Dim Stock As Decimal
            Dim Precio As Decimal
            Stock = sentExpedicion.ProductoSucursal(TextBox9.Tag, TextBox17.Tag)
            If Stock = 0 And STOCKNEGATIVO = 0 Then
                Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!", WinPopup1)
                TxtMoneda3.Text = ""
                TextBox9.Focus()
                Exit Sub
            ElseIf cant > Stock And STOCKNEGATIVO = 0 Then
                Mensaje("Este producto no tiene suficiente existencia en esta Sucursal", WinPopup1)
                TxtMoneda3.TextoSQL(Stock)
                TextBox9.Focus()
                Exit Sub
            End If

            Precio = TxtMoneda4.Text
            If ClienteExento <> 1 Then
                If CDbl(TxtMoneda19.Text) = 0 Then
                    TxtMoneda5.TextoSQL(Math.Round(cant * Precio, canDecimales))
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(Math.Round(cant * Precio, canDecimales))
                End If
            Else
                TxtMoneda5.TextoSQL(Math.Round(cant * Precio, canDecimales))
                TxtMoneda6.Text = 0
            End If
        End If
    End Sub
    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If TxtMoneda3.Text = "" Then Exit Sub
        If TxtMoneda4.Text = "" Then Exit Sub
        Dim cant, pre As Decimal
        Dim frmPass As AccesoAdministrador
        If cmdGrabar.Enabled = True Then
            cant = TxtMoneda3.Text
            pre = TxtMoneda4.Text
            If CDec(TxtMoneda4.Text) < 0 Then
                If productoDescuento = False Then
                    Mensaje("Este producto no está configurado como descuento", WinPopup1)
                    limpiarDetalle()
                    TextBox9.Focus()
                    Exit Sub
                Else
                    If MsgBox("Para ingresar un Descuento necesita autorización del Administrador", 1 + 64, "Venta") = 1 Then
                        frmPass = New AccesoAdministrador()
                        frmPass.ShowDialog()
                        frmPass.Dispose()
                        If frmPass.NivelDevuelto = 1 Then
                            Mensaje("Descuento concedido", WinPopup1)
                        Else
                            Mensaje("Descuento cancelado", WinPopup1)
                            limpiarDetalle()
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    Else
                        Mensaje("Descuento cancelado", WinPopup1)
                        limpiarDetalle()
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If
            Else
                If MODIFICAPRECIO = 2 Then
                    If CDec(pre) < precioventalista Then
                        Mensaje("El precio ingresado no puede ser menor al precio de lista", WinPopup1)
                        TxtMoneda4.TextoSQL(precioventalista)
                        pre = precioventalista
                        TxtMoneda4.Focus()
                    End If
                End If
            End If

            If ClienteExento <> 1 Then
                If CDbl(TxtMoneda19.Text) = 0 Then
                    TxtMoneda5.TextoSQL(Math.Round(cant * pre, canDecimales))
                    TxtMoneda6.Text = 0
                    TxtMoneda5.ReadOnly = False
                    TxtMoneda6.ReadOnly = True
                Else
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(Math.Round(cant * pre, canDecimales))
                    TxtMoneda5.ReadOnly = True
                    TxtMoneda6.ReadOnly = False
                End If
            Else
                TxtMoneda5.TextoSQL(Math.Round(cant * pre, canDecimales))
                TxtMoneda6.Text = 0
                TxtMoneda5.ReadOnly = False
                TxtMoneda6.ReadOnly = True
            End If
        End If
    End Sub
    Private Sub TxtMoneda17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda17.Validated
        If TxtMoneda17.Text = "" Then
            TxtMoneda17.TextoSQL(0)
        End If
        If Me.cmdGrabar.Enabled = False Then Exit Sub
        Dim Porcdescuento As Decimal = 0
        Dim Descuento As Decimal = 0
        Dim importeivaNuevo As Decimal = 0
        If CDec(TxtMoneda17.Text) > PORCIENTODESCUENTO Then
            MsgBox("El Porcentaje de Descuento no puede ser mayor a " & PORCIENTODESCUENTO.ToString & vbCrLf & "Consulte con el Administrador", MsgBoxStyle.Information, "Venta")
            TxtMoneda17.TextoSQL(PORCIENTODESCUENTO)
            TxtMoneda17.Focus()
        Else
            If CDbl(Principal.CALCDESC) <> 1 Then Exit Sub
            If Not IsNumeric(TxtMoneda17.Text) Then Exit Sub
            If detExpedicion.Rows.Count = 0 Then Exit Sub
            Dim Cantidad As Decimal
            Dim preventa As Decimal
            Dim i As Integer
            For i = 0 To detExpedicion.Rows.Count - 1
                Cantidad = CDec(detExpedicion.Rows(i).Item("cantidad"))
                preventa = CDec(detExpedicion.Rows(i).Item("precioventabruto"))
                Porcdescuento = (preventa * CDec(TxtMoneda17.Text)) / 100
                Porcdescuento = Math.Round(Porcdescuento, canDecimales)
                Descuento = ((Cantidad * preventa) * CDec(TxtMoneda17.Text)) / 100
                Descuento = Math.Round(Descuento, canDecimales)

                detExpedicion.Rows(i).Item("PorDesc") = TxtMoneda17.Text
                detExpedicion.Rows(i).Item("Descuento") = Descuento
                detExpedicion.Rows(i).Item("precioventaneto") = preventa - Porcdescuento
                importeivaNuevo = CDec(detExpedicion.Rows(i).Item("PrecioVentaBruto")) - Math.Round(CDec(detExpedicion.Rows(i).Item("PrecioVentaBruto")) * CDec(TxtMoneda17.Text) / 100, canDecimales)
                If CDec(detExpedicion.Rows(i).Item("PorIva")) > 0 Then
                    importeivaNuevo = Math.Round(importeivaNuevo / (1 + CDec(detExpedicion.Rows(i).Item("PorIva")) / 100), canDecimales)
                    Dim ivaNuevo As Decimal = (Cantidad * importeivaNuevo * CDec(detExpedicion.Rows(i).Item("poriva"))) / 100
                    detExpedicion.Rows(i).Item("iva") = ivaNuevo
                End If
                detExpedicion.Rows(i).Item("PrecioVentaNeto") = importeivaNuevo
            Next
            MakeTotales()
        End If
    End Sub
#Region " Métodos Propios"
    '-------------------------------------------------------------------------------------
    '    Nombre:	CargarDetalle
    '    Objetivo:	Llena los textbox en la Página Detalle con el Dataset obtenido del 
    ' 				negocio para ser mostrados en la grid.
    '    Recibe:	Ninguno
    '    Devuelve:	Ninguno
    '-------------------------------------------------------------------------------------
    Public Sub CargarDetalle()
        Me.limpiarDetalle()
        'Obtenemos el Dataset con el detalle desde el negocio
        Dim Detalle As DataTable = sentExpedicion.DsRecorrerDetalle(Val(Me.TextBox1.Text))
        detExpedicion.Rows.Clear()
        Try
            Dim i As Integer
            Dim Cantidad As Decimal
            Dim preventabruto As Decimal
            For i = 0 To Detalle.Rows.Count - 1
                'Guardamos en controles TEXTOBX, que no se muestran, el código del Artículo
                'y descripcion, y otros datos útiles para la busqueda de precio, stock y costo
                TextBox9.Tag = Detalle.Rows(i).Item("CODPRODUCTO")
                TextBox9.Text = Detalle.Rows(i).Item("CODIGOBARRA")
                TextBox10.Text = Detalle.Rows(i).Item("DESPRODUCTO")
                TextBox10.Tag = Detalle.Rows(i).Item("CODMONEDA")
                Me.ClienteExento = Detalle.Rows(i).Item("CLIENTEEXENTO")
                Call DecimalProducto()
                Call CotizacionMonedaProducto()
                TxtMoneda19.TextoSQL(CDec(Detalle.Rows(i).Item("IVA")))
                TxtMoneda20.TextoSQL(CDec(Detalle.Rows(i).Item("COHEFICIENTE")))
                Cantidad = Detalle.Rows(i).Item("CANTIDAD")
                TxtMoneda3.TextoSQL(Cantidad)
                preventabruto = Detalle.Rows(i).Item("PRECIOVENTABRUTO")
                TxtMoneda4.TextoSQL(preventabruto)
                TxtMoneda18.TextoSQL(CDec(Detalle.Rows(i).Item("COSTOULTIMO")))
                TxtMoneda21.TextoSQL(CDec(Detalle.Rows(i).Item("DESCUENTO")))
                precioventalista = Detalle.Rows(i).Item("PRECIOVENTALISTA")
                TxtMoneda31.TextoSQL(CDec(Detalle.Rows(i).Item("COSTOPROMEDIO")))
                If Me.ClienteExento <> 1 Then
                    If Detalle.Rows(i).Item("iva") > 0 Then
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(Detalle.Rows(i).Item("IMPORTELINEA"))
                    Else
                        TxtMoneda5.TextoSQL(Detalle.Rows(i).Item("IMPORTELINEA"))
                        TxtMoneda6.Text = 0
                    End If
                Else
                    TxtMoneda5.TextoSQL(Detalle.Rows(i).Item("IMPORTELINEA"))
                    TxtMoneda6.Text = 0
                End If

                Me.MakeDataSet()
                Me.limpiarDetalle()
            Next
        Finally
            'Limpiamos la Tabla donde obtuvimos la Información
            Detalle.Rows.Clear()

            'Creamos o modificamos el dataGrid de acuerdo con los datos obtenidos
            Me.MakeDataStyle()

            Try
                If detExpedicion.Rows.Count <> 0 Then
                    Me.dgDetalle.DataSource = detExpedicion
                    Dim nFila As Integer = Me.detExpedicion.Rows.Count - 1
                    Dim objCell As New DataGridCell(nFila, 0)
                    Me.dgDetalle.CurrentCell = objCell
                Else
                    Me.dgDetalle.TableStyles.Clear()
                    Me.dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
        Me.cmdNuevo.Focus()
    End Sub
    '-------------------------------------------------------------------------------------
    '    Nombre:	MakeTable
    '    Objetivo:	Crea el DataTable in Memory para almacenar el detalle de la Compra, 
    '				la misma está asociada a la grid de la Página Detalle.
    '-------------------------------------------------------------------------------------
    Private Sub MakeTable()
        Me.detExpedicion = New DataTable("detExpedicion")
        ' crea las columnas
        Dim idLin As New DataColumn("Lin", GetType(Long))
        Dim CodProducto As New DataColumn("CodProducto", GetType(String))
        Dim CodigoBarra As New DataColumn("CodigoBarra", GetType(String))
        Dim Desproducto As New DataColumn("Descripcion", GetType(String))
        Dim Codmoneda As New DataColumn("CodMonedaProducto", GetType(String))
        Dim cantidad As New DataColumn("Cantidad", GetType(String))
        Dim PreVentaBruto As New DataColumn("Precioventabruto", GetType(String))
        Dim PreVentaNeto As New DataColumn("Precioventaneto", GetType(String))
        Dim Prelista As New DataColumn("Precioventalista", GetType(String))
        Dim Costopromedio As New DataColumn("Costopromedio", GetType(String))
        Dim UltimoCosto As New DataColumn("UltimoCosto", GetType(String))
        Dim Por_Iva As New DataColumn("PorIva", GetType(String))
        Dim Por_desc As New DataColumn("PorDesc", GetType(String))
        Dim Por_comi As New DataColumn("Porcencomi", GetType(String))
        Dim Descuento As New DataColumn("Descuento", GetType(String))
        Dim Exenta As New DataColumn("Exenta", GetType(String))
        Dim Gravada As New DataColumn("Gravada", GetType(String))
        Dim Iva As New DataColumn("Iva", GetType(String))
        ' Le agrega las columnas al dataTable
        detExpedicion.Columns.Add(idLin)
        detExpedicion.Columns.Add(CodProducto)
        detExpedicion.Columns.Add(CodigoBarra)
        detExpedicion.Columns.Add(Desproducto)
        detExpedicion.Columns.Add(Codmoneda)
        detExpedicion.Columns.Add(cantidad)
        detExpedicion.Columns.Add(PreVentaBruto)
        detExpedicion.Columns.Add(PreVentaNeto)
        detExpedicion.Columns.Add(Prelista)
        detExpedicion.Columns.Add(Costopromedio)
        detExpedicion.Columns.Add(UltimoCosto)
        detExpedicion.Columns.Add(Por_Iva)
        detExpedicion.Columns.Add(Por_desc)
        detExpedicion.Columns.Add(Por_comi)
        detExpedicion.Columns.Add(Descuento)
        detExpedicion.Columns.Add(Exenta)
        detExpedicion.Columns.Add(Gravada)
        detExpedicion.Columns.Add(Iva)
    End Sub
#End Region
End Class
End Namespace
