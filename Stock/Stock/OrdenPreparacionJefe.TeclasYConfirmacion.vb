Option Compare Text
Imports System.Data.SqlClient
Imports Funcion
Imports vb = Microsoft.VisualBasic
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Namespace stock
Partial Public Class OrdenPreparacionJefe
    Inherits System.Windows.Forms.Form

    Private Sub TextBox32_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox32.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then ' enter
                TextBox9.Focus()
            End If
        End If
        If (KeyAscii = 42) Then
            Buscar_Tabla_Ultimo("PC inner join SUCURSAL S on PC.CODSUCURSAL = S.CODSUCURSAL inner join DETPC D on D.IP = PC.IP and D.CODSUCURSAL = S.CODSUCURSAL", _
                                "rtrim(PC.NOMBRE) + ' ' + rtrim(PC.DESCRIPCION)", "S.CODSUCURSAL", "rtrim(PC.IP)", "Punto de Preparación", _
                                "D.CODCOMPROBANTE in(select CODCOMPROBANTE from TIPOCOMPROBANTE where NUMTIPOCOMPRO = '" & Replace(TextBox35.Text.Trim, "'", "''") & "') --", _
                                "", "", "S.DESSUCURSAL", "Sucursal PC", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox32.Tag = Campo_clave_tablas
                TextBox32.Text = Campo_numero_tablas
                Label53.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CheckBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            If Me.CheckBox1.Checked = False Then
                Me.TextBox9.Focus()
            Else
                Me.cmdGrabar.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then ' enter
            TxtMoneda13.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then ' enter
            btnVolcar2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then ' enter
            TxtMoneda13.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then ' enter
            TxtMoneda13.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then ' enter
            TxtMoneda13.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then ' enter
            TxtMoneda13.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda13.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda13.Focus()
        End Select
    End Sub
    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda13.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda13.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda13.Validated
        If TxtMoneda13.Text = "" Then
            TxtMoneda13.Text = 0
        End If

        Dim CantxEnt As Decimal = CDec(TxtMoneda3.Text)
        Dim CantxPrep As Decimal = CDec(TxtMoneda11.Text)
        Dim Canetregada As Decimal = CDec(TxtMoneda12.Text)
        Dim pendiente As Decimal = CDec(TxtMoneda4.Text)
        Dim cantidadpreparada As Decimal = CDec(TxtMoneda13.Text)
        Dim canstocktotal As Decimal
        Dim canstock As Decimal

        canstocktotal = sentVentas.ExistenciaTotalProducto(TextBox9.Tag, EmpCodigo)
        If cantidadpreparada > Canetregada Then
            Mensaje("Debe ingresar una cantidad que no supere lo pendiente.")
            TxtMoneda13.Focus()
            Exit Sub
        End If

        If cantidadpreparada > pendiente Then
            Mensaje("No puede preparar una cantidad mayor a la Pendiente.")
            TxtMoneda13.Text = 0
            TxtMoneda13.Focus()
            Exit Sub
        End If

        If cantidadpreparada > pendiente Then
            Mensaje("No puede preparar una cantidad mayor a la Pendiente A Entregar")
            TxtMoneda13.Text = 0
            TxtMoneda13.Focus()
            Exit Sub
        End If

        agregarDetalle()


    End Sub
    Private Sub confirmarVentaMercaderiaSinStock()
        Dim ventana As New frmMensajeSiNo
        sino = ""
        ventana.TextBox19.Focus()
        ventana.Text = "ADVERTENCIA "
        ventana.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK EN ESTE DEPÓSITO "
        ventana.Label1.Text = "DESEA VERIFICAR EXISTENCIA? "
        ventana.ShowDialog()
        sino = ventana.TextBox19.Text.Trim.ToUpper
        ventana.Dispose()
    End Sub
    Private Sub confirmarVentaMercaderiaSinStock2(CantStockTotal As Decimal)
        Dim cantidadpreparada As Decimal = CDec(TxtMoneda13.Text)
        Dim ventana As New frmMensajeSiNo
        sino = ""
        ventana.TextBox19.Focus()
        ventana.Text = "ADVERTENCIA "
        ventana.Label35.Text = "ESTE PRODUCTO NO TIENE SUFICIENTE STOCK."
        ventana.Label5.Text = "Existencia Total Disponible: " & Math.Round(CantStockTotal, 2) & ""
        ventana.Label1.Text = "DESEA VERIFICAR EXISTENCIA? "
        ventana.Label4.Text = "Cantidad que necesita adquirir: " & Math.Round(cantidadpreparada - CantStockTotal, 2) & ""
        ventana.ShowDialog()
        sino = ventana.TextBox19.Text.Trim.ToUpper
        ventana.Dispose()
    End Sub
    Private Sub confirmarVentaMercaderiaSinStockParcial(CantStock As Decimal, CantStockTotal As Decimal)
        Dim ventana As New frmMensajeSiNo
        sino = ""
        ventana.TextBox19.Focus()
        ventana.Text = "ADVERTENCIA "
        ventana.Label35.Text = "NO TIENE SUFICIENTE STOCK EN ESTA SUCURSAL"
        ventana.Label5.Text = "Existencia Disponible: " & Math.Round(CantStock, 2) & ""
        ventana.Label1.Text = "LA DIFERENCIA SE ENCUENTRA EN DEPOSITOS NO DEPENDIENTES"
        ventana.Label4.Text = "Existencia Disponible en otras sucursales: " & Math.Round(CantStockTotal - CantStock, 2) & ""
        ventana.ShowDialog()
        sino = ventana.TextBox19.Text.Trim.ToUpper
        ventana.Dispose()

    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, _
                                                                       TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))

        If TextBox3.Text.Length > 0 Then
            If Not TextBox3.Tag = 0 Then
                'Debe acceder al tipo comprobante con NUMTIPOCOMRPO que es su comprobante para  poder realizar la orden de preparación.
                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo, True)
                If Label20.Text = "" Then
                    Mensaje("Este comprobante no tiene un rango de numero asignado")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                End If
            End If
        End If
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If Me.cmdGrabar.Enabled = False Then Exit Sub
        If TextBox4.Text = "" Then Mensaje("Debe ingresar el numero de Comprobante") : TextBox3.Focus() : Exit Sub

        Dim compro_tag As Long
        Dim compro2 As String

        Dim entTotal As Boolean = True
        Dim prepTotal As Boolean = True
        Dim CantTotal1 As Long = 0
        Dim CantTotal2 As Long = 0

        compro_tag = CLng(TextBox3.Tag)
        '--------------------------------------------------------------------------------verifico si el comprobante tiene ordenes de entrega asociadas y pendientes---

        existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND FECHAVENTA = '" & Replace(TextBox5.Text, "'", "''") & "' AND CODCOMPROBANTE = " & compro_tag & "  ", True)

        TextBox1.Text = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND FECHAVENTA = '" & Replace(TextBox5.Text, "'", "''") & "' AND CODCOMPROBANTE = " & compro_tag & " ", True)

        dr = sentOrdenPreparacion.drDetalleVentas(Val(TextBox1.Text))

        'verifico la cantidad del detalle

        While (dr.Read.Equals(True))

            If dr("CANTIDADVENTA") = dr("CANTIDADENTREGA") Then
                CantTotal1 = CantTotal1 + 1
            Else
                CantTotal2 = CantTotal2 + 1
                entTotal = False
            End If

            If dr("CANTIDADVENTA") = dr("CANTIDADPREPARADA") Then
                CantTotal1 = CantTotal1 + 1
            Else
                CantTotal2 = CantTotal2 + 1
                prepTotal = False
            End If
        End While
        dr.Close()

        Dim ordenAnterior As String = ""
        ' verifica si hay ordenes de preparacion pendientes asociadas al comprobante
        If existeCompro <> 0 Then
            ordenAnterior = sentFuncion.ExecuteScalar("select ISNULL(MAX(CONVERT(NUMERIC(20),OPR.NUMORPREPARACION)),0) NUMORPREPARACION from ORDENPREPARACION OPR WHERE OPR.CODVENTA = " & existeCompro & " HAVING ISNULL(SUM(OPR.PENDIENTE),0)<>0  ")
            If ordenAnterior <> "" Then
                Dim Datos As String = "Este comprobante cuenta con la orden N°: " & ordenAnterior & ",asociada y esta pendiente. Verifique!!!"
                System.Windows.Forms.MessageBox.Show(Datos)
                Mensaje("La orden N°: " & ordenAnterior & ",asociada de este comprobante,aun no se preparo!!!")
                TextBox4.Text = ""
                TextBox4.Focus()
                Exit Sub
            End If
        End If

        '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------
        If (existeCompro = 0) Then
            Mensaje("Comprobante de Ventas no Existe, VERIFIQUE LA FECHA DEL MISMO ")
            TextBox5.Focus()
            Exit Sub
        End If
        Dim estado As Long = sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", existeCompro, EmpCodigo, True)
        If estado = 1 Then

            Mensaje("Esta venta se encuentra anulada, no se puede entregar")
            TextBox4.Text = ""
            TextBox4.Focus()
            Exit Sub
        End If
        If Not entTotal = True And Not prepTotal = True Then 'sino ha sido entregado y sino ha sido preparado
            compro2 = TextBox1.Text
            AsignarDataBindsBuscar(CLng(compro2))
            If detPreparar.Rows.Count > 0 Then
                For i As Integer = 0 To detPreparar.Rows.Count - 1
                    detPreparar.Rows(i).Item("DEPOSITO") = IpMaquina
                Next
            End If
            DeshabilitarBotones()

            TextBox32.Text = IpMaquina
            TextBox32.Tag = TextBox17.Tag
            TextBox32_Validated(Nothing, Nothing)
            TextBox32.Enabled = False
            TextBox5.Focus()
        Else
            If (entTotal = True) Then
                Mensaje("Este comprobante ya fue entregado en su totalidad")
                TextBox4.Text = ""
                TextBox4.Focus()
                Exit Sub
            End If
            compro2 = TextBox1.Text
            AsignarDataBindsBuscar(CLng(compro2))
            If detPreparar.Rows.Count > 0 Then
                For i As Integer = 0 To detPreparar.Rows.Count - 1
                    detPreparar.Rows(i).Item("DEPOSITO") = IpMaquina
                Next
            End If
            TextBox32.Text = IpMaquina
            TextBox32.Tag = TextBox17.Tag
            TextBox32_Validated(Nothing, Nothing)
            TextBox32.Enabled = False
            CheckBox1.Focus()
            If (prepTotal = True) Then
                Mensaje("Este comprobante ya fue preparado en su totalidad")
                TextBox4.Text = ""
                TextBox4.Focus()
                Exit Sub
            End If
            compro2 = TextBox1.Text
            AsignarDataBindsBuscar(CLng(compro2))
            If detPreparar.Rows.Count > 0 Then
                For i As Integer = 0 To detPreparar.Rows.Count - 1
                    detPreparar.Rows(i).Item("DEPOSITO") = IpMaquina
                Next
            End If
            TextBox32.Text = IpMaquina
            TextBox32.Tag = TextBox17.Tag
            TextBox32_Validated(Nothing, Nothing)
            TextBox32.Enabled = False
            CheckBox1.Focus()
        End If


    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If Me.cmdGrabar.Enabled = False Then Exit Sub
        If TextBox4.Text = "" Then Mensaje("Debe ingresar el numero de Comprobante") : TextBox3.Focus() : Exit Sub
        Dim compro_tag As Long
        Dim compro2 As String
        Dim entTotal As Boolean = True
        Dim prepTotal As Boolean = True
        Dim CantTotal1 As Long = 0
        Dim CantTotal2 As Long = 0
        compro_tag = CLng(TextBox3.Tag)
        '--------------------------------------------------------------------------------verifico si el comprobante tiene ordenes de entrega asociadas y pendientes---

        existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND FECHAVENTA = '" & Replace(TextBox5.Text, "'", "''") & "' AND CODCOMPROBANTE = " & compro_tag & "  ", True)


        TextBox1.Text = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND FECHAVENTA = '" & Replace(TextBox5.Text, "'", "''") & "' AND CODCOMPROBANTE = " & compro_tag & " ", True)


        dr = sentOrdenPreparacion.drDetalleVentas(Val(TextBox1.Text))

        'verifico la cantidad del detalle

        While (dr.Read.Equals(True))

            If dr("CANTIDADVENTA") = dr("CANTIDADENTREGA") Then
                CantTotal1 = CantTotal1 + 1
            Else
                CantTotal2 = CantTotal2 + 1
                entTotal = False
            End If

            If dr("CANTIDADVENTA") = dr("CANTIDADPREPARADA") Then
                CantTotal1 = CantTotal1 + 1
            Else
                CantTotal2 = CantTotal2 + 1
                prepTotal = False
            End If
        End While
        dr.Close()

        Dim ordenAnterior As String = ""
        ' verifica si hay ordenes de preparacion pendientes asociadas al comprobante
        If existeCompro <> 0 Then
            ordenAnterior = sentFuncion.ExecuteScalar("select ISNULL(MAX(CONVERT(NUMERIC(20),OPR.NUMORPREPARACION)),0) NUMORPREPARACION from ORDENPREPARACION OPR WHERE OPR.CODVENTA = " & existeCompro & " HAVING ISNULL(SUM(OPR.PENDIENTE),0)<>0  ")
            If ordenAnterior <> "" Then
                MsgBox("Este comprobante cuenta con la orden N°: " & ordenAnterior & ",asociada y esta pendiente. Verifique!!!", MsgBoxStyle.Critical, "ATENCIÓN")
                TextBox4.Text = ""
                TextBox4.Focus()
                Exit Sub
            End If
        End If

        '-------------------------------------------------------------------------------------------------------------------------------------------------------------------------

        If (existeCompro = 0) Then
            Mensaje("Comprobante de Ventas no Existe")
            TextBox4.Text = ""
            TextBox4.Focus()
            Exit Sub
        End If
        Dim estado As Long = sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", existeCompro, EmpCodigo, True)
        If estado = 1 Then

            Mensaje("Esta venta se encuentra anulada, no se puede entregar")
            TextBox4.Text = ""
            TextBox4.Focus()
            Exit Sub
        End If
        If (entTotal = True) Then
            Mensaje("Este comprobante ya fue entregado en su totalidad")
            TextBox4.Text = ""
            TextBox4.Focus()
            Exit Sub
        End If
        compro2 = TextBox1.Text
        AsignarDataBindsBuscar(CLng(compro2))
        If detPreparar.Rows.Count > 0 Then
            For i As Integer = 0 To detPreparar.Rows.Count - 1
                detPreparar.Rows(i).Item("DEPOSITO") = IpMaquina
            Next
        End If
        TextBox32.Text = IpMaquina
        TextBox32.Tag = TextBox17.Tag
        TextBox32_Validated(Nothing, Nothing)
        TextBox32.Enabled = False
        CheckBox1.Focus()
        If (prepTotal = True) Then
            Mensaje("Este comprobante ya fue preparado en su totalidad")
            TextBox4.Text = ""
            TextBox4.Focus()
            Exit Sub
        End If
        compro2 = TextBox1.Text
        AsignarDataBindsBuscar(CLng(compro2))
        If detPreparar.Rows.Count > 0 Then
            For i As Integer = 0 To detPreparar.Rows.Count - 1
                detPreparar.Rows(i).Item("DEPOSITO") = IpMaquina
            Next
        End If
        TextBox32.Text = IpMaquina
        TextBox32.Tag = TextBox17.Tag
        TextBox32_Validated(Nothing, Nothing)
        TextBox32.Enabled = False
        CheckBox1.Focus()

    End Sub
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If Me.cmdGrabar.Enabled = False Then Exit Sub
        If TextBox17.Text.Length = 0 Then Exit Sub
        Label31.Text = ""
        TextBox17.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo, True)

        If TextBox17.Tag = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox17.Focus()
            Exit Sub
        Else
            Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox17.Tag, EmpCodigo, True)
        End If
    End Sub

    Private Sub TextBox35_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox35.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, _
                                                                       TextBox35, Label57, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        If TextBox35.Text.Length > 0 Then
            If Not TextBox35.Tag = 0 Then
                'Debe acceder al tipo comprobante con NUMTIPOCOMRPO que es su comprobante para  poder realizar la Cotizacion.
                Label57.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox35.Text, EmpCodigo, True)
                If Label57.Text = "" Then
                    Mensaje("Este comprobante no tiene un rango de numero asignado")
                    TextBox35.Tag = 0
                    TextBox35.Text = ""
                    Label57.Text = ""
                    TextBox35.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub TextBox29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox29.Validated
        If Me.cmdGrabar.Enabled = False Then Exit Sub
        If TextBox29.Tag = 0 Then Exit Sub
        If sentFuncion.Validar_NumCodigo("NUMORPREPARACION", "ORDENPREPARACION", "NUMORPREPARACION = '" & Replace(TextBox29.Text.Trim, "'", "''") & "'  and CODSUCURSAL = " & SucCodigo & " and CODEMPRESA = ", EmpCodigo) = True Then
            Mensaje("El número de comprobante ya existe." & vbCrLf & "Verifique rango de comprobante.")
            TextBox29.Focus()
            Exit Sub
        End If
        TextBox30.Focus()
    End Sub

    Private Sub TextBox30_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox30.Validated
        If RTrim(TextBox30.Text) = "" Then Mensaje("Ingrese la Fecha de Orden de Preparación") : TextBox30.Focus() : Exit Sub
        If Me.cmdGrabar.Enabled = False Then Exit Sub
        If TextBox29.Tag = 0 Then Exit Sub
        If sentFuncion.Validar_NumCodigo("NUMORPREPARACION", "ORDENPREPARACION", "NUMORPREPARACION = '" & Replace(TextBox29.Text.Trim, "'", "''") & "'  AND " & _
                                         "FECHAORPREPARACION = '" & Replace(TextBox30.Text, "'", "''") & "' " & _
                                         "and CODSUCURSAL = " & SucCodigo & " and CODEMPRESA = ", EmpCodigo) = True Then
            Mensaje("El número de comprobante ya existe." & vbCrLf & "Verifique rango de comprobante.")

            TextBox29.Focus()
            Exit Sub
        End If
        TextBox32.Focus()
    End Sub

    Private Sub TextBox32_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox32.Validated
        If TextBox32.Tag = 0 Then
        End If
        TextBox32.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "PC", "IP= '" & Replace(TextBox32.Text, "'", "''") & "' AND CODSUCURSAL", TextBox32.Tag, EmpCodigo, True)
        If TextBox32.Tag <> 0 Then
            Label53.Text = sentFuncion.Descripcion_Tabla("rtrim(NOMBRE) + ' ' + rtrim(DESCRIPCION)", "PC", "IP= '" & Replace(TextBox32.Text, "'", "''") & "' AND CODSUCURSAL", TextBox32.Tag, EmpCodigo, True)
        Else
            Mensaje("No existe el Punto de Preparación ingresado para este tipo de Comprobante.")
            Exit Sub
        End If
        If TextBox32.Text.Trim.Length = 0 Then
            Mensaje("Debe ingresar el Punto de Preparación para la Orden.")
        End If

    End Sub
    Public Sub DecimalMoneda()
        decimales = CInt(sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox11.Text, EmpCodigo, True))
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = CInt(CANDECIMALESIMPORTE)
        End If
    End Sub
    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        If e.KeyCode = Keys.Delete Then

            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If

    End Sub


End Class
End Namespace
