' Checks a requested sale quantity against branch stock, keeps the payment details of a sale in
' five in-memory tables, and wires the keyboard, lookup and toolbar handlers of the manual sales
' form. The payment tables hold payment lines, checks, cards, credit notes and deposits. They are
' either built empty or loaded from sentVentas for a sale number. They are then handed to the
' VentasFormaCobro dialog and taken back from it when the user confirms. cmdGrabar.Enabled acts as
' the shared edit-mode flag. It decides whether the dialog may change payments and whether the
' MEDICO field is validated. The toolbar buttons only delegate to Grabar, Nuevo, BuscarXNumero,
' Modificar, Cancelar, Eliminar and Anular.
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class VentasFarmaciaManuales
    Inherits System.Windows.Forms.Form

    ''Verificar Stock del Producto 
    Private Function ValidarCantidad(ByVal codProducto As Long, ByVal codSucursal As Long, ByVal cantidad As Decimal) As Decimal
        ' Returns the stock to use, or the request once a sale above stock is confirmed. Zero
        ' means do not sell: there is no stock row for this product and branch, stock is zero or
        ' less while StockNegativo is 0, or the user declined. Stock 5 with a request of 8
        ' returns 5, and stock 10 with a request of 3 returns 10.
        dr = sentVentas.Producto_Sucursal(codProducto, codSucursal)
        ' With no row for the product and branch, the reader is closed before returning, because
        ' dr is a shared field that later calls reuse.
        If Not dr.HasRows Then
            dr.Close()
            Return 0
        End If
        ' Only the first row is read, so if more than one row came back for the pair, the first
        ' stock quantity is the one used.
        dr.Read()
        Dim StockActual As Decimal = dr.Item("cantidad")
        ' StockNegativo 0 caps the sale at the branch stock. Any other value lets the user confirm
        ' a sale above stock, and then the requested quantity is returned.
        If StockNegativo = 0 Then

            If StockActual <= 0 Then
                dr.Close()
                Return 0
            ElseIf cantidad > StockActual Then
                dr.Close()
                Return StockActual
            End If
        Else
            ' With StockNegativo other than 0, even zero or negative stock is not refused
            ' outright. For example, stock -2 and a request of 1 goes to the confirmation
            ' question.
            If cantidad > StockActual Then
                confirmarVentaMercaderiaSinStock()
                ' confirmarVentaMercaderiaSinStock leaves the user's answer in sino. Both "NO" and
                ' an empty answer count as a refusal.
                If sino = "NO" Or sino = "" Then
                    dr.Close()
                    Return 0
                End If
                dr.Close()
                Return cantidad
            End If
        End If
        dr.Close()
        Return StockActual
    End Function


    Private Sub TextBox23_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox23.TextChanged

    End Sub


#Region " Control de Forma de Cobro "

    Private Sub VerificaContadoCredito()
    End Sub

    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint

    End Sub

    ''' <summary>
    ''' Without detail lines, focus goes back to TextBox9. Otherwise the first payment option is
    ''' checked before the payment dialog opens.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If detVentas.Rows.Count = 0 Then
            TextBox9.Focus()
        Else
            If detVentas.Rows.Count = 0 Then
                Mensaje("El comprobante número " & TextBox4.Text & " no contiene lineas de Detalle ")
            Else
                RadioButton1.Checked = True
                MostrarDataGridCaja()

            End If
        End If
    End Sub



    ''' <summary>
    ''' Opens the payment dialog for the current sale and, in edit mode, copies the payments the
    ''' user confirmed back into the form's tables and totals.
    ''' </summary>
    Private Sub MostrarDataGridCaja()
        Try
            ' An empty or zero total in TxtMoneda12 means there is nothing to collect, so the
            ' dialog is not shown. Non-numeric text makes CDec throw, and the Catch below reports
            ' it.
            If TxtMoneda12.Text = "" Then
                TextBox9.Focus()
                Exit Sub
            End If
            If CDec(TxtMoneda12.Text) = 0 Then
                TextBox9.Focus()
                Exit Sub
            End If
            ' totalventa is taken from TxtMonedaBase, not from the displayed Text used for
            ' importeTotal, so the two may differ in format.
            totalventa = CDec(TxtMoneda12.TxtMonedaBase)
            Dim VentaCobrar As New VentasFormaCobro
            VentaCobrar.Label40.Text = NumeroCaja
            VentaCobrar.Label41.Text = DesCobrador
            VentaCobrar.canDecimales = canDecimales
            VentaCobrar.CodigoVenta = Val(TextBox1.Text)
            VentaCobrar.TxtMonedaC1.Text = CDec(TxtMoneda1.Text)
            VentaCobrar.importeTotal = CDec(TxtMoneda12.Text)
            VentaCobrar.NumMoneda = TextBox6.Text.Trim
            VentaCobrar.Label75.Text = TxtMoneda12.Text
            VentaCobrar.Fecha1.Text = TextBox5.Text.Trim
            VentaCobrar.DesProveedor = Label19.Text.Trim
            VentaCobrar.CodProveedor = Val(TextBox2.Tag)
            VentaCobrar.TextBox1.Text = NumeroCaja
            VentaCobrar.TextBox1.Tag = NumCaja
            Dim Cant = dtFormaCobro.Rows.Count
            ' The same DataTable object is assigned to both detFormaCobro and detFormaCobroDatos,
            ' so a change made through either property is seen through the other and by this form.
            VentaCobrar.detFormaCobro = dtFormaCobro
            VentaCobrar.detFormaCobroDatos = dtFormaCobro
            VentaCobrar.detChequeDatos = dtCheque
            VentaCobrar.detNotaCreditoDatos = dtNotaCredito
            VentaCobrar.detTarjetaDatos = dtTarjeta
            VentaCobrar.detDepositoDatos = dtDeposito

            ' When cmdGrabar is enabled, the form is in edit mode. modificar=1 lets the dialog
            ' change payments, and results are read back only when it returns OK. Otherwise the
            ' dialog is opened with modificar=0 and whatever it returns is ignored.
            If cmdGrabar.Enabled = True Then
                VentaCobrar.modificar = 1
                If VentaCobrar.ShowDialog = Windows.Forms.DialogResult.OK Then
                    dtFormaCobro = VentaCobrar.detFormaCobro

                    Dim Cant2 = dtFormaCobro.Rows.Count
                    dtCheque = VentaCobrar.dtCheque
                    dtTarjeta = VentaCobrar.dtTarjeta
                    dtNotaCredito = VentaCobrar.dtNotaCredito
                    dtDeposito = VentaCobrar.dtDeposito
                    ' Change and total collected are read from the dialog's labels. CDec on a
                    ' non-numeric Label74 throws, and the Catch reports it.
                    vuelto = VentaCobrar.Label73.Text.Trim
                    Me.totalcobrado = CDec(VentaCobrar.Label74.Text.Trim)
                    Me.totalcobrado2 = VentaCobrar.Label74.Text.Trim
                End If

                ' Dispose comes after all values have been read from the dialog's controls and
                ' tables, so this order must be kept.
                VentaCobrar.Dispose()
                cmdGrabar.Focus()
            Else
                VentaCobrar.modificar = 0
                VentaCobrar.ShowDialog()
                VentaCobrar.Dispose()
                cmdNuevo.Focus()
            End If
        Catch ex As Exception
            ' Any failure in building or reading the dialog, including the CDec conversions, is
            ' shown as the full exception text and leaves the form's tables as they were before
            ' the failure.
            MsgBox(ex.ToString)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Builds a new, empty payment-line table. Linea is the primary key, so adding two rows with
    ''' the same Linea raises a ConstraintException. Cotizacion1, Cotizacion2 and Importe are held
    ''' as strings, not numbers.
    ''' </summary>
    Private Sub MakeTableFormaCobro()
        dtFormaCobro = New DataTable("dtFormaCobro")
        dtFormaCobro.Clear()
        Dim matriz(1) As DataColumn
        Dim Linea As New DataColumn("Linea", GetType(System.Int32))
        Dim CodForCobro As New DataColumn("CodForCobro", GetType(System.Int32))
        Dim FormaCobro As New DataColumn("FormaCobro", GetType(System.String))
        Dim CodMoneda As New DataColumn("CodMoneda", GetType(System.Int32))
        Dim Moneda As New DataColumn("Moneda", GetType(System.String))
        Dim Cotizacion1 As New DataColumn("Cotizacion1", GetType(System.String))
        Dim Cotizacion2 As New DataColumn("Cotizacion2", GetType(System.String))
        Dim Importe As New DataColumn("Importe", GetType(System.String))
        dtFormaCobro.Columns.Add(Linea)
        matriz(0) = Linea
        ' The key is set right after Linea is added and before the other columns. The rest of the
        ' schema does not depend on it.
        dtFormaCobro.PrimaryKey = matriz
        dtFormaCobro.Columns.Add(CodForCobro)
        dtFormaCobro.Columns.Add(FormaCobro)
        dtFormaCobro.Columns.Add(CodMoneda)
        dtFormaCobro.Columns.Add(Moneda)
        dtFormaCobro.Columns.Add(Cotizacion1)
        dtFormaCobro.Columns.Add(Cotizacion2)
        dtFormaCobro.Columns.Add(Importe)

    End Sub

    ''' <summary>
    ''' Builds the empty check table. As in every table here, Linea is the Int32 primary key, and
    ''' Vencimiento is kept as a string, not as a date.
    ''' </summary>
    Private Sub MakeTableCheque()
        dtCheque = New DataTable("dtCheque")
        dtCheque.Clear()
        Dim matriz(1) As DataColumn
        Dim Linea As New DataColumn("Linea", GetType(System.Int32))
        Dim CodBanco As New DataColumn("CodBanco", GetType(System.Int32))
        Dim Banco As New DataColumn("Banco", GetType(System.String))
        Dim Numero As New DataColumn("Numero", GetType(System.String))
        Dim CodEstado As New DataColumn("CodEstado", GetType(System.Int32))
        Dim Librador As New DataColumn("Librador", GetType(System.String))
        Dim Vencimiento As New DataColumn("Vencimiento", GetType(System.String))
        dtCheque.Columns.Add(Linea)
        matriz(0) = Linea
        dtCheque.PrimaryKey = matriz
        dtCheque.Columns.Add(CodBanco)
        dtCheque.Columns.Add(Banco)
        dtCheque.Columns.Add(Numero)
        dtCheque.Columns.Add(CodEstado)
        dtCheque.Columns.Add(Librador)
        dtCheque.Columns.Add(Vencimiento)
    End Sub

    ''' <summary>
    ''' Builds the empty card table, keyed by Linea, with the card code and three string fields.
    ''' </summary>
    Private Sub MakeTableTarjeta()
        dtTarjeta = New DataTable("dtTarjeta")
        dtTarjeta.Clear()
        Dim matriz(1) As DataColumn
        Dim Linea As New DataColumn("Linea", GetType(System.Int32))
        Dim CodTarjeta As New DataColumn("CodTarjeta", GetType(System.Int32))
        Dim NumTarjeta As New DataColumn("NumTarjeta", GetType(System.String))
        Dim TipoTarjeta As New DataColumn("TipoTarjeta", GetType(System.String))
        Dim Numero As New DataColumn("Numero", GetType(System.String))
        dtTarjeta.Columns.Add(Linea)
        matriz(0) = Linea
        dtTarjeta.PrimaryKey = matriz
        dtTarjeta.Columns.Add(CodTarjeta)
        dtTarjeta.Columns.Add(NumTarjeta)
        dtTarjeta.Columns.Add(TipoTarjeta)
        dtTarjeta.Columns.Add(Numero)
    End Sub

    ''' <summary>
    ''' Builds the empty credit-note table: just the Linea key and a string Numero.
    ''' </summary>
    Private Sub MakeTableNotaCredito()
        dtNotaCredito = New DataTable("dtNotaCredito")
        dtNotaCredito.Clear()
        Dim matriz(1) As DataColumn
        Dim Linea As New DataColumn("Linea", GetType(System.Int32))
        Dim Numero As New DataColumn("Numero", GetType(System.String))
        dtNotaCredito.Columns.Add(Linea)
        matriz(0) = Linea
        dtNotaCredito.PrimaryKey = matriz
        dtNotaCredito.Columns.Add(Numero)
    End Sub

    ''' <summary>
    ''' Builds the empty deposit table, keyed by Linea. Fecha is stored as a string.
    ''' </summary>
    Private Sub MakeTableDeposito()
        dtDeposito = New DataTable("dtDeposito")
        dtDeposito.Clear()
        Dim matriz(1) As DataColumn
        Dim Linea As New DataColumn("Linea", GetType(System.Int32))
        Dim CodBanco As New DataColumn("CodBanco", GetType(System.Int32))
        Dim Banco As New DataColumn("Banco", GetType(System.String))
        Dim NumCuenta As New DataColumn("NumCuenta", GetType(System.String))
        Dim Numero As New DataColumn("Numero", GetType(System.String))
        Dim CodTipoCredito As New DataColumn("CodTipoCredito", GetType(System.Int32))
        Dim Fecha As New DataColumn("Fecha", GetType(System.String))
        dtDeposito.Columns.Add(Linea)
        matriz(0) = Linea
        dtDeposito.PrimaryKey = matriz
        dtDeposito.Columns.Add(CodBanco)
        dtDeposito.Columns.Add(Banco)
        dtDeposito.Columns.Add(NumCuenta)
        dtDeposito.Columns.Add(Numero)
        dtDeposito.Columns.Add(CodTipoCredito)
        dtDeposito.Columns.Add(Fecha)
    End Sub

    ''' <summary>
    ''' Replaces all five tables with the results for the sale number in TextBox1. Val turns
    ''' non-numeric text into 0, and that 0 is what gets queried.
    ''' </summary>
    Private Sub CargarFormacobro()
        dtFormaCobro = sentVentas.DsRecorrerFormasCobro(Val(TextBox1.Text))
        dtCheque = sentVentas.DsRecorrerCheque(Val(TextBox1.Text))
        dtTarjeta = sentVentas.DsRecorrerTarjeta(Val(TextBox1.Text))
        dtNotaCredito = sentVentas.DsRecorrerNotaCredito(Val(TextBox1.Text))
        dtDeposito = sentVentas.DsRecorrerDeposito(Val(TextBox1.Text))
    End Sub

    ''' <summary>
    ''' The empty tables are created first, but each variable is then reassigned to the table
    ''' returned by sentVentas. The schema that remains is the returned one, not the one built by
    ''' MakeTable*.
    ''' </summary>
    Private Sub CargarFormaDeCobro(ByVal Codingreso As String)
        MakeTableFormaCobro()
        MakeTableCheque()
        MakeTableTarjeta()
        MakeTableNotaCredito()
        MakeTableDeposito()
        dtFormaCobro = sentVentas.DsRecorrerFormasCobro(Val(Codingreso))
        dtCheque = sentVentas.DsRecorrerCheque(Val(Codingreso))
        dtTarjeta = sentVentas.DsRecorrerTarjeta(Val(Codingreso))
        dtNotaCredito = sentVentas.DsRecorrerNotaCredito(Val(Codingreso))
        dtDeposito = sentVentas.DsRecorrerDeposito(Val(Codingreso))
    End Sub

    ''' <summary>
    ''' Removes the rows but keeps the columns and keys. All five tables must already exist, created
    ''' by MakeTable* or loaded by a Cargar method, or Rows.Clear throws.
    ''' </summary>
    Private Sub limpiarFormaCobro()
        dtFormaCobro.Rows.Clear()
        dtCheque.Rows.Clear()
        dtTarjeta.Rows.Clear()
        dtNotaCredito.Rows.Clear()
        dtDeposito.Rows.Clear()
    End Sub

#End Region

    ''' <summary>
    ''' Up and Down arrows move between fields, giving keyboard navigation without the mouse.
    ''' </summary>
    Private Sub TextBox27_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox27.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox20.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox27.KeyPress
        ' Enter moves on to TextBox9 and puts "F" in it.
        If Asc(e.KeyChar) = 13 Then
            TextBox9.Focus()
            TextBox9.Text = "F"
        End If

        ' The asterisk opens the cost-center lookup. A nonzero Campo_clave_tablas means a row was
        ' chosen, and its key, number and description fill the field. Handled stops the asterisk
        ' from being typed.
        If Asc(e.KeyChar) = 42 Then
            Call Buscar_Tabla_Ultimo("CENTROCOSTO", "DESCENTRO", "CODCENTRO", "NUMCENTRO", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox27.Tag = Campo_clave_tablas
                TextBox27.Text = Campo_numero_tablas
                Label56.Text = Campo_descripcion_tablas
            End If

            e.Handled = True

        End If
        ' A null character is swallowed so it never reaches the text box.
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox27_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox27.Validated
        ' The shared validation helper checks the cost-center code, taking cmdGrabar and Label56
        ' as well, and whatever text it returns goes to Mensaje.
        Call Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox27, Label56, "CODCENTRO", "CENTROCOSTO", "DESCENTRO", "NUMCENTRO", EmpCodigo))
    End Sub

    Private Sub TextBox28_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox28.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox23.Focus()
        End Select
    End Sub

    Private Sub TextBox28_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox28.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 13 Then
            TextBox23.Focus()
        End If

        ' The MEDICO lookup opens only when the field is editable. VB And evaluates both sides,
        ' which is harmless here. Cancelling the lookup (key 0) leaves the field unchanged.
        If keyAscii = 42 And TextBox28.ReadOnly = False Then
            Call Buscar_Tabla_Ultimo("MEDICO", "DESMEDICO", "CODMEDICO", "NUMMEDICO", "Buscar MEDICO", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox28.Tag = Campo_clave_tablas
                TextBox28.Text = Campo_numero_tablas
                Label59.Text = Campo_descripcion_tablas
            End If

            e.Handled = True
        End If


        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox28_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox28.Validated
        ' The MEDICO code is required and checked only in edit mode, so a read-only display is
        ' never blocked by this validation.
        If cmdGrabar.Enabled = True Then

            If TextBox28.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar el Código de MEDICO")
                ' Focus goes back to the empty field, but the event is Validated, so the user is
                ' not prevented from leaving it.
                TextBox28.Focus()

            Else
                ' The code is upper-cased before the lookup, so it is matched in upper case
                ' whatever the user typed.
                TextBox28.Text = TextBox28.Text.ToUpper

                Label59.Text = ""
                ' Validar_Tabla returns the key found for the typed number in MEDICO. 0 means no
                ' match, and then Label59 stays empty.
                TextBox28.Tag = sentFuncion.Validar_Tabla("CODMEDICO", "MEDICO", "NUMMEDICO", TextBox28.Text, EmpCodigo)

                If TextBox28.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                Else
                    Label59.Text = sentFuncion.Descripcion_Tabla("DESMEDICO", "MEDICO", "NUMMEDICO", TextBox28.Text, EmpCodigo)

                End If

            End If

        End If

    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        ' After saving, if Panel1 is still enabled, focus returns to the quantity selector with
        ' its first character selected, ready for the next entry.
        Grabar()
        If Panel1.Enabled = True Then
            NumericUpDown1.Focus()
            NumericUpDown1.Select(0, 1)
        End If
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdAnular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click
        Anular()
    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged
    End Sub

    Private Sub TxtMoneda4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    Public Sub TextBox9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub TextBox27_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox27.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    ''' <summary>
    ''' Nothing here sets e.Cancel, so focus can always leave TextBox27 and its Validated handler
    ''' still runs.
    ''' </summary>
    Private Sub TextBox27_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox27.Validating

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    ''' <summary>
    ''' As with TextBox27, e.Cancel is never set, so TxtMoneda3 never holds focus on validation.
    ''' </summary>
    Private Sub TxtMoneda3_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TxtMoneda3.Validating

    End Sub


End Class
End Namespace
