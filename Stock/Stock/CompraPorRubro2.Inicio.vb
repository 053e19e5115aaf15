' When the form loads, it blanks the supplier, voucher, category, zone, amount and cheque fields,
' clears the tax and payment options, and then calls DatosIniciales.
Namespace Stock
Partial Public Class CompraPorRubro2
    Inherits System.Windows.Forms.Form

    Private Sub CompraPorRubro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Clearing runs first, so any values DatosIniciales writes to these controls are not wiped
        ' afterwards.
        LimpiarTodo()
        DatosIniciales()

    End Sub
    Private Sub LimpiarTodo()
        Me.txtNumProveedor.Text = ""
        Me.txtDesproveedor.Text = ""
        Me.txtRucProveedor.Text = ""
        Me.txtTimbradoProveedor.Text = ""
        Me.Fecha1.Text = ""
        Me.Fecha2.Text = ""
        Me.Fecha3.Text = ""
        Me.txtNumComprobante.Text = ""
        Me.txtDescomprobante.Text = ""
        Me.txtNroComprobante.Text = ""
        Me.txtNumRubro.Text = ""
        Me.txtDesrubro.Text = ""
        Me.txtNumZona.Text = ""
        Me.txtDeszona.Text = ""
        ' Setting each radio button to False leaves no tax option and no payment option selected,
        ' so the user must choose one.
        Me.rdbExentas.Checked = False
        Me.rdbDesglozado.Checked = False
        Me.rdbIncluido.Checked = False
        Me.rdbEfectivo.Checked = False
        Me.rdbCheques.Checked = False
        Me.rdbAmbos.Checked = False
        Me.rdbTransf.Checked = False
        Me.txtEfeExenta.Text = ""
        Me.txtEfeGravada5.Text = ""
        Me.txtEfeIVA5.Text = ""
        Me.txtEfeGravada10.Text = ""
        Me.txtEfeIVA10.Text = ""
        Me.txtNroCheque.Text = ""
        Me.txtNumBanco.Text = ""
        Me.lblDesBanco.Text = ""
        Me.txtCheExenta.Text = ""
        Me.txtCheGravada5.Text = ""
        Me.txtCheIVA5.Text = ""
        Me.txtCheGravada10.Text = ""
        Me.txtCheIVA10.Text = ""
        ' Focus is set after the clearing, so typing starts at the supplier number.
        Me.txtNumProveedor.Focus()
    End Sub

End Class
End Namespace
