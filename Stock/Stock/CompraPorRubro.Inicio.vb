' Prepares a purchase-entry form by clearing every input and then loading default values when it
' opens. The supplier and voucher-type fields react to Enter or an asterisk. An empty or zero
' entry opens Buscar_Tabla, and the chosen record comes back through the shared
' Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas values. Any other entry
' only moves focus to the next field. Choosing a supplier also fills its RUC, NROTIMBRADO and
' VALIDEZ values by querying the PROVEEDOR table.
Namespace Stock
Partial Public Class CompraPorRubro
    Inherits System.Windows.Forms.Form

    Private Sub CompraPorRubro_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Clearing must run before the defaults are set, because in the reverse order LimpiarTodo
        ' would blank the values DatosIniciales fills in.
        LimpiarTodo()
        DatosIniciales()

    End Sub
    Private Sub LimpiarTodo()
        txtNumProveedor.Text = ""
        txtDesproveedor.Text = ""
        txtRucProveedor.Text = ""
        txtTimbradoProveedor.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = ""
        Fecha3.Text = ""
        txtNumComprobante.Text = ""
        txtDescomprobante.Text = ""
        txtNroComprobante.Text = ""
        txtNumRubro.Text = ""
        txtDesrubro.Text = ""
        txtNumZona.Text = ""
        txtDeszona.Text = ""
        rdbExentas.Checked = False
        rdbDesglozado.Checked = False
        rdbIncluido.Checked = False
        rdbEfectivo.Checked = False
        rdbCheques.Checked = False
        rdbAmbos.Checked = False
        txtEfeExenta.Text = ""
        txtEfeGravada5.Text = ""
        txtEfeIVA5.Text = ""
        txtEfeGravada10.Text = ""
        txtEfeIVA10.Text = ""
        txtNroCheque.Text = ""
        txtNumBanco.Text = ""
        lblDesBanco.Text = ""
        txtCheExenta.Text = ""
        txtCheGravada5.Text = ""
        txtCheIVA5.Text = ""
        txtCheGravada10.Text = ""
        txtCheIVA10.Text = ""

        ' Focus ends on the supplier number, which is where the Enter-driven field sequence
        ' starts.
        txtNumProveedor.Focus()
    End Sub
    Private Sub DatosIniciales()
        txtNumComprobante.Text = "FAC"
        txtNumBanco.Text = "2"
        Fecha1.Text = Fecha_Factura
    End Sub
    '----------------------------Proveedor-------------------------------------
    Private Sub txtNumProveedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumProveedor.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Only Enter (13) or an asterisk (42) triggers the search or advance, and every other key
        ' types normally.
        If KeyAscii = 13 Or KeyAscii = 42 Then

            ' Empty or "0" means no supplier was typed, so the search list opens. A typed number
            ' skips the lookup and only moves focus, leaving the name, RUC and other details as
            ' they were.
            If txtNumProveedor.Text.Trim = "0" Or txtNumProveedor.Text.Trim = "" Then
                Buscar_Tabla("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "",
                             "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "", "", "")

                ' A key of 0 means the search closed without a selection, so the fields keep their
                ' previous contents.
                If Campo_clave_tablas <> 0 Then
                    txtNumProveedor.Tag = Campo_clave_tablas.Trim
                    txtNumProveedor.Text = Campo_numero_tablas.Trim
                    txtDesproveedor.Text = Campo_descripcion_tablas.Trim
                    ' The RUC is looked up by the record key kept in Tag, while the next two
                    ' queries filter by the visible supplier number.
                    txtRucProveedor.Text = funcion.Descripcion_Tabla("LTRIM(RTRIM(isnull(RUC, '')))", "PROVEEDOR", "CODPROVEEDOR", txtNumProveedor.Tag, EmpCodigo)
                    ' Doubling single quotes keeps the typed number inside the SQL string literal.
                    txtTimbradoProveedor.Text = funcion.ConsultarDatoRapido("select isnull(rtrim(NROTIMBRADO), '') from proveedor where numproveedor = '" & txtNumProveedor.Text.Replace("'", "''") & "' ")
                    Fecha2.Text = funcion.ConsultarDatoRapido("select isnull(VALIDEZ, '') from proveedor where numproveedor = '" & txtNumProveedor.Text.Replace("'", "''") & "' ")
                End If
                ' Marking the key handled keeps the Enter or asterisk from being inserted into the
                ' box.
                e.Handled = True
            Else
                txtNumComprobante.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    '----------------------------Comprobante-------------------------------------
    Private Sub txtNumComprobante_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumComprobante.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Or KeyAscii = 42 Then
            ' This follows the supplier pattern: empty or "0" opens the voucher-type search, and
            ' otherwise focus moves on to the RUC field.
            If txtNumComprobante.Text.Trim = "0" Or txtNumComprobante.Text.Trim = "" Then
                Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    txtNumComprobante.Tag = Campo_clave_tablas.Trim
                    txtNumComprobante.Text = Campo_numero_tablas.Trim
                    txtDescomprobante.Text = Campo_descripcion_tablas.Trim
                End If
                e.Handled = True
            Else
                txtRucProveedor.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
End Class
End Namespace
