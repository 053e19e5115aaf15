Imports vb = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Data
Imports Microsoft.Office.Interop
Namespace Stock
Partial Public Class CompraCOPIAFennobex
    Inherits System.Windows.Forms.Form
#Region "EVENTOS DE BOTONES PARA LOS FORMULARIOS HIJOS"

#Region "COMPROBANTE"

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If Me.cmdGrabar.Enabled = True Then
            If (Me.cmdGrabar.Text = "&Grabar" Or _
                Me.cmdGrabar.Text = "&GrabarMod.") Then
                If TextBox4.Text.Length > 0 Then

                    Dim numcomprobante As Long = CLng(TextBox4.Text)
                    Dim FechaEmision As String = Fecha1.Text
                    Dim VerificaComp As String = 0
                    Dim Existe As Long
                    Dim UltCom As Long
                    Dim numcom As Long
                    Dim NombComp As String
                    Dim CodProveed As Long
                    NombComp = funcion.Descripcion_Tabla("CONTROLTIMBRADO", "TIPOCOMPROBANTE", " CODCOMPROBANTE ", TextBox3.Tag, EmpCodigo)

                    If Not (TextBox3.Text = "AUC" Or TextBox3.Text = "EX" Or TextBox3.Text = "REVER" Or TextBox3.Text = "TIC") Then
                        If NombComp = 1 Then
                            Dim FechaVal As String = funcion.Descripcion_Tabla("FECHAVALIDEZ", "PROVEEDORTIMBRADO", "CODPROVEEDOR= " & TextBox2.Tag & " AND NUMTIMBRADO ", TextBox24.Text, EmpCodigo)

                            If FechaVal = "0" Then
                                MsgBox("El numero de timbrado no corresponde a ese Proveedor o no se encuentra en PROVEEDOR TIMBRADO. Favor verificar!")
                                limpiar2()
                                TextBox24.Focus()
                                Exit Sub
                            Else
                                If CDate(FechaVal) < CDate(FechaEmision) Then
                                    Mensaje("El timbrado ingresado ha expirado.", WinPopup1)
                                    limpiar2()
                                    TextBox24.Focus()
                                    Exit Sub
                                End If
                            End If
                            TextBox4.SelectionStart = 0
                            TextBox4.SelectionLength = 6
                            Dim indice As Integer
                            Dim puntoexp As String = TextBox4.SelectedText

                            If puntoexp.Trim.Length < 6 Then
                                For indice = 1 To 6 - puntoexp.Trim.Length
                                    puntoexp = "0" & puntoexp
                                Next
                            End If
                            Dim Desde As Long = funcion.Validar_Tabla("DESDENUMERO", "PROVEEDORTIMBRADO", "CODPROVEEDOR=" & TextBox2.Tag & " AND NUMTIMBRADO= " & Val(TextBox24.Text) & " AND PUNTOEXPEDICION ", puntoexp, EmpCodigo)

                            Dim Hasta As Long = funcion.Validar_Tabla("HASTANUMERO", "PROVEEDORTIMBRADO", "CODPROVEEDOR=" & TextBox2.Tag & " AND NUMTIMBRADO= " & Val(TextBox24.Text) & " AND PUNTOEXPEDICION ", puntoexp, EmpCodigo)

                            ACTIVO = funcion.Validar_Tabla("ESTADOTIMBRADO", "PROVEEDORTIMBRADO", "CODPROVEEDOR=" & TextBox2.Tag & " AND NUMTIMBRADO", TextBox24.Text, EmpCodigo)
                            If (numcomprobante < Desde Or numcomprobante > Hasta) Then
                                Mensaje("El numero de comprobante no esta dentro del rango de ese timbrado. Favor verificar!", WinPopup1)

                                TextBox4.Focus()
                                Exit Sub
                            End If

                            If ACTIVO = 0 Then
                                Mensaje("El timbrado ingresado no se encuentra activo. Favor verificar!", WinPopup1)
                                limpiar2()
                                TextBox24.Focus()
                                Exit Sub
                            End If
                        End If
                    End If

                    numcom = CLng(TextBox3.Tag)
                    CodProveed = CLng(TextBox2.Tag)
                    If NombComp = 1 Then
                        Existe = funcion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & numcom & " AND CODPROVEEDOR = " & CodProveed & " AND NROTIMBRADO = " & Val(TextBox24.Text) & "")
                    Else
                        Existe = funcion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & numcom & " AND CODPROVEEDOR = " & CodProveed & "")
                    End If

                    If Existe = 0 Then
                        Mensaje("Codigo nuevo", WinPopup1)
                    Else
                        If (Me.cmdGrabar.Text = "&Grabar") Then
                            TextBox1.Text = Existe
                            If (Me.cmdGrabar.Enabled = True) Then
                                Mensaje("Comprobante ya Existe..!!!", WinPopup1)
                                TextBox4.Focus()
                            Else
                                HabilitarBotones()
                                HabilitarShow()
                                AsignarDataBindsBuscar(CLng(TextBox1.Text))
                                CargarDatos = True
                            End If
                        End If
                    End If

                Else
                    Mensaje("Ingrese número de comprobante..!", WinPopup1)
                End If
            End If
        Else
            If TextBox4.Text.Length > 0 Then
                If TextBox3.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de comprobante", WinPopup1)
                    TextBox3.Focus()
                    Exit Sub
                End If

                Dim numcom As Long = CLng(TextBox3.Tag)

                TextBox4.Text = TextBox4.Text.ToUpper
                Dim Existe As Long = funcion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & numcom & " ")

                TextBox1.Text = Existe

                If Existe = 0 Then
                    Mensaje("Comprobante no Existe!!!", WinPopup1)
                Else
                    HabilitarBotones()
                    AsignarDataBindsBuscar(CLng(TextBox1.Text))
                    CargarDatos = True
                End If
            End If
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox6, Me.Label21, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), WinPopup1)
        If TextBox6.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalCotizacion()
            decimalmoneda()
            MonedaCotizacion()
            PorcentajePredeterminado()
            Dim exento As Long
            exento = funcion.Validar_Tabla("EXENTO", "PROVEEDOR", "NUMPROVEEDOR", Me.TextBox2.Text, EmpCodigo)
            If exento = 0 Then
                VerificaRetencion()
            Else
                Me.TxtMoneda32.Text = 0
                Me.TxtMoneda33.Text = 0
            End If
        End If
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If TextBox7.Text.Trim.Length > 0 Then
            Dim cod As Boolean = True
            cod = funcion.Validar_Tabla_cod_string("NUMRESPONSABLE", "RESPONSABLE", " NUMRESPONSABLE", Me.TextBox7.Text, EmpCodigo)
            If cod = True Then
                Me.Label29.Text = funcion.Descripcion_Tabla("DESRESPONSABLE", "RESPONSABLE", "NUMRESPONSABLE", Me.TextBox7.Text, EmpCodigo)
            Else
                Mensaje("Codigo no existe", WinPopup1)
                Me.TextBox7.Text = ""
                Me.Label29.Text = ""
                Me.TextBox7.Focus()
            End If

        End If
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If Me.TextBox9.Text <> "" Then
            Dim codProducto As Long = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, EmpCodigo & " AND PRODUCTOACTIVO = 1 ")
            manejavenc = funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")

            If (codProducto <> 0) Then
                Dim fila As Integer
                If (EstadoDetalle = 0) Then
                    Dim tot As Decimal = 1
                    TxtMoneda3.Text = tot
                    TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                End If

                Dim valida As Integer = detCompra.Rows.Count

                For fila = 1 To valida
                    If detCompra.Rows(fila - 1).Item("codigo") = TextBox9.Text And EstadoDetalle = 0 And manejavenc = False Then
                        Mensaje("Este producto ya fue ingresado", WinPopup1)
                    End If
                Next

                Dim result As New DataTable


                TextBox9.Tag = codProducto
                result.Rows.Clear()

                result = sentCompras.Productos_Datos(codProducto, EmpCodigo)
                LimpiarDatabindsMoneda()
                LimpiarDatabinds()
                activotxt.DataBindings.Clear()
                TextBox10.DataBindings.Add(New Binding("Text", result, "DESPRODUCTO"))
                TextBox10.DataBindings.Add(New Binding("Tag", result, "CODMONEDA"))

                DecimalCotizacionProducto()
                TxtMoneda4.DataBindings.Add(New Binding("Text", result, "ULTIMOCOSTO"))
                TxtMoneda25.DataBindings.Add(New Binding("Text", result, "COSTOPP"))
                TxtMoneda27.DataBindings.Add(New Binding("Text", result, "STOCKACTUAL"))
                TxtMoneda28.DataBindings.Add(New Binding("Text", result, "COSTOPP"))

                TxtMoneda17.DataBindings.Add(New Binding("Text", result, "PORCENTAJEIVA"))
                TxtMoneda20.DataBindings.Add(New Binding("Text", result, "COHEFICIENTEIVA"))

                TextBox19.DataBindings.Add(New Binding("Tag", result, "PRODUCTOACTIVO"))

                CodigoLinea.DataBindings.Add(New Binding("Text", result, "CODLINEA"))
                LimpiarDatabindsMoneda()
                LimpiarDatabinds()
                TxtMoneda17.TextoSQL(TxtMoneda17.Text)
                TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                CotizacionMonedaProducto()
                TxtMoneda28.TextoSQL(TxtMoneda28.Text)

                If (TextBox19.Tag = 0) Then
                    Mensaje("Este producto ya está INACTIVO...", WinPopup1)
                    TextBox9.Text = ""
                    TextBox9.Focus()
                    Exit Sub
                End If
                codmoneda = TextBox6.Tag


                If TextBox10.Tag <> TextBox6.Tag Then
                    Dim UltimoCosto, costopp, monedacompra, cotizcompra, cotizguarani As Decimal

                    monedacompra = CDec(TxtMoneda4.Text)
                    costopp = CDec(TxtMoneda25.Text)
                    cotizcompra = CDec(TxtMoneda15.Text)
                    cotizguarani = CDec(TxtMoneda1.Text)
                    UltimoCosto = 0
                    Dim CostoPPUlt As Decimal
                    CostoPPUlt = 0

                    UltimoCosto = monedacompra * cotizcompra
                    CostoPPUlt = costopp * cotizcompra

                    UltimoCosto = UltimoCosto / cotizguarani
                    CostoPPUlt = CostoPPUlt / cotizguarani

                    ultimoC = UltimoCosto
                    costoppUltimo = CostoPPUlt
                    TxtMoneda4.Text = UltimoCosto
                    TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                    TxtMoneda25.Text = CostoPPUlt
                    TxtMoneda25.TextoSQL(TxtMoneda25.Text)
                End If

                Dim dbcompra, dbtotal, ivacompra As Decimal
                dbcompra = CDec(TxtMoneda4.Text)
                ivacompra = CDec(TxtMoneda17.Text)

                If candecimales > 0 Then
                    dbtotal = dbcompra + Math.Round(((dbcompra * ivacompra) / 100), 5)
                Else
                    dbtotal = dbcompra + Math.Round(((dbcompra * ivacompra) / 100), candecimales)
                End If


                TxtMoneda4.TextoSQL(dbtotal)


                If Me.cmdGrabar.Enabled And TxtMoneda3.Text <> "" Then
                    Dim cantiadad, costopvigente, alicuotadb As Decimal
                    cantiadad = CDec(TxtMoneda3.Text)
                    costopvigente = CDec(TxtMoneda4.Text)

                    If CDbl(TxtMoneda17.Text) = 0 Then
                        TxtMoneda5.TextoSQL(Math.Round(cantiadad * costopvigente, candecimales))
                        TxtMoneda6.Text = 0
                    Else
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(Math.Round(cantiadad * costopvigente, candecimales))
                    End If
                End If

                If Me.TextBox35.Text = "" Then
                    Me.TextBox35.Text = Me.TextBox8.Text
                    Me.TextBox35.Tag = Me.TextBox8.Tag
                End If

            Else
                agregarNuevoDetalle()
                Mensaje("El codigo de producto no existe", WinPopup1)
                TextBox9.Focus()
            End If
        Else
            agregarNuevoDetalle()
            TextBox11.Focus()
        End If

    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox11, Me.Label35, "CODTIPOGASTODET", "TIPOGASTODET", "DESTIPOGASTODET", "NUMTIPOGASTODET", EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox12, Me.Label32, "CODCENTRO", "CENTROCOSTO", "DESCENTRO", "NUMCENTRO", EmpCodigo), WinPopup1)
    End Sub

#End Region

#Region "VARIOS"

    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Dim lblljj As New Label
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdAceptarOrden, TextBox14, lblljj, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        Dim lblljj As New Label

        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdAceptarOrden, TextBox15, lblljj, "CODORDENCOMPRA", "ORDENCOMPRA WHERE CODPROVEEDOR = " & Val(TextBox2.Tag) & " AND CODCOMPROBANTE = " & Val(TextBox14.Tag) & " AND NUMORDENCOMPRA = " & Val(TextBox15.Text) & " AND CODEMPRESA = " & EmpCodigo & " --", "FECHAORDEN", "NUMORDENCOMPRA", EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdAceptarGasto, TextBox16, Me.Label41, "CODGASTO", "GASTOCOMPRA", "DESGASTO", "NUMGASTO", EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdAceptarGasto, TextBox17, Me.Label45, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), WinPopup1)
        If TextBox17.Text = "" Then
            MonedaPredeterminadaGasto()
        Else
            DecimalCotizacion()
            decimalMonedaGasto()
            MonedaCotizacionGasto()
        End If
    End Sub

    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdAceptarPorcentaje, TextBox18, Me.Label48, "CODTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", "NUMTIPOCLIENTE", EmpCodigo), WinPopup1)
    End Sub

#End Region

#Region "ampliar"
    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If Me.TxtMoneda3.Text.Length = 0 Then
            Me.TxtMoneda3.Text = 0
        End If
        If Me.TxtMoneda4.Text.Length = 0 Then
            Me.TxtMoneda4.Text = 0
        End If
        Dim cantiadad, costopvigente, alicuotadb As Decimal
        cantiadad = CDec(Me.TxtMoneda3.Text)
        costopvigente = CDec(Me.TxtMoneda4.Text)


        If CDbl(Me.TxtMoneda17.Text) = 0 Then
            Me.TxtMoneda5.TextoSQL(Math.Round(cantiadad * costopvigente, candecimales))
            Me.TxtMoneda6.Text = 0
        Else
            Me.TxtMoneda5.Text = 0
            Me.TxtMoneda6.TextoSQL(Math.Round(cantiadad * costopvigente, candecimales))
        End If

    End Sub
    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        Call MakeTotales()
    End Sub
#End Region


#End Region

End Class
End Namespace
