Option Compare Text

Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports ClsFacturacionElectronica

Namespace stock
Partial Public Class EntregaMercaderiaRemision
    Inherits System.Windows.Forms.Form

    Private Sub TextBox3_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox3.Validated

        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        If TextBox3.Text.Length > 0 Then
            If Not TextBox3.Tag = 0 Then
                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo, True)
                If Label20.Text = "" Then
                    Mensaje("Este comprobante no tiene un rango de numero asignado")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        End If
    End Sub

    Private Sub TextBox4_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox4.Validated
        If cmdGrabar.Enabled Then
            Dim comprobante As String
            If TextBox4.Text = "" Then
                Mensaje("Debe ingresar el numero de Comprobante")
                TextBox3.Focus()
                Exit Sub
            End If
            Dim sw As Boolean = True
            Dim linpen As Long = 0
            Dim linCumpl As Long = 0
            Dim c As Long = TextBox3.Tag
            existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND FECHAVENTA = '" & LiteralSql(TextBox5.Text) & "' AND CODCOMPROBANTE = " & c & "  ", True)
            TextBox1.Text = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND FECHAVENTA = '" & LiteralSql(TextBox5.Text) & "' AND CODCOMPROBANTE = " & c & " ", True)

            dr = sentEntregaMercaderia.drDetalleVentas(Val(TextBox1.Text))
            While (dr.Read())
                If dr("CANTIDADVENTA") = dr("CANTIDADENTREGADA") Then
                    linCumpl = linCumpl + 1
                Else
                    linpen += 1
                    sw = False
                End If
            End While
            dr.Close()

            If (existeCompro = 0) Then
                Mensaje("Comprobante de Ventas no Existe, VERIFIQUE LA FECHA DEL MISMO ")
                TextBox5.Focus()
            Else
                If sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", existeCompro, EmpCodigo, True) = 1 Then
                    Mensaje("Esta venta se encuentra anulada, no se puede entregar")
                    TextBox4.Text = ""
                    TextBox4.Focus()
                Else
                    If sw = False Then
                        comprobante = TextBox1.Text
                        AsignarDataBindsBuscar(comprobante)
                        DeshabilitarBotones()
                        TextBox6.Focus()
                    Else
                        Mensaje("Este comprobante ya fue entregado en su totalidad")
                        TextBox4.Text = ""
                        TextBox4.Focus()
                    End If
                End If
            End If
        Else
            Exit Sub
        End If
    End Sub

    Private Sub TextBox5_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox5.Validated
        If cmdGrabar.Enabled Then
            Dim comprobante As String
            If TextBox4.Text = "" Then
                Mensaje("Debe ingresar el numero de Comprobante")
                TextBox3.Focus()
                Exit Sub
            End If
            Dim sw As Boolean = True
            Dim linpen As Long = 0
            Dim linCumpl As Long = 0
            Dim c As Long = TextBox3.Tag
            existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND FECHAVENTA = '" & LiteralSql(TextBox5.Text) & "' AND CODCOMPROBANTE = " & c & "  ", True)
            TextBox1.Text = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND FECHAVENTA = '" & LiteralSql(TextBox5.Text) & "' AND CODCOMPROBANTE = " & c & " ", True)
            dr = sentEntregaMercaderia.drDetalleVentas(Val(TextBox1.Text))
            While (dr.Read())
                If dr("CANTIDADVENTA") = dr("CANTIDADENTREGADA") Then
                    linCumpl = linCumpl + 1
                Else
                    linpen += 1
                    sw = False
                End If
            End While
            dr.Close()
            If (existeCompro = 0) Then
                Mensaje("Comprobante de Ventas no Existe")
                TextBox4.Text = ""
                TextBox4.Focus()
            Else
                If sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", existeCompro, EmpCodigo, True) = 1 Then
                    Mensaje("Esta venta se encuentra anulada, no se puede entregar")
                    TextBox4.Text = ""
                    TextBox4.Focus()
                Else
                    If sw = False Then
                        comprobante = TextBox1.Text
                        AsignarDataBindsBuscar(comprobante)
                        DeshabilitarBotones()
                        TextBox6.Focus()
                    Else
                        Mensaje("Ese comprabante ya fue entregado en su totalidad")
                        TextBox4.Text = ""
                        TextBox4.Focus()
                    End If
                End If
            End If
        Else
            Exit Sub
        End If
    End Sub

    Private Sub TextBox9_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox9.Validated
        Dim x As Integer
        Dim existe As Integer
        If TextBox9.Text <> "" Then
            EstadoDetalle = 2
            existe = 0
            For x = 1 To detEntrega.Rows.Count
                If detEntrega.Rows(x - 1).Item("codigo") = TextBox9.Text Then
                    existe = 1
                    Linea = x
                    Exit For
                End If
            Next
            If existe = 0 Then
                Mensaje("Codigo no existe en el Comprobante")
                TextBox9.Focus()
                Exit Sub
            End If
            CargarLinea()
        End If
        Exit Sub
    End Sub

    Private Sub TextBox8_Validated(sender As System.Object, e As System.EventArgs)
        If TextBox8.Text <> "" Then
            existeCompro = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox8.Text, EmpCodigo, True)
            If existeCompro = 0 Then
                Mensaje("Sucursal no existe")
                TextBox8.Text = ""
                TextBox8.Focus()
            End If
            detEntrega.Rows(Linea - 1).Item("Sucursal") = TextBox8.Text
        End If
    End Sub

    Private Sub TextBox14_Validated(sender As System.Object, e As System.EventArgs)
        If TextBox14.Text = "" Or TextBox14.Text = "0" Then
            TextBox14.Text = "0"
        Else
            cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox14, Label15, "CODLINEA", "LINEA", "DESLINEA", "NUMLINEA", EmpCodigo))
            cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox15_Validated(sender As System.Object, e As System.EventArgs)
        If TextBox15.Text = "" Or TextBox15.Text = "0" Then
            TextBox15.Text = "0"
        Else
            cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox15, Label16, "CODLINEA", "LINEA", "DESLINEA", "NUMLINEA", EmpCodigo))
            cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox16_Validated(sender As System.Object, e As System.EventArgs)
        If TextBox16.Text = "" Or TextBox16.Text = "0" Then
            TextBox16.Text = "0"
        Else
            cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox16, Label17, "CODRUBRO", "RUBRO", "DESRUBRO", "NUMRUBRO", EmpCodigo))
            cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox18_Validated(sender As System.Object, e As System.EventArgs)
        If TextBox18.Text = "" Or TextBox18.Text = "0" Then
            TextBox18.Text = "0"
        Else
            cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox18, Label18, "CODRUBRO", "RUBRO", "DESRUBRO", "NUMRUBRO", EmpCodigo))
            cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox19_Validated(sender As System.Object, e As System.EventArgs)
        If TextBox19.Text = "" Or TextBox19.Text = "0" Then
            TextBox19.Text = "0"
        Else
            cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox19, Label22, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
            If Not TextBox19.Tag = 0 Then Label22.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox19.Text, EmpCodigo, True)
            cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox21_Validated(sender As System.Object, e As System.EventArgs)
        If TextBox21.Text = "" Or TextBox21.Text = "0" Then
            TextBox21.Text = "0"
        Else
            cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox21, Label23, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
            If Not TextBox21.Tag = 0 Then Label23.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox21.Text, EmpCodigo, True)
            cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox20_Validated(sender As System.Object, e As System.EventArgs)
        If TextBox20.Text = "" Or TextBox20.Text = "0" Then
            TextBox20.Text = "0"
            Exit Sub
        End If

        Dim i As Long
        If TextBox19.Text = "" Or TextBox19.Text = "0" Then
            Mensaje("Debe ingresar el numero de Comprobante")
            TextBox19.Focus()
            Exit Sub
        End If
        i = TextBox19.Tag
        existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox20.Text, EmpCodigo & " AND CODCOMPROBANTE = " & i & " ", True)
        If (existeCompro = 0) Then
            Mensaje("Comprobante de Ventas no Existe")
            TextBox20.Text = ""
            TextBox19.Focus()
            Exit Sub
        Else
            TextBox20.Tag = existeCompro
            Exit Sub
        End If
    End Sub

    Private Sub TextBox22_Validated(sender As System.Object, e As System.EventArgs)
        If TextBox22.Text = "" Or TextBox22.Text = "0" Then
            TextBox22.Text = "0"
            Exit Sub
        End If

        Dim i As Long
        If TextBox21.Text = "" Or TextBox21.Text = "0" Then
            Mensaje("Debe ingresar el numero de Comprobante")
            TextBox21.Focus()
            Exit Sub
        End If
        i = TextBox21.Tag
        existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox22.Text, EmpCodigo & " AND CODCOMPROBANTE = " & i & " ", True)
        If (existeCompro = 0) Then
            Mensaje("Comprobante de Ventas no Existe")
            TextBox22.Text = ""
            TextBox21.Focus()
            Exit Sub
        Else
            TextBox22.Tag = existeCompro
            Exit Sub
        End If
    End Sub

    Private Sub TextBox17_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If Me.cmdGrabar.Enabled Then
            If Me.TextBox17.Text.Length = 0 Then
                Exit Sub
            Else
                Me.Label31.Text = ""
                Me.TextBox17.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Me.TextBox17.Text, EmpCodigo, True)
                If Me.TextBox17.Tag = 0 Then
                    mensaje("Codigo no existe...Verifique!!!")
                    Me.TextBox17.Focus()
                Else
                    Me.Label31.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Me.TextBox17.Tag, EmpCodigo, True)
                End If
            End If
        End If
    End Sub

    Private Sub TextBox29_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox29.Validated
        If Me.cmdGrabar.Enabled Then
            If Not Me.TextBox29.Tag = 0 Then
                If sentFuncion.Validar_NumCodigo("NUMREMISION", "VENTASENTREGA", "NUMREMISION = '" & LiteralSql(TextBox29.Text.Trim()) & "'  AND FECHAENTREGA = '" & LiteralSql(TextBox30.Text) & "' and CODSUCURSAL = " & SucCodigo & " and CODEMPRESA = ", EmpCodigo) Then
                    Me.mensaje("El número de Remisión generado ya existe")
                Else
                    Me.TextBox30.Focus()
                    Exit Sub
                End If
            End If
        End If
    End Sub

    Private Sub TextBox30_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox30.Validated
        Me.TextBox31.Text = Me.TextBox30.Text
        If RTrim(Me.TextBox30.Text) = "" Then
            Me.Mensaje("Ingrese la Fecha de Remisión")
            TextBox30.Focus()
            Exit Sub
        Else
            If Me.cmdGrabar.Enabled Then
                If Not Me.TextBox29.Tag = 0 Then
                    If sentFuncion.Validar_NumCodigo("NUMREMISION", "VENTASENTREGA", "NUMREMISION = '" & LiteralSql(TextBox29.Text.Trim()) & "'  AND FECHAENTREGA = '" & LiteralSql(TextBox30.Text) & "' and CODSUCURSAL = " & SucCodigo & " and CODEMPRESA = ", EmpCodigo) Then
                        Me.mensaje("El número de Remisión generado ya existe")
                        Me.TextBox29.Focus()
                        Exit Sub
                    Else
                        Me.TextBox31.Focus()
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub TextBox31_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox31.Validated
        If RTrim(Me.TextBox31.Text) = "" Then
            Me.TextBox31.Text = Me.TextBox30.Text
            Exit Sub
        End If
    End Sub

    Private Sub TextBox32_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox32.Validated
        Me.TextBox32.Tag = sentFuncion.Validar_Tabla("CODVEHICULO", "VEHICULOS", "NUMVEHICULO", Me.TextBox32.Text, EmpCodigo, True)
        If Me.TextBox32.Tag = 0 Then
            Me.Mensaje("Vehículo inexistente..verifique!!!")
            Me.TextBox32.Text = ""
            Me.Label53.Text = ""
            Me.TextBox32.Focus()
            Exit Sub
        Else
            Me.Label53.Text = sentFuncion.Descripcion_Tabla("DESVEHICULO", "VEHICULOS", "CODVEHICULO", Me.TextBox32.Tag, EmpCodigo, True)
        End If

    End Sub

    Private Sub TextBox33_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox33.Validated
        Me.TextBox33.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "CHOFERES", "NUMCHOFER", Me.TextBox33.Text, EmpCodigo, True)
        If Me.TextBox33.Tag = 0 Then
            Me.Mensaje("Chofer inexistente..verifique!!!")
            Me.TextBox33.Text = ""
            Me.Label54.Text = ""
            Me.TextBox33.Focus()
            Exit Sub
        Else
            Me.Label54.Text = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", Me.TextBox33.Tag, EmpCodigo, True)
        End If
    End Sub

    Private Sub TextBox37_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox37.Validated
        TextBox37.Tag = sentFuncion.Validar_Tabla("isnull(CODSUCURSAL,0)", "SUCURSAL", "NUMSUCURSAL", TextBox37.Text, EmpCodigo, True)
        If TextBox37.Tag <> 0 Then
            Label59.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox37.Tag, EmpCodigo, True)
            ' Actualizar el Punto de Entrega en todos los renglones de la Remision.
            If detEntrega.Rows.Count > 0 Then
                For i As Integer = 0 To detEntrega.Rows.Count - 1
                    detEntrega.Rows(i).Item("Sucursal") = TextBox37.Text
                Next
            End If
        Else
            Mensaje("No existe el Punto de Entrega ingresado para este tipo de Comprobante.")
            TextBox37.Focus()
            Exit Sub
        End If
        If Not Me.TextBox37.Text.Trim.Length > 0 Then
            Me.Mensaje("Debe ingresar el Punto de Entrega.")
            Me.TextBox37.Focus()
        End If
    End Sub

    Private Sub TextBox38_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox38.Validated
        If Me.cmdGrabar.Enabled Then
            If Me.TextBox38.Text.Trim.Length > 0 Then
                If sentFuncion.Validar_Tabla("CODORDENTRANSFER", "ORDENTRANSFERENCIA", "CODVENTA = " & Me.TextBox4.Tag & " and NUMORDEN", Me.TextBox38.Text, EmpCodigo, True) > 0 Then
                    Me.TextBox38.Tag = sentFuncion.Validar_Tabla("CODORDENTRANSFER", "ORDENTRANSFERENCIA", "CODVENTA =" & Me.TextBox4.Tag & " and NUMORDEN", Me.TextBox38.Text, EmpCodigo, True)
                    Label61.Text = sentFuncion.Descripcion_Tabla("convert(varchar(10), FECHA, 103)", "ORDENTRANSFERENCIA", "CODVENTA = " & Me.TextBox4.Tag & " and NUMORDEN", Me.TextBox38.Text, EmpCodigo, True)
                    Call CargarDetalleOrdenTransfer()
                Else
                    Me.Mensaje("No existe Orden de Transferencia con el Número ingresado.")
                    Me.TextBox38.Text = ""
                    Me.TextBox38.Tag = 0
                    Label61.Text = ""
                    Me.TextBox38.Focus()
                End If
            Else
                Me.TextBox38.Tag = 0
                Label61.Text = ""
            End If
        End If
    End Sub

    Private Sub TextBox35_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox35.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox35, Label57, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        If TextBox35.Text.Length > 0 Then
            If Not TextBox35.Tag = 0 Then
                Label57.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox35.Text, EmpCodigo, True)
                If Label57.Text = "" Then
                    Mensaje("Este comprobante no tiene un rango de numero asignado")
                    TextBox35.Tag = 0
                    TextBox35.Text = ""
                    Label57.Text = ""
                    TextBox35.Focus()
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        End If
    End Sub

    Private Sub TxtMoneda4_Validated(sender As System.Object, e As System.EventArgs) Handles TxtMoneda4.Validated
    End Sub

    Private Sub ImprimirComprobante()
        Dim f As New frmMensaje
        f.lblMensaje.Text = "Desea imprimir este Comprobante"
        f.ShowDialog()
        If f.DialogResult = Windows.Forms.DialogResult.Yes Then
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(Val(TextBox29.Tag), Principal.IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read
                            nomImpresora = dr("impresora")
                        End While
                    Catch ex As Exception
                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception
                End Try
            End If
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                Call ImpEntrega(nomImpresora)
            End If
        End If
        f.Dispose()
    End Sub

    Private Shared Function LiteralSql(valor As String) As String
        If valor Is Nothing Then Return ""
        Return valor.Replace("'", "''")
    End Function
End Class
End Namespace
