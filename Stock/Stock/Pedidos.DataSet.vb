Imports Stock.Funcion
Imports Stock.TxtMoneda
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports System.text
Namespace Stock
Partial Public Class Pedidos
    Inherits System.Windows.Forms.Form

    Private Sub MakeDataSet()
        Dim precio, cantidad, cantidadbruta, exenta, gravada, iva As Decimal
        Dim totaldescuento As Decimal
        Dim porceniva, porcendescuento, porcendescuentolinea As Decimal
        Dim coheficienteiva, porcivacero, coheficienteuno As Decimal
        Dim cantidadxiva, porctivaxiva As Decimal
        Dim i As Long
        Dim cantidadtotal As Decimal
        Dim ItmDetalle As Integer
        Dim rowItmDetalle As DataRow = Nothing
        Dim cod_subcat_producto As Decimal = Principal.funcion.Validar_Tabla("CODSUBCATEGORIA", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, Principal.EmpCodigo)

        cantidad = TxtMoneda3.Text
        cantidadbruta = TxtMoneda4.Text
        porcendescuentolinea = TxtMoneda29.Text
        ultimocosto = TxtMoneda18.Text
        porceniva = TxtMoneda19.Text
        coheficienteiva = TxtMoneda20.Text
        porcivacero = 0
        coheficienteuno = 1
        If Principal.CALCIVA = 1 Then
            'HACEMOS PRIMERO EL CALCULO DEL IVA PARA LUEGO OBTENER EL DESCUENTO
            If CDec(TxtMoneda6.Text) = 0 Then
                cantidadxiva = coheficienteiva
                porctivaxiva = porceniva
            Else
                cantidadxiva = coheficienteuno
                porctivaxiva = porcivacero
            End If
        Else
            cantidadxiva = coheficienteiva
            porctivaxiva = porceniva
        End If

        porcendescuento = porcendescuentolinea
        If porcendescuento > 100 Then
            porcendescuento = 100
        End If
        totaldescuento = (cantidadbruta * porcendescuento) / 100
        Dim totaldescuentoLinea As Decimal
        totaldescuentoLinea = (cantidad * cantidadbruta * porcendescuento) / 100


        If ((TxtMoneda6.Text = 0) And Not porcendescuentolinea = 100) Or cantidadxiva = 0 Then
            exenta = cantidad * cantidadbruta
            gravada = 0
            iva = 0
            If precio = 0 Then
                'ESTO ES PARA LAS LINEAS CON PORCENTAJE DE TOTAL NO SEA 100% DEL IMPORTE DE LA LINEA
                precio = cantidadbruta - totaldescuento
            End If
        Else
            exenta = 0
            gravada = cantidad * cantidadbruta
            If precio = 0 Then
                precio = cantidadbruta - totaldescuento
            End If
            precio = Principal.funcion.Ajuste(precio / cantidadxiva, 2)
            iva = Principal.funcion.Ajuste(((cantidad * precio * porctivaxiva) / 100), 2)
        End If


        TxtMoneda18.Text = ultimocosto
        TxtMoneda5.TextoSQL(exenta) : TxtMoneda6.TextoSQL(gravada)

        If EstadoDetalle = 2 Then
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Codigo") = TextBox9.Text
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Descripcion") = TextBox10.Text
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Cantidad") = TxtMoneda3.Text
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("precioventabruto") = TxtMoneda4.Text
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("precioventaneto") = precio
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("precioventalista") = precioventalista
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Exenta") = TxtMoneda5.Text
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Gravada") = TxtMoneda6.Text
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Iva") = iva
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("DescuentoLinea") = TxtMoneda29.Text
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("PorIva") = porctivaxiva
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("PorDesc") = porcendescuento
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Descuento") = totaldescuentoLinea
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("UltimoCosto") = TxtMoneda18.Text
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Costopromedio") = txtmoneda28.Text
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Eliminado") = 0
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Porcencomi") = TxtMoneda30.Text
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("CodProducto") = Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("CodMoneda") = Principal.funcion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("codlista") = TextBox5.Tag
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("numlista") = TextBox5.Text
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("CODPRODUCTOPROMOCION") = codproductopromocion
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("CodSubCat") = cod_subcat_producto
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("CantidadAux") = cantidad
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("CodSubCatPromocion") = 0
            modsubcat = EstadoDetalle
            EstadoDetalle = 0
        Else
            Dim X As Integer
            X = dtDetalle.Rows.Count + 1
            Dim dr As DataRow
            dr = dtDetalle.NewRow
            dr.Item("Lin") = X
            dtDetalle.Rows.Add(dr)
            dtDetalle.Rows(X - 1).Item("Codigo") = TextBox9.Text
            dtDetalle.Rows(X - 1).Item("Descripcion") = TextBox10.Text
            dtDetalle.Rows(X - 1).Item("Cantidad") = TxtMoneda3.Text
            dtDetalle.Rows(X - 1).Item("precioventabruto") = TxtMoneda4.Text
            dtDetalle.Rows(X - 1).Item("precioventaneto") = precio
            dtDetalle.Rows(X - 1).Item("precioventalista") = precioventalista
            dtDetalle.Rows(X - 1).Item("Exenta") = TxtMoneda5.Text
            dtDetalle.Rows(X - 1).Item("Gravada") = TxtMoneda6.Text
            dtDetalle.Rows(X - 1).Item("Iva") = iva
            dtDetalle.Rows(X - 1).Item("PorIva") = porctivaxiva
            dtDetalle.Rows(X - 1).Item("PorDesc") = porcendescuento
            dtDetalle.Rows(X - 1).Item("Descuento") = totaldescuentoLinea
            dtDetalle.Rows(X - 1).Item("DescuentoLinea") = TxtMoneda29.Text
            dtDetalle.Rows(X - 1).Item("UltimoCosto") = TxtMoneda18.Text
            dtDetalle.Rows(X - 1).Item("Costopromedio") = txtmoneda28.Text
            dtDetalle.Rows(X - 1).Item("Eliminado") = 0
            dtDetalle.Rows(X - 1).Item("Porcencomi") = TxtMoneda30.Text
            dtDetalle.Rows(X - 1).Item("CodProducto") = Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            dtDetalle.Rows(X - 1).Item("CodMoneda") = Principal.funcion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            dtDetalle.Rows(X - 1).Item("codlista") = TextBox5.Tag
            dtDetalle.Rows(X - 1).Item("numlista") = TextBox5.Text
            dtDetalle.Rows(X - 1).Item("CODPRODUCTOPROMOCION") = codproductopromocion
            dtDetalle.Rows(X - 1).Item("CodSubCat") = cod_subcat_producto
            dtDetalle.Rows(X - 1).Item("CantidadAux") = cantidad
            dtDetalle.Rows(X - 1).Item("CodSubCatPromocion") = 0
            ItmDetalle = X - 1
            rowItmDetalle = dtDetalle.Rows(X - 1)
            'ESTO ESTA MODIFICADO EL 14 DE AGOSTO 2010 ES PARA QUE CUANDO UN ITEM ES ELIMINADO Y LUEGO SE INGRESA NUEVO Y SE OPRIME GRABAR
        End If
        'se aplica el buscador de promocion
        If Me.cmdGrabar.Enabled = True Then
            Dim tiene_promo_subcat As Integer = 0
            Dim cantidadtotaldesc As String
            Dim X As Long
            cantidadtotal = CDec(TxtMoneda3.Text)
            cod_tipo_cliente = Principal.funcion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo)
            cod_subcat_producto = Principal.funcion.Validar_Tabla("CODSUBCATEGORIA", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, Principal.EmpCodigo)
            Dim cantidadacumulada = dtDetalle.Compute("Sum(CantidadAux)", "CodSubCat=" & cod_subcat_producto)
            If Not cantidadacumulada Is DBNull.Value Then
                cantidadtotaldesc = cantidadacumulada
            End If

            'cuando hay varios items con productos que pertenecen a la promo 
            dr_main = Nothing
            If Principal.funcion.ExecuteScalar("SELECT MAX(CODPROMOCION) FROM PROMOCIONES  WHERE CODPRODUCTO = " & TextBox9.Tag & " AND CODSUCURSAL = " & TextBox17.Tag & " " & " AND CODTIPOCLIENTE = " & cod_tipo_cliente & " AND '" & Fecha1.Text.Replace("'", "''") & "' BETWEEN FECHADESDE AND FECHAHASTA ") = "" Then
                'buscar promocion por producto con fecha actual
                dr = sentpromociones.ExisteProductoEnPromocion(TextBox9.Tag, Fecha1.Text, TxtMoneda3.Text, TextBox5.Tag, TextBox17.Tag, 0)
            Else
                'busca promocion por tipo de cliente
                dr = sentpromociones.ExisteProductoEnPromocion(TextBox9.Tag, Fecha1.Text, TxtMoneda3.Text, TextBox5.Tag, TextBox17.Tag, cod_tipo_cliente)
            End If

            'antes de trabajar con promocion por subcategoria buscamos la mas cercana a la fecha 
            dr2 = sentpromociones.ExisteSubCategoriaEnPromocion(cod_subcat_producto, Fecha1.Text, cantidadtotaldesc, TextBox5.Tag, TextBox17.Tag, cod_tipo_cliente)


            dtDetalle.DefaultView.RowFilter = "CodProductopromocion = " & TextBox9.Tag & " "
            Dim xcantdetalleresultado As Long
            xcantdetalleresultado = dtDetalle.DefaultView.Count - 1

            For X = 0 To xcantdetalleresultado
                If Not X > xcantdetalleresultado Then
                    dtDetalle.DefaultView.Delete(X)
                    xcantdetalleresultado = xcantdetalleresultado - 1
                    X = X - 1
                Else
                    Exit For
                End If
            Next

            dtDetalle.DefaultView.RowFilter = ""
            If Not rowItmDetalle Is Nothing Then ItmDetalle = dtDetalle.Rows.IndexOf(rowItmDetalle)

            'definir si aplica la promocio por producto o por subcategoria de producto
            If dr.HasRows = True And Not dr2.HasRows = True Then

                'antes de hcer las operaciones de la promocion porrproducto vamos buscar si su SUBCATEGORIA DE PRODUCTO  tiene una promocion a nivel de SUBCAT DE PRODUCTO
                If Principal.funcion.ExecuteScalar("SELECT MAX(CODPROMOCION) FROM PROMOCIONES  WHERE CODSUBCATEGORIA = " & cod_subcat_producto & "  AND CODSUCURSAL = " & TextBox17.Tag & " " & " AND '" & Fecha1.Text.Replace("'", "''") & "' BETWEEN FECHADESDE AND FECHAHASTA ") = "" Then
                    dr_main = dr
                    tiene_promo_subcat = 1
                End If
            ElseIf Not dr.HasRows = True And dr2.HasRows = True Then
                'ENTONCES MANDAMOS A PROMOCION POR SUBCATEGORIA 
                dr_main = dr2
                tiene_promo_subcat = 2
            Else
                dr_main = dr2
                tiene_promo_subcat = 2
            End If

            Try
                If Not dr_main Is Nothing Then
                    If dr_main.HasRows Then
                        While dr_main.Read
                            If dr_main("codproductoref") > 0 And dr_main("PorcentajeDescuento") > 0 Then
                                Dim accion As Integer = 0
                                Dim desc_or_bonif As Integer = 0
                                Dim porc_limit As Decimal = 0
                                Dim cant_limit_bonif As Decimal = 0
                                If MsgBox("El producto " & Me.TextBox10.Text.Trim & " posee descuentos y bonificaciones." & vbCrLf & " ¿Desea ingresar los valores para ambos, o solo aplicar el descuento?", MsgBoxStyle.Question + 4, "Tipos de Gastos") = MsgBoxResult.Yes Then
                                    'aplicar el descuento y la bonificacion
                                    accion = 1
                                    desc_or_bonif = 1
                                    Do
                                        porc_limit = InputBox("Ingrese el porcentaje de descuento a aplicar", "Porcentaje", CDec(dr_main("PorcentajeDescuento")) / 2)
                                    Loop While dr_main("PorcentajeDescuento") < porc_limit
                                    Do
                                        cant_limit_bonif = InputBox("Ingrese la cantidad del producto a bonificar", "Bonificación", CDec(dr_main("CANTIDADBON")))
                                    Loop While dr_main("CANTIDADBON") < cant_limit_bonif

                                Else
                                    'seleccionase aplicar el descuento
                                    desc_or_bonif = 1
                                    Do
                                        porc_limit = InputBox("Ingrese el porcentaje de descuento a aplicar", "Porcentaje", dr_main("PorcentajeDescuento"))
                                    Loop While dr_main("PorcentajeDescuento") < porc_limit
                                End If


                                If desc_or_bonif > 0 Then
                                    '---------------------------------------------------------------------------------
                                    'procedimeinto para cuando tiene descuento y bonificacion
                                    '---------------------------------------------------------------------------------
                                    porcendescuento = porc_limit
                                    totaldescuento = (cantidadbruta * porcendescuento) / 100
                                    totaldescuento = Math.Round(totaldescuento, canDecimales)
                                    totaldescuentoLinea = (cantidad * cantidadbruta * porcendescuento) / 100
                                    totaldescuentoLinea = Math.Round(totaldescuentoLinea, canDecimales)
                                    If (TxtMoneda6.Text = 0) Then
                                        exenta = cantidad * cantidadbruta
                                        gravada = 0
                                        iva = 0
                                        precio = cantidadbruta - totaldescuento
                                    Else
                                        exenta = 0
                                        gravada = cantidad * cantidadbruta
                                        precio = cantidadbruta - totaldescuento
                                        If ClienteExento = 1 Then
                                            precio = precio
                                        Else
                                            precio = precio / cantidadxiva
                                        End If
                                        iva = (cantidad * precio * porctivaxiva) / 100
                                    End If
                                    TxtMoneda5.TextoSQL(Math.Round(exenta, canDecimales))
                                    TxtMoneda6.TextoSQL(Math.Round(gravada, canDecimales))
                                    If EstadoDetalle = 2 Then
                                        dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("PorDesc") = porcendescuento
                                        dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Descuento") = totaldescuentoLinea
                                        dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Exenta") = TxtMoneda5.Text
                                        dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Gravada") = TxtMoneda6.Text
                                        dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Iva") = iva
                                    Else
                                        dtDetalle.Rows(ItmDetalle).Item("PorDesc") = porcendescuento
                                        dtDetalle.Rows(ItmDetalle).Item("Descuento") = totaldescuentoLinea
                                        dtDetalle.Rows(ItmDetalle).Item("Exenta") = TxtMoneda5.Text
                                        dtDetalle.Rows(ItmDetalle).Item("Gravada") = TxtMoneda6.Text
                                        dtDetalle.Rows(ItmDetalle).Item("Iva") = iva
                                    End If
                                End If
                                If accion > 0 Then
                                    '----------------------------------------------------------------------------------------------------
                                    Dim totalbonificado As Decimal = Principal.funcion.TraeTotalBonificado(dr_main("codproductoref"), TextBox17.Tag, Principal.EmpCodigo, dr_main("desdefecha"), dr_main("hastafecha"), TextBox9.Tag)
                                    'traer las bonificaciones restantes al numero de promo
                                    Dim cantbon As Decimal = cant_limit_bonif
                                    Dim cantminprometer As Decimal = dr_main("CANTIDADPRO")
                                    Dim numerodepromo As Decimal = Int(cantidadtotal / cantminprometer)
                                    cantbon = cantbon * numerodepromo
                                    If totalbonificado + cantbon <= dr_main("cantidadlimite") Then
                                        '----------------------------------------------------------------------------------------------------
                                        'trasladar cantidad mala
                                        X = dtDetalle.Rows.Count + 1
                                        Dim dr As DataRow
                                        dr = dtDetalle.NewRow
                                        dr.Item("Lin") = X
                                        dtDetalle.Rows.Add(dr)
                                        'aumento la cantidad de productos que se trajeron usando la funcion traer productos bonificados
                                        i = i + 1
                                        TxtMoneda3.TextoSQL(Math.Round(cantbon, 2))
                                        TxtMoneda31.Text = dr_main("COSTOPPREF")
                                        TxtMoneda18.Text = dr_main("COSTOULTIMOREF")
                                        TxtMoneda31.TextoSQL(TxtMoneda31.Text)
                                        TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                                        TxtMoneda35.Text = dr_main("COHEFIREF")
                                        TxtMoneda35.TextoSQL(TxtMoneda35.Text)
                                        cantidadxiva = TxtMoneda35.Text
                                        TxtMoneda35.Text = dr_main("PRECIOVENTA")
                                        TxtMoneda35.TextoSQL(TxtMoneda35.Text)
                                        Dim precioproducto As Decimal = TxtMoneda35.Text
                                        TxtMoneda35.Text = dr_main("PORIVAREF")
                                        TxtMoneda35.TextoSQL(TxtMoneda35.Text)
                                        porctivaxiva = TxtMoneda35.Text
                                        TxtMoneda4.Text = Math.Round(precioproducto * cantidadxiva, 0)
                                        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                                        '---------------------------------------------------------------------------------------------------------------------------------------------
                                        cantidad = CDec(TxtMoneda3.Text)
                                        cantidadbruta = CDec(TxtMoneda4.Text)
                                        '----------------------------------------------
                                        'fin de traer producto promocionado ------------------------------
                                        If porctivaxiva = 0 Then
                                            exenta = cantidad * cantidadbruta
                                            gravada = 0
                                        Else
                                            exenta = 0
                                            gravada = cantidad * cantidadbruta
                                        End If
                                        TxtMoneda5.TextoSQL(Math.Round(exenta, canDecimales))
                                        TxtMoneda6.TextoSQL(Math.Round(gravada, canDecimales))
                                        dtDetalle.Rows(X - 1).Item("Codigo") = dr_main("CODIGOBARRAREF")
                                        dtDetalle.Rows(X - 1).Item("Descripcion") = dr_main("DESPRODUCTOREF")
                                        dtDetalle.Rows(X - 1).Item("Cantidad") = TxtMoneda3.Text
                                        dtDetalle.Rows(X - 1).Item("precioventabruto") = TxtMoneda4.Text
                                        dtDetalle.Rows(X - 1).Item("precioventaneto") = precioproducto
                                        dtDetalle.Rows(X - 1).Item("precioventalista") = precioproducto
                                        dtDetalle.Rows(X - 1).Item("Exenta") = TxtMoneda5.Text
                                        dtDetalle.Rows(X - 1).Item("Gravada") = TxtMoneda6.Text
                                        dtDetalle.Rows(X - 1).Item("Iva") = 0
                                        dtDetalle.Rows(X - 1).Item("PorIva") = porctivaxiva
                                        dtDetalle.Rows(X - 1).Item("PorDesc") = 100
                                        dtDetalle.Rows(X - 1).Item("Descuento") = (cantidad * cantidadbruta)
                                        dtDetalle.Rows(X - 1).Item("DescuentoLinea") = TxtMoneda29.Text
                                        dtDetalle.Rows(X - 1).Item("UltimoCosto") = TxtMoneda18.Text
                                        dtDetalle.Rows(X - 1).Item("Costopromedio") = txtmoneda28.Text
                                        dtDetalle.Rows(X - 1).Item("Eliminado") = 0
                                        dtDetalle.Rows(X - 1).Item("Porcencomi") = TxtMoneda30.Text
                                        dtDetalle.Rows(X - 1).Item("CodProducto") = dr_main("CODPRODUCTOREF")
                                        dtDetalle.Rows(X - 1).Item("CodMoneda") = dr_main("CODMONEDAPRODUCTOREF")
                                        dtDetalle.Rows(X - 1).Item("CodProductoPromocion") = TextBox9.Tag
                                        dtDetalle.Rows(X - 1).Item("codlista") = TextBox5.Tag
                                        dtDetalle.Rows(X - 1).Item("numlista") = TextBox5.Text
                                        dtDetalle.Rows(X - 1).Item("CodSubCatPromocion") = cod_subcat_producto
                                    End If
                                End If
                            ElseIf dr_main("codproductoref") > 0 Then
                                'ACA buscar por codigo producto ref
                                Dim totalbonificado As Decimal = Principal.funcion.TraeTotalBonificado(dr_main("codproductoref"), TextBox17.Tag, Principal.EmpCodigo, dr_main("desdefecha"), dr_main("hastafecha"), TextBox9.Tag)
                                'traer las bonificaciones restantes al numero de promo
                                Dim cantbon As Decimal = dr_main("CANTIDADBON")
                                Dim cantminprometer As Decimal = dr_main("CANTIDADPRO")
                                Dim numerodepromo As Decimal = Int(cantidadtotal / cantminprometer)
                                If numerodepromo = 0 Then
                                    numerodepromo = 1
                                End If
                                cantbon = cantbon * numerodepromo
                                If totalbonificado + cantbon <= dr_main("cantidadlimite") Then
                                    'trasladar cantidad mala
                                    X = dtDetalle.Rows.Count + 1
                                    Dim dr As DataRow
                                    dr = dtDetalle.NewRow
                                    dr.Item("Lin") = X
                                    dtDetalle.Rows.Add(dr)
                                    'aumento la cantidad de productos que se trajeron usando la funcion traer productos bonificados
                                    i = i + 1
                                    TxtMoneda3.TextoSQL(Math.Round(cantbon, 2))
                                    TxtMoneda31.Text = dr_main("COSTOPPREF")
                                    TxtMoneda18.Text = dr_main("COSTOULTIMOREF")
                                    TxtMoneda31.TextoSQL(TxtMoneda31.Text)
                                    TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                                    TxtMoneda35.Text = dr_main("COHEFIREF")
                                    TxtMoneda35.TextoSQL(TxtMoneda35.Text)
                                    cantidadxiva = TxtMoneda35.Text
                                    TxtMoneda35.Text = dr_main("PRECIOVENTA")
                                    TxtMoneda35.TextoSQL(TxtMoneda35.Text)
                                    Dim precioproducto As Decimal = TxtMoneda35.Text
                                    TxtMoneda35.Text = dr_main("PORIVAREF")
                                    TxtMoneda35.TextoSQL(TxtMoneda35.Text)
                                    porctivaxiva = TxtMoneda35.Text
                                    TxtMoneda4.Text = Math.Round(precioproducto * cantidadxiva, 0)
                                    TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                                    '---------------------------------------------------------------------------------------------------------------------------------------------
                                    cantidad = CDec(TxtMoneda3.Text)
                                    cantidadbruta = CDec(TxtMoneda4.Text)
                                    '----------------------------------------------
                                    'fin de traer producto promocionado ------------------------------
                                    If porctivaxiva = 0 Then
                                        exenta = cantidad * cantidadbruta
                                        gravada = 0
                                    Else
                                        exenta = 0
                                        gravada = cantidad * cantidadbruta
                                    End If
                                    TxtMoneda5.TextoSQL(Math.Round(exenta, canDecimales))
                                    TxtMoneda6.TextoSQL(Math.Round(gravada, canDecimales))
                                    dtDetalle.Rows(X - 1).Item("Codigo") = dr_main("CODIGOBARRAREF")
                                    dtDetalle.Rows(X - 1).Item("Descripcion") = dr_main("DESPRODUCTOREF")
                                    dtDetalle.Rows(X - 1).Item("Cantidad") = TxtMoneda3.Text
                                    dtDetalle.Rows(X - 1).Item("precioventabruto") = TxtMoneda4.Text
                                    dtDetalle.Rows(X - 1).Item("precioventaneto") = precioproducto
                                    dtDetalle.Rows(X - 1).Item("precioventalista") = precioproducto
                                    dtDetalle.Rows(X - 1).Item("Exenta") = TxtMoneda5.Text
                                    dtDetalle.Rows(X - 1).Item("Gravada") = TxtMoneda6.Text
                                    dtDetalle.Rows(X - 1).Item("Iva") = 0
                                    dtDetalle.Rows(X - 1).Item("PorIva") = porctivaxiva
                                    dtDetalle.Rows(X - 1).Item("PorDesc") = 100
                                    dtDetalle.Rows(X - 1).Item("Descuento") = (cantidad * cantidadbruta)
                                    dtDetalle.Rows(X - 1).Item("DescuentoLinea") = TxtMoneda29.Text
                                    dtDetalle.Rows(X - 1).Item("UltimoCosto") = TxtMoneda18.Text
                                    dtDetalle.Rows(X - 1).Item("Costopromedio") = txtmoneda28.Text
                                    dtDetalle.Rows(X - 1).Item("Eliminado") = 0
                                    dtDetalle.Rows(X - 1).Item("Porcencomi") = TxtMoneda30.Text
                                    dtDetalle.Rows(X - 1).Item("CodProducto") = dr_main("CODPRODUCTOREF")
                                    dtDetalle.Rows(X - 1).Item("CodMoneda") = dr_main("CODMONEDAPRODUCTOREF")
                                    dtDetalle.Rows(X - 1).Item("CodProductoPromocion") = TextBox9.Tag
                                    dtDetalle.Rows(X - 1).Item("codlista") = TextBox5.Tag
                                    dtDetalle.Rows(X - 1).Item("numlista") = TextBox5.Text
                                    dtDetalle.Rows(X - 1).Item("CodSubCatPromocion") = cod_subcat_producto
                                    ItmDetalle = X - 1
                                End If
                            Else
                                '============================================================================================
                                'si es la promocion no tiene productos ref
                                'porcenDESCUENTO = porcentaje total de descuento
                                'PARA PRODUCTOS LOS PORCENTAJES DE DESCUENTOS PUESTO QUE EL PRODUCTO EN SI ES LA PROMO
                                '============================================================================================
                                porcendescuento = dr_main("PorcentajeDescuento")

                                'si esta condicionado que cuando hay varios item solo entra aca una vez
                                If tiene_promo_subcat = 1 Then
                                    totaldescuento = (cantidadbruta * porcendescuento) / 100
                                    totaldescuento = Math.Round(totaldescuento, canDecimales)
                                    totaldescuentoLinea = (cantidad * cantidadbruta * porcendescuento) / 100
                                    totaldescuentoLinea = Math.Round(totaldescuentoLinea, canDecimales)
                                    If (TxtMoneda6.Text = 0) Then
                                        exenta = cantidad * cantidadbruta
                                        gravada = 0
                                        iva = 0
                                        precio = cantidadbruta - totaldescuento
                                    Else
                                        exenta = 0
                                        gravada = cantidad * cantidadbruta
                                        precio = cantidadbruta - totaldescuento
                                        If ClienteExento = 1 Then
                                            precio = precio
                                        Else
                                            precio = precio / cantidadxiva
                                        End If
                                        iva = (cantidad * precio * porctivaxiva) / 100
                                    End If
                                    TxtMoneda5.TextoSQL(Math.Round(exenta, canDecimales))
                                    TxtMoneda6.TextoSQL(Math.Round(gravada, canDecimales))
                                    If EstadoDetalle = 2 Then
                                        dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("PorDesc") = dr_main("PorcentajeDescuento")
                                        dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Descuento") = totaldescuentoLinea
                                        dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Exenta") = TxtMoneda5.Text
                                        dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Gravada") = TxtMoneda6.Text
                                        dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Iva") = iva
                                    Else

                                        dtDetalle.Rows(ItmDetalle).Item("PorDesc") = dr_main("PorcentajeDescuento")
                                        dtDetalle.Rows(ItmDetalle).Item("Descuento") = totaldescuentoLinea
                                        dtDetalle.Rows(ItmDetalle).Item("Exenta") = TxtMoneda5.Text
                                        dtDetalle.Rows(ItmDetalle).Item("Gravada") = TxtMoneda6.Text
                                        dtDetalle.Rows(ItmDetalle).Item("Iva") = iva
                                    End If
                                Else
                                    For iddd = 0 To Me.dtDetalle.Rows.Count - 1
                                        If Not IsDBNull(dtDetalle.Rows(iddd).Item("CodSubCat")) Then

                                            If dtDetalle.Rows(iddd).Item("CodSubCat") = cod_subcat_producto Then

                                                cantidadbruta = dtDetalle.Rows(iddd).Item("precioventabruto")
                                                cantidad = dtDetalle.Rows(iddd).Item("Cantidad")
                                                porctivaxiva = dtDetalle.Rows(iddd).Item("PorIva")
                                                porcendescuento = dr_main("PorcentajeDescuento")
                                                totaldescuento = (cantidadbruta * porcendescuento) / 100
                                                totaldescuento = Math.Round(totaldescuento, canDecimales)
                                                totaldescuentoLinea = (cantidad * cantidadbruta * porcendescuento) / 100
                                                totaldescuentoLinea = Math.Round(totaldescuentoLinea, canDecimales)
                                                If (TxtMoneda6.Text = 0) Then
                                                    exenta = cantidad * cantidadbruta
                                                    gravada = 0
                                                    iva = 0
                                                    precio = cantidadbruta - totaldescuento
                                                Else
                                                    exenta = 0
                                                    gravada = cantidad * cantidadbruta
                                                    precio = cantidadbruta - totaldescuento
                                                    If ClienteExento = 1 Then
                                                        precio = precio
                                                    Else
                                                        precio = precio / cantidadxiva
                                                    End If
                                                    iva = (cantidad * precio * porctivaxiva) / 100
                                                End If
                                                TxtMoneda5.Text = exenta
                                                TxtMoneda6.Text = gravada
                                                TxtMoneda5.TextoSQL(TxtMoneda5.Text)
                                                TxtMoneda6.TextoSQL(TxtMoneda6.Text)
                                                If EstadoDetalle = 2 Then
                                                    dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("PorDesc") = dr_main("PorcentajeDescuento")
                                                    dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Descuento") = totaldescuentoLinea
                                                    dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Exenta") = TxtMoneda5.Text
                                                    dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Gravada") = TxtMoneda6.Text
                                                    dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Iva") = iva
                                                Else
                                                    dtDetalle.Rows(iddd).Item("PorDesc") = dr_main("PorcentajeDescuento")
                                                    dtDetalle.Rows(iddd).Item("Descuento") = totaldescuentoLinea
                                                    dtDetalle.Rows(iddd).Item("Exenta") = TxtMoneda5.Text
                                                    dtDetalle.Rows(iddd).Item("Gravada") = TxtMoneda6.Text
                                                    dtDetalle.Rows(iddd).Item("Iva") = iva
                                                End If
                                            End If
                                        End If
                                    Next


                                End If
                            End If
                        End While
                    End If
                Else
                    If Not dr2.HasRows And modsubcat = 2 Then

                        dtDetalle.DefaultView.RowFilter = "CodSubCatPromocion = " & cod_subcat_producto & " "
                        xcantdetalleresultado = dtDetalle.DefaultView.Count - 1
                        For X = 0 To xcantdetalleresultado
                            If Not X > xcantdetalleresultado Then
                                dtDetalle.DefaultView.Delete(X)
                                xcantdetalleresultado = xcantdetalleresultado - 1
                                X = X - 1
                            Else
                                Exit For
                            End If
                        Next

                        dtDetalle.DefaultView.RowFilter = ""

                        Dim xc As Long

                        For xc = 0 To Me.dtDetalle.Rows.Count - 1
                            cantidad = dtDetalle.Rows(xc).Item("cantidad")
                            cantidadbruta = dtDetalle.Rows(xc).Item("precioventabruto")
                            porcendescuentolinea = 0
                            ultimocosto = dtDetalle.Rows(xc).Item("UltimoCosto")
                            porceniva = dtDetalle.Rows(xc).Item("PorIva")
                            coheficienteiva = 1 + (porceniva / 100)
                            porcivacero = 0
                            coheficienteuno = 1


                            If Not IsDBNull(dtDetalle.Rows(xc).Item("CodSubCat")) Then
                                If dtDetalle.Rows(xc).Item("CodSubCat") = cod_subcat_producto Then

                                    cantidadbruta = dtDetalle.Rows(xc).Item("precioventabruto")
                                    cantidad = dtDetalle.Rows(xc).Item("Cantidad")
                                    porctivaxiva = dtDetalle.Rows(xc).Item("PorIva")
                                    porcendescuento = porcendescuentolinea
                                    totaldescuento = (cantidadbruta * porcendescuento) / 100
                                    totaldescuento = Math.Round(totaldescuento, canDecimales)
                                    totaldescuentoLinea = (cantidad * cantidadbruta * porcendescuento) / 100
                                    totaldescuentoLinea = Math.Round(totaldescuentoLinea, canDecimales)
                                    If (TxtMoneda6.Text = 0) Then
                                        exenta = cantidad * cantidadbruta
                                        gravada = 0
                                        iva = 0
                                        precio = cantidadbruta - totaldescuento
                                    Else
                                        exenta = 0
                                        gravada = cantidad * cantidadbruta
                                        precio = cantidadbruta - totaldescuento
                                        If ClienteExento = 1 Then
                                            precio = precio
                                        Else
                                            precio = precio / cantidadxiva
                                        End If
                                        iva = (cantidad * precio * porctivaxiva) / 100
                                    End If
                                    TxtMoneda5.Text = exenta
                                    TxtMoneda6.Text = gravada
                                    TxtMoneda5.TextoSQL(TxtMoneda5.Text)
                                    TxtMoneda6.TextoSQL(TxtMoneda6.Text)
                                    dtDetalle.Rows(xc).Item("PorDesc") = 0
                                    dtDetalle.Rows(xc).Item("Descuento") = totaldescuentoLinea
                                    dtDetalle.Rows(xc).Item("Exenta") = TxtMoneda5.Text
                                    dtDetalle.Rows(xc).Item("Gravada") = TxtMoneda6.Text
                                    dtDetalle.Rows(xc).Item("Iva") = iva
                                End If
                            End If
                        Next
                        'se modifico el 26 de abril 2010 switch subcat este a cero en vez de cancelar luego de ejecutar esto operaciones con la subcat producto
                        modsubcat = 0
                    End If
                End If
            Finally
                Try
                    dr.Close()
                    dr2.Close()
                    If Not dr_main Is Nothing Then dr_main.Close()
                Catch ex As Exception
                    MsgBox(ex.ToString)
                End Try
            End Try

        End If

        MakeTotales()
    End Sub

End Class
End Namespace
