Namespace Stock
''' <summary>
''' The start and the line entry of the sale to another branch, as its nearest copy, the sale of the two
''' warehouses VentasLX, has them (VentasLX.Inicio.vb, VentasLX.Detalle.vb), on this screen's own members.
''' </summary>
Partial Public Class VentasSucursal

    ''' <summary>
    ''' The screen's start, as VentasLX's: its keys, buttons, sale and line cleared, its VAT, settings and
    ''' price priority (its lines' table is made by its Sub New).
    ''' </summary>
    Private Sub VentasSucursal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Principal.AsignarEventos(Me)
        HabilitarBotones()
        limpiar()
        limpiarDetalle()
        MoverLinea(Me, False)
        CargarDatos = True
        IvaPredeterminado()
        Configuraciones()
        OrdenPrioridad()
    End Sub

    ''' <summary>
    ''' The line in the line's boxes added to the sale (MakeDataSet) once it has a product, a quantity and a
    ''' price; a line served from the second warehouse takes the transfer voucher's number of this machine.
    ''' </summary>
    Public Sub agregarDetalle()
        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            TextBox9.Focus()
            Exit Sub
        End If
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0
        If TxtMoneda3.Text = 0 Then
            Mensaje("Ingrese la cantidad")
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If
        If TxtMoneda4.Text = 0 Then
            Mensaje("Ingrese el Precio de venta")
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Exit Sub
        End If
        If RadioButton6.Checked = True Then
            If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & 18 & " AND CODCOMPROBANTE = " & 13 & " AND IP", Principal.IpMaquina, EmpCodigo) = True Then
                nrotran = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & 18 & " AND CODCOMPROBANTE = " & 13 & " AND IP", Principal.IpMaquina, EmpCodigo)
                Mensaje("Esta linea generara una Transferencia!!!")
            Else
                nrotran = ""
                men = "Esta linea generará una transferencia y necesita un rango de comprobante para generarla"
                MsgBox(men, MsgBoxStyle.Critical, "Ventas")
                TextBox9.Focus()
            End If
        End If
        MakeDataSet()
        MakeDataStyle()
        dgDetalle.DataSource = myDataSet.Tables("detVentas")
        ' The header groups are locked once the sale has lines.
        If detVentas.Rows.Count > 0 Then
            GroupBox2.Enabled = False
            GroupBox7.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        limpiarDetalle()
        If ultimaLinea = 0 Then ultimaLinea = detVentas.Rows.Count - 1
        dgDetalle.CurrentCell = New DataGridCell(ultimaLinea, 0)
    End Sub

    ''' <summary>
    ''' txtFocus carries a command in its text and runs it when it gets the focus: "linea" adds the line and
    ''' starts the next one, "agregarNuevoDetalle()" starts a new line, "nolimpia" goes back to the product.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "nolimpia" Then TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' The product's data for the line, as SentVentas.Ventas reads it, with the last cost also as
    ''' ULTIMOCOSTOSINIVA, which the price box binds: the last cost is kept without VAT (the purchase
    ''' copies read it so).
    ''' </summary>
    Private Function Productos_Datos(ByVal producto As Long, ByVal empresa As Long, ByVal sucursal As Long, ByVal lista As Long, ByVal moneda As Long) As DataSet
        Productos_Datos = sentVentas.Productos_Datos(producto, empresa, sucursal, lista, moneda)
        Productos_Datos.Tables(0).Columns.Add("ULTIMOCOSTOSINIVA", GetType(Decimal), "ULTIMOCOSTO")
    End Function

End Class
End Namespace
