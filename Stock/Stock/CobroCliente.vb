Namespace Stock
''' <summary>
''' The customer's receipt (cobro) that the sales returns and credit notes open: the branch
''' (TextBox2), customer (TextBox3), voucher type and number (TextBox4, TextBox5), receipt currency
''' (TextBox6) with its rates (TxtMoneda25/26), payment and process dates (TextBox9, TextBox30), the
''' collector (TextBox10) and the amount (TxtMoneda1; TxtMoneda3 what is left to apply). The caller
''' fills the payment line (TextBox51 payment form, TextBox50 its currency, TxtMoneda5/6 its rates,
''' TxtMoneda4 the amount; for a credit note TextBox26/28 its voucher type and number) and
''' cargaFormaPago adds it. CheckedListBox1: item 0 applies the receipt to invoices (TIPCOBRO 1,
''' TextBox12), item 1 leaves it on account (0). Grabar saves it through ZalroRex.Cobranzas.Insertar
''' and leaves the receipt's code in TextBox1, which the callers read back.
''' </summary>
Public Class CobroCliente
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox30 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox50 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox51 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda25 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda26 As TxtMoneda.TxtMoneda
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents dgformas As System.Windows.Forms.DataGrid
    Friend WithEvents dgFacturas As System.Windows.Forms.DataGrid
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents WinPopup1 As WinPopup.WinPopup

    Private ZalroRex As New ZalroRex.Cobranzas
    Protected detFormaCobro As DataTable
    Protected detFactura As DataTable
    Protected detCheque As DataTable
    Protected detTarjeta As DataTable
    Protected detNCredito As DataTable
    Protected detDefinido As DataTable

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Nuevo()
    End Sub

    Private Sub InitializeComponent()
        Me.WinPopup1 = New WinPopup.WinPopup
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox
        Me.dgformas = New System.Windows.Forms.DataGrid
        Me.dgFacturas = New System.Windows.Forms.DataGrid
        Me.cmdGrabar = New System.Windows.Forms.Button
        Me.cmdCancelar = New System.Windows.Forms.Button
        Me.SuspendLayout()
        ' Each row: its caption, then its boxes and description labels from left to right.
        Dim filas()() As Object = {
            New Object() {"Recibo", Caja(Me.TextBox1, 60)},
            New Object() {"Sucursal", Caja(Me.TextBox2, 60), Caja(Me.Label9, 240)},
            New Object() {"Cliente", Caja(Me.TextBox3, 60), Caja(Me.Label10, 240)},
            New Object() {"Comprobante", Caja(Me.TextBox4, 60), Caja(Me.Label11, 140), Caja(Me.TextBox5, 100)},
            New Object() {"Moneda", Caja(Me.TextBox6, 60), Caja(Me.Label12, 120), Caja(Me.TxtMoneda25, 80), Caja(Me.TxtMoneda26, 80)},
            New Object() {"Fecha / Proceso", Caja(Me.TextBox9, 90), Caja(Me.TextBox30, 90), Caja(Me.TextBox12, 20)},
            New Object() {"Cobrador", Caja(Me.TextBox10, 60), Caja(Me.Label16, 240)},
            New Object() {"Importe / Saldo", Caja(Me.TxtMoneda1, 120), Caja(Me.TxtMoneda3, 120)},
            New Object() {"Forma de Cobro", Caja(Me.TextBox51, 60), Caja(Me.TextBox24, 160), Caja(Me.TextBox50, 40), Caja(Me.TextBox25, 100)},
            New Object() {"Cotización / Importe", Caja(Me.TxtMoneda5, 80), Caja(Me.TxtMoneda6, 80), Caja(Me.TxtMoneda4, 120)},
            New Object() {"Nota de Crédito", Caja(Me.TextBox26, 60), Caja(Me.TextBox27, 160), Caja(Me.TextBox28, 100)}}
        For i As Integer = 0 To filas.Length - 1
            Dim titulo As New System.Windows.Forms.Label
            titulo.Text = CStr(filas(i)(0))
            titulo.Location = New System.Drawing.Point(8, 12 + i * 26)
            titulo.Size = New System.Drawing.Size(120, 20)
            Me.Controls.Add(titulo)
            Dim x As Integer = 132
            For j As Integer = 1 To filas(i).Length - 1
                Dim control As System.Windows.Forms.Control = CType(filas(i)(j), System.Windows.Forms.Control)
                control.Location = New System.Drawing.Point(x, 12 + i * 26)
                x += control.Width + 6
                Me.Controls.Add(control)
            Next
        Next
        For Each caja As System.Windows.Forms.TextBox In {TextBox1, TextBox12, TextBox24, TextBox25, TextBox27}
            caja.ReadOnly = True
        Next
        TextBox12.Visible = False
        TextBox26.Visible = False
        TextBox27.Visible = False
        TextBox28.Visible = False
        Me.CheckedListBox1.Items.AddRange(New Object() {"Cobro de Facturas", "Cobro a Cuenta"})
        Me.CheckedListBox1.Location = New System.Drawing.Point(560, 12)
        Me.CheckedListBox1.Size = New System.Drawing.Size(200, 40)
        Me.dgformas.DataMember = ""
        Me.dgformas.Location = New System.Drawing.Point(8, 302)
        Me.dgformas.Size = New System.Drawing.Size(752, 100)
        Me.dgFacturas.DataMember = ""
        Me.dgFacturas.Location = New System.Drawing.Point(8, 408)
        Me.dgFacturas.Size = New System.Drawing.Size(752, 100)
        Me.cmdGrabar.Location = New System.Drawing.Point(584, 516)
        Me.cmdGrabar.Size = New System.Drawing.Size(84, 23)
        Me.cmdGrabar.Text = "&Grabar"
        Me.cmdCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancelar.Location = New System.Drawing.Point(676, 516)
        Me.cmdCancelar.Size = New System.Drawing.Size(84, 23)
        Me.cmdCancelar.Text = "&Cancelar"
        Me.CancelButton = Me.cmdCancelar
        Me.ClientSize = New System.Drawing.Size(772, 550)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.CheckedListBox1, Me.dgformas, Me.dgFacturas, Me.cmdGrabar, Me.cmdCancelar})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CobroCliente"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cobro de Clientes"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    ''' <summary>Makes the box (TextBox, TxtMoneda or Label) of that width and returns it.</summary>
    Private Function Caja(Of T As {System.Windows.Forms.Control, New})(ByRef control As T, ByVal ancho As Integer) As T
        control = New T
        control.Size = New System.Drawing.Size(ancho, 20)
        Return control
    End Function

    Public Overridable Sub Texto()
        Me.Text = "Cobro de Clientes"
        cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"
    End Sub

    ''' <summary>An empty receipt dated today, on account, with no payment lines and no invoices.</summary>
    Public Sub Nuevo()
        For Each caja As System.Windows.Forms.Control In {TextBox1, TextBox5, TextBox24, TextBox25, TextBox26, TextBox27, TextBox28, TextBox51, TextBox50}
            caja.Text = ""
        Next
        TextBox12.Text = "0"
        TextBox9.Text = Now.ToShortDateString
        TextBox30.Text = Now.ToShortDateString
        For i As Integer = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemChecked(i, False)
        Next
        detFormaCobro = New DataTable("detFormaCobro")
        For Each columna As String In {"Lin", "TipoCobro", "CodTipoCobro", "CodMoneda", "Importe", "ImpRecibo", "Cotizacion1", "Cotizacion2", "ImporteMonedaPrincipal", "DecimalMonedaPrincipal"}
            detFormaCobro.Columns.Add(columna, If(columna = "TipoCobro", GetType(String), GetType(Decimal)))
        Next
        detFactura = New DataTable("detFactura")
        For Each columna As String In {"Codventa", "CodPagare", "Cuota", "CODMONEDA", "COTIZACIONDEBITO", "CotizacionDia", "CantidadDecimales", "Importe", "SALDOMONEDAPRINCIPAL", "ImpRecibo"}
            detFactura.Columns.Add(columna, GetType(Decimal))
        Next
        detNCredito = New DataTable("detNCredito")
        For Each columna As String In {"codmoneda", "codTipoFP", "codTipCom", "NroCredito", "importe", "cotizacion1", "cotizacion2"}
            detNCredito.Columns.Add(columna, GetType(String))
        Next
        ' The receipt takes cheques, cards and defined items only from the full collection screens.
        detCheque = New DataTable("detCheque")
        detTarjeta = New DataTable("detTarjeta")
        detDefinido = New DataTable("detDefinido")
        dgformas.DataSource = detFormaCobro
        dgFacturas.DataSource = detFactura
        cmdGrabar.Text = "&Grabar"
    End Sub

    Private Function Decimales(ByVal codMoneda As Object) As Integer
        Return CInt(funcion.Validar_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(Val(codMoneda)), EmpCodigo))
    End Function

    ''' <summary>
    ''' Adds the payment line that the caller left in the payment fields: its amount in the receipt's
    ''' currency (amount × its rate ÷ the receipt's rate) and in the main currency (amount × its rate).
    ''' A credit note (NC) also goes to the credit notes, with its voucher type and number.
    ''' </summary>
    Public Sub cargaFormaPago()
        Dim importe As Decimal = CDec(Val(TxtMoneda4.TxtMonedaBase))
        Dim cotizacion As Decimal = CDec(Val(TxtMoneda5.TxtMonedaBase))
        Dim cotizacionRecibo As Decimal = CDec(Val(TxtMoneda25.TxtMonedaBase))
        If cotizacion = 0 Then cotizacion = 1
        If cotizacionRecibo = 0 Then cotizacionRecibo = cotizacion
        Dim fila As DataRow = detFormaCobro.NewRow
        fila("Lin") = detFormaCobro.Rows.Count + 1
        fila("TipoCobro") = TextBox51.Text
        fila("CodTipoCobro") = Val(TextBox51.Tag)
        fila("CodMoneda") = Val(TextBox50.Tag)
        fila("Importe") = importe
        fila("ImpRecibo") = Math.Round(importe * cotizacion / cotizacionRecibo, Decimales(TextBox6.Tag))
        fila("Cotizacion1") = cotizacion
        fila("Cotizacion2") = CDec(Val(TxtMoneda6.TxtMonedaBase))
        fila("DecimalMonedaPrincipal") = CInt(Principal.CANDECIMALESIMPORTE)
        fila("ImporteMonedaPrincipal") = Math.Round(importe * cotizacion, CInt(fila("DecimalMonedaPrincipal")))
        detFormaCobro.Rows.Add(fila)
        If TextBox51.Text.Trim = "NC" Then
            detNCredito.Rows.Add(fila("CodMoneda"), fila("CodTipoCobro"), Val(TextBox26.Tag), TextBox28.Text, importe, cotizacion, fila("Cotizacion2"))
        End If
        Saldo()
    End Sub

    ''' <summary>TxtMoneda3: what is left of the receipt after the invoices it is applied to.</summary>
    Protected Sub Saldo()
        Dim aplicado As Decimal = 0
        For Each factura As DataRow In detFactura.Rows
            aplicado += CDec(factura("ImpRecibo"))
        Next
        TxtMoneda3.TextoSQL(CDec(Val(TxtMoneda1.TxtMonedaBase)) - aplicado)
    End Sub

    ''' <summary>
    ''' The first missing field stops the save with a message. The payment lines must add up to the
    ''' receipt, and a receipt applied to invoices (TIPCOBRO 1) must be applied whole.
    ''' </summary>
    Public Overridable Sub Grabar()
        If CheckedListBox1.SelectedIndex >= 0 Then TextBox12.Text = If(CheckedListBox1.SelectedIndex = 0, "1", "0")
        Dim total As Decimal = CDec(Val(TxtMoneda1.TxtMonedaBase))
        Dim formas As Decimal = 0, facturas As Decimal = 0
        For Each forma As DataRow In detFormaCobro.Rows
            formas += CDec(forma("ImpRecibo"))
        Next
        For Each factura As DataRow In detFactura.Rows
            facturas += CDec(factura("ImpRecibo"))
        Next
        Dim falta As String = Nothing
        If Val(TextBox2.Tag) = 0 Then
            falta = "Ingrese código de Sucursal"
        ElseIf Val(TextBox3.Tag) = 0 Then
            falta = "Ingrese código de Cliente"
        ElseIf Val(TextBox4.Tag) = 0 Then
            falta = "Ingrese Tipo de Comprobante"
        ElseIf TextBox5.Text.Trim = "" Then
            falta = "Ingrese Número de Comprobante"
        ElseIf Val(TextBox6.Tag) = 0 Then
            falta = "Ingrese Código de Moneda"
        ElseIf total = 0 Then
            falta = "Ingrese Importe"
        ElseIf Not IsDate(TextBox9.Text) Then
            falta = "Ingrese Fecha de Cobro"
        ElseIf Not IsDate(TextBox30.Text) Then
            falta = "Ingrese Fecha de Proceso"
        ElseIf Val(TextBox10.Tag) = 0 Then
            falta = "Ingrese Cobrador"
        ElseIf detFormaCobro.Rows.Count = 0 Then
            falta = "Ingrese la Forma de Cobro"
        ElseIf TextBox12.Text = "1" And detFactura.Rows.Count = 0 Then
            falta = "Ingrese las Facturas a Cobrar"
        ElseIf formas <> total Then
            falta = "Hay diferencia entre el total del recibo y la forma de cobro"
        ElseIf TextBox12.Text = "1" And facturas <> total Then
            falta = "El importe del Recibo debe ser igual al importe total afectado"
        End If
        If falta IsNot Nothing Then
            Mensaje(falta, WinPopup1)
            Exit Sub
        End If
        Dim codigo As Long = ZalroRex.Insertar(UsuCodigo, CLng(TextBox2.Tag), EmpCodigo, CLng(TextBox4.Tag), TextBox5.Text.Trim, TextBox12.Text, TextBox9.Text, 0, CLng(TextBox6.Tag),
                                               TxtMoneda25.TxtMonedaBase, TxtMoneda26.TxtMonedaBase, CLng(TextBox3.Tag), CLng(TextBox10.Tag), detFormaCobro, detFactura, detCheque,
                                               detTarjeta, detNCredito, detDefinido, Decimales(TextBox6.Tag), 0, TextBox30.Text)
        If codigo = 0 Then
            Mensaje("El registro no se ha guardado", WinPopup1)
            Exit Sub
        End If
        TextBox1.Text = CStr(codigo)
        Mensaje("Registro guardado correctamente", WinPopup1)
        If Me.Modal Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

End Class
End Namespace
