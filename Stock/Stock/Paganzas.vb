Namespace Stock
''' <summary>
''' The payment to a supplier that the exchange of goods (Canjes) makes for its credit notes: the
''' receipt of CobroCliente with the supplier in TextBox3, and its payment lines added by AceptaFP.
''' CheckedListBox1: item 0 applies it to purchases (TIPPAGO 1, TextBox12), item 1 leaves it on
''' account (0). Grabar saves it through SentPaganzas.Paganzas.Insertar and leaves its code in
''' TextBox1, which the callers read back.
''' </summary>
Public Class Paganzas
    Inherits CobroCliente

    Public Sub New()
        MyBase.New()
        Texto()
        CheckedListBox1.Items(0) = "Pago de Facturas"
        CheckedListBox1.Items(1) = "Pago a Cuenta"
    End Sub

    Public Overrides Sub Texto()
        MyBase.Texto()
        Me.Text = "Pago a Proveedores"
    End Sub

    ''' <summary>The payment line typed (TextBox51 and TextBox50, TxtMoneda4-6) added to the payment.</summary>
    Public Sub AceptaFP()
        cargaFormaPago()
    End Sub

    ''' <summary>
    ''' The first missing field stops the save with a message. The payment lines must add up to the
    ''' payment, and a payment applied to purchases must be applied whole.
    ''' </summary>
    Public Overrides Sub Grabar()
        If CheckedListBox1.SelectedIndex >= 0 Then TextBox12.Text = If(CheckedListBox1.SelectedIndex = 0, "1", "0")
        Dim total As Decimal = CDec(Val(TxtMoneda1.TxtMonedaBase))
        Dim formas As Decimal = detFormaCobro.AsEnumerable().Sum(Function(f) CDec(f("ImpRecibo")))
        Dim facturas As Decimal = detFactura.AsEnumerable().Sum(Function(f) CDec(f("ImpRecibo")))
        If Falta(Val(TextBox2.Tag) = 0, "Ingrese código de Sucursal", TextBox2, Val(TextBox3.Tag) = 0, "Ingrese código de Proveedor", TextBox3,
                 Val(TextBox4.Tag) = 0, "Ingrese Tipo de Comprobante", TextBox4, TextBox5.Text.Trim = "", "Ingrese Número de Comprobante", TextBox5,
                 Val(TextBox6.Tag) = 0, "Ingrese Código de Moneda", TextBox6, total = 0, "Ingrese Importe", TxtMoneda1, Not IsDate(TextBox9.Text), "Ingrese Fecha de Pago", TextBox9,
                 detFormaCobro.Rows.Count = 0, "Ingrese la Forma de Pago", TextBox51, formas <> total, "Hay diferencia entre el total del pago y la forma de pago", TextBox51,
                 TextBox12.Text = "1" And facturas <> total, "El importe del Pago debe ser igual al importe total afectado", TxtMoneda1) Then Exit Sub
        ' The payment part names the payment form and the purchase of each line as its tables do.
        Dim lineas As DataTable = detFormaCobro.Copy()
        lineas.Columns("CodTipoCobro").ColumnName = "CodTipoPago"
        Dim cuotas As DataTable = detFactura.Copy()
        cuotas.Columns("Codventa").ColumnName = "CodCompra"
        Dim decimales As Integer = CInt(funcion.Validar_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(Val(TextBox6.Tag)), EmpCodigo))
        Dim codigo As Long = New SentPaganzas.Paganzas().Insertar(UsuCodigo, CLng(TextBox2.Tag), EmpCodigo, CLng(TextBox4.Tag), TextBox5.Text.Trim, TextBox12.Text, TextBox9.Text, "0",
                                                                  CLng(TextBox6.Tag), TxtMoneda25.TxtMonedaBase, TxtMoneda26.TxtMonedaBase, CLng(TextBox3.Tag), lineas, cuotas,
                                                                  detCheque, decimales, "0")
        If codigo = 0 Then
            Mensaje("El registro no se ha guardado", WinPopup1)
            Exit Sub
        End If
        TextBox1.Text = CStr(codigo)
        Mensaje("Registro guardado correctamente", WinPopup1)
    End Sub

End Class
End Namespace
