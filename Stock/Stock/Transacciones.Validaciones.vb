Namespace Stock
''' <summary>
''' The boxes of the transaction's header and line left without their Validated (events.txt), as
''' ReposicionNuevo and ConfirmaTransferencias, the copies this screen's files come from, check them.
''' </summary>
Partial Public Class Transacciones

    ''' <summary>
    ''' The voucher type: its description, the machine's printer for it at the origin (DETPC) and,
    ''' for a new transaction, the next number of its range; a type with no number left is cleared.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label5, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
        If Not cmdGrabar.Enabled OrElse TextBox3.ReadOnly Then Exit Sub
        nomImpresora = ""
        If Val(TextBox3.Tag) = 0 Then TextBox4.Text = "" : Exit Sub
        Dim punto As String = "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP"
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", punto, IpMaquina, EmpCodigo)
        If cmdGrabar.Text = "&Grabar" Then
            Dim ultimo As String = funcion.Descripcion_Tabla("ULTIMO", "DETPC", punto, IpMaquina, EmpCodigo)
            TextBox4.Text = If(ultimo = "" OrElse Val(ultimo) + 1 > funcion.Validar_Tabla("RANGO2", "DETPC", punto, IpMaquina, EmpCodigo), "", CStr(Val(ultimo) + 1))
        End If
        If TextBox4.Text = "" Then
            Mensaje("Este comprobante no tiene un rango de número asignado", WinPopup1)
            nomImpresora = ""
            TextBox3.Tag = 0
            TextBox3.Text = ""
            Label5.Text = ""
            TextBox3.Focus()
        ElseIf nomImpresora = "" Or nomImpresora = "0" Then
            Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
        End If
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, WinPopup1)
    End Sub

    ''' <summary>The currency: its description and the day's rates, the default currency when left empty.</summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox5, Label9, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), WinPopup1)
        If Not cmdGrabar.Enabled Then Exit Sub
        If TextBox5.Text = "" Then MonedaPredeterminada() Else MonedaCotizacion()
    End Sub

    ''' <summary>
    ''' The line's product, active, by its code, and its description; an unknown code clears the line,
    ''' an empty one leaves it for Grabar.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If TextBox6.Text = "" Then
            LimpiarDetalle()
            cmdGrabar.Focus()
            Exit Sub
        End If
        TextBox6.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox6.Text, EmpCodigo & " AND PRODUCTOACTIVO = 1")
        If Val(TextBox6.Tag) = 0 Then
            Mensaje("El codigo de producto no existe", WinPopup1)
            LimpiarDetalle()
            TextBox6.Focus()
            Exit Sub
        End If
        TextBox7.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", TextBox6.Tag, EmpCodigo)
    End Sub

End Class
End Namespace
