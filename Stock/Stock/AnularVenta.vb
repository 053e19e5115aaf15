Imports FacturacionElectronica

Namespace Stock
''' <summary>
''' Anulación de Ventas (Procesos > Anular Venta, and Inutilizar Venta): voids a sale in force
''' (VENTAS.ESTADO 1, stock and receivables back through SentVentas.Ventas.Anular). An electronic
''' invoice is first cancelled with the tax authority; when the screen opens to inutilizar, its
''' number is voided there instead, which the authority takes only for a rejected document.
''' </summary>
Partial Public Class AnularVenta
    Private sentVentas As New SentVentas.Ventas
    Private ReadOnly inutilizar As Boolean
    Private dtDetalle As DataTable
    Private dtCobranza As DataTable
    Private codSucursal As Long
    Private moneda As Long

    ''' <summary>inutilizar: True from Inutilizar Venta, False from Anular Venta.</summary>
    Public Sub New(ByVal inutilizar As Boolean)
        InitializeComponent()
        Me.inutilizar = inutilizar
        If inutilizar Then Text = "Inutilizar Venta"
    End Sub

    Private Sub AnularVenta_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        AddHandler KeyPress, AddressOf Salir
        Limpiar()
        TextBox3.Focus()
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If Asc(e.KeyChar) = 27 Then Close()
    End Sub

    Private Sub Limpiar()
        For Each caja As Control In New Control() {TextBox1, TextBox2, TextBox4, Label4, Label7, TxtMoneda4}
            caja.Text = ""
        Next
        TextBox1.Tag = 0
        TextBox2.Tag = 0
        TextBox4.Tag = 0
        TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
        codSucursal = 0
        dtDetalle = New DataTable("DETALLE")
        dtCobranza = New DataTable("COBRANZA")
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox3.KeyPress
        If e.KeyChar = ChrW(13) Then TextBox4.Focus()
        If e.KeyChar = "*"c Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante")
            If Campo_clave_tablas <> "0" Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox4.KeyPress
        If e.KeyChar = ChrW(13) Then TextBox2.Focus()
        If e.KeyChar = "*"c Then
            Buscar_Tabla("VENTAS V INNER JOIN CLIENTES CL ON V.CODCLIENTE = CL.CODCLIENTE", "LTRIM(RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE))", "V.CODVENTA", "RTRIM(V.NUMVENTA)",
                         "Buscar Venta", "V.ESTADO = 0 AND V.CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND V.CODEMPRESA =", "", "", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "Fecha")
            If Campo_clave_tablas <> "0" Then
                TextBox4.Text = Campo_numero_tablas
                TextBox4_Validated(TextBox4, EventArgs.Empty)
            End If
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox2.KeyPress
        If e.KeyChar = ChrW(13) Then cmdAnular.Focus()
        If e.KeyChar = "*"c Then
            Buscar_Tabla("MOTIVOEMISION", "DESMOTIVOEMISION", "CODMOTIVOEMISION", "NUMMOTIVOEMISION", "Buscar Motivo Anulacion", "CODTIPOMOTIVO = 0 AND 1 = ")
            If Campo_clave_tablas <> "0" Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
    End Sub

    ''' <summary>The sale in force of that voucher type and number, with its customer, total, lines and installments.</summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Trim = "" Then
            Limpiar()
            Exit Sub
        End If
        TextBox4.Tag = funcion.Validar_Tabla("CODVENTA", "VENTAS", "ESTADO = 0 AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND NUMVENTA", TextBox4.Text.Trim, EmpCodigo)
        If CLng(TextBox4.Tag) = 0 Then
            Mensaje("No existe una venta con ese número")
            Limpiar()
            TextBox4.Focus()
            Exit Sub
        End If
        codSucursal = funcion.Validar_Tabla("CODSUCURSAL", "VENTAS", "CODVENTA", TextBox4.Tag, EmpCodigo)
        moneda = funcion.Validar_Tabla("CODMONEDA", "VENTAS", "CODVENTA", TextBox4.Tag, EmpCodigo)
        TextBox1.Tag = funcion.Validar_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", TextBox4.Tag, EmpCodigo)
        TextBox1.Text = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", TextBox1.Tag, EmpCodigo)
        Label4.Text = funcion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", TextBox1.Tag, EmpCodigo)
        TxtMoneda4.Text = CStr(funcion.ExecuteScalar("SELECT ISNULL(TOTALEXENTA, 0) + ISNULL(TOTALGRAVADA, 0) + ISNULL(TOTALIVA, 0) - ISNULL(TOTALDESCUENTO, 0) FROM VENTAS WHERE CODVENTA = " & CLng(TextBox4.Tag)))
        TxtMoneda4.TxtMonedaDecimales = If(funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) = "0", 0, CANDECIMALESIMPORTE)
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        dtDetalle = sentVentas.DsRecorrerDetalle(CLng(TextBox4.Tag), 0).Copy()
        dtCobranza = sentVentas.DsRecorrerCuotas(CLng(TextBox4.Tag))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim = "" Then Exit Sub
        TextBox2.Tag = funcion.Validar_Tabla("CODMOTIVOEMISION", "MOTIVOEMISION", "NUMMOTIVOEMISION", TextBox2.Text.Trim, EmpCodigo)
        If CLng(TextBox2.Tag) = 0 Then
            Mensaje("EL MOTIVO NO CORRESPONDE PARA UNA ANULACION")
            Label7.Text = ""
        Else
            Label7.Text = funcion.Descripcion_Tabla("DESMOTIVOEMISION", "MOTIVOEMISION", "CODMOTIVOEMISION", TextBox2.Tag, EmpCodigo)
        End If
    End Sub

    Private Async Sub cmdAnular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click
        cmdAnular.Enabled = False
        Await Anular()
        cmdAnular.Enabled = True
    End Sub

    ''' <summary>
    ''' A sale with collections applied, an accounting entry, a place in the sales book or a return
    ''' in force is not voided.
    ''' </summary>
    Private Async Function Anular() As Task
        Dim codVenta As Long = CLng(Val(TextBox4.Tag))
        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante")
            TextBox3.Focus()
        ElseIf codVenta = 0 Then
            Mensaje("Ingrese un Número")
            TextBox4.Focus()
        ElseIf CLng(Val(TextBox2.Tag)) = 0 Then
            Mensaje("Ingrese un Motivo de Anulación")
            TextBox2.Focus()
        ElseIf funcion.Validar_Tabla("ISNULL(ESTADO, 0)", "VENTAS", "CODVENTA", codVenta, EmpCodigo) = 1 Then
            Mensaje("Esta factura ya está anulada")
        ElseIf funcion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & codVenta & " ") > 0 Then
            Mensaje("Esta venta no se puede anular porque ya tiene cobros aplicados")
        ElseIf funcion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & codVenta & " ") > 0 Then
            Mensaje("Esta venta no se puede anular porque ya fue generado el asiento correspondiente")
        ElseIf funcion.Maximo("CODVENTA", "CONVENTAS WHERE CODVENTA = " & codVenta & " ") > 0 Then
            Mensaje("Esta venta no se puede anular porque ya fue generado en el Libro de Ventas")
        ElseIf funcion.Maximo("CODVENTA", "DEVOLUCION WHERE CODVENTA = " & codVenta & " AND ISNULL(ESTADO, 0) = 0 ") > 0 Then
            Mensaje("Esta venta no se puede anular porque existe una Devolución")
        ElseIf MsgBox("¿Está seguro de anular este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Anular") = MsgBoxResult.Yes Then
            If funcion.Validar_Tabla("ISNULL(ELECTRONICO, 0)", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo) = 1 AndAlso Not Await AnularElectronico(codVenta) Then
                Mensaje("El comprobante no se ha anulado en la SET")
                Exit Function
            End If
            If sentVentas.Anular(codVenta, codSucursal, dtDetalle, dtCobranza, CLng(TextBox3.Tag), EmpCodigo, TextBox4.Text.Trim, moneda, "", "", "", CLng(TextBox1.Tag),
                                 Label4.Text, TxtMoneda4.TxtMonedaBase, UsuCodigo) Then
                Mensaje("Comprobante anulado correctamente")
                Limpiar()
            Else
                Mensaje("Comprobante no ha sido anulado")
            End If
            TextBox3.Focus()
        End If
    End Function

    ''' <summary>
    ''' The authority's side of an electronic invoice: its cancellation, or the voiding of its number
    ''' when the screen inutiliza (only a rejected document). True when the authority approved it.
    ''' </summary>
    Private Async Function AnularElectronico(ByVal codVenta As Long) As Task(Of Boolean)
        Dim numero As String = TextBox4.Text.Trim
        If inutilizar Then
            If funcion.Descripcion_Tabla("ISNULL(UPPER(ESTADOSET), '')", "VENTASDE", "CODVENTA = " & codVenta & " ---", 1, 1) <> "RECHAZADO" Then
                MsgBox("Comprobante no posee estado Rechazado por lo que no se puede inutilizar esta numeración", MsgBoxStyle.Information, "Inutilización")
                Return False
            End If
            Return Await New InutilizacionRangoComprobanteDE().InutilizarRangoComprobante(numero.Substring(0, 3), SucCodigo,
                CInt(Val(funcion.Descripcion_Tabla("NROTIMBRADO", "VENTAS", "CODVENTA", codVenta, EmpCodigo))), numero.Substring(3, 3), numero.Substring(6), numero.Substring(6),
                funcion.Descripcion_Tabla("ISNULL(SERIE, '')", "VENTAS", "CODVENTA", codVenta, EmpCodigo), Label7.Text, VentaDE.getDatosTabla.codComprobanteSet,
                CInt(TextBox3.Tag), EmpCodigo, UsuCodigo)
        End If
        Dim cdc As String = funcion.Descripcion_Tabla("CDC", "VENTASDE", "CODVENTA = " & codVenta & " ---", 1, 1)
        Return Await Cancelacion.AnularComprobante(cdc, Label7.Text, CInt(TextBox2.Tag), numero.Substring(0, 3), VentaDE.getDatosTabla)
    End Function

End Class
End Namespace
