' Builds and loads the in-memory payment tables for a sale (payment forms, cheques, cards, credit
' notes, deposits), adds keyboard navigation, lookup and validation to two code boxes, and sends
' the main toolbar buttons to the form's action routines. The five table fields are state shared
' with the rest of the form. The MakeTable routines give each field an empty schema keyed by
' Linea, and the loading routines then point each field at the table returned by sentVentas for a
' receipt code. limpiarFormaCobro empties rows but keeps whatever tables the fields currently
' hold, so a table must have been assigned before it runs.
Imports System.ComponentModel
Namespace Stock
Partial Public Class VentasFarmacia
    Inherits System.Windows.Forms.Form

    Private Sub MakeTableFormaCobro()
        'forma Cobro
        Dim pk(1) As DataColumn
        dtFormaCobro = New DataTable("dtFormaCobro")
        dtFormaCobro.Clear()
        Dim dtcLinea As New DataColumn("Linea", GetType(Integer)) 'Para indexar
        Dim dtcCodigo As New DataColumn("CodForCobro", GetType(Integer))
        Dim dtcNombre As New DataColumn("FormaCobro", GetType(String))
        Dim dtcCodMoneda As New DataColumn("CodMoneda", GetType(Integer))
        Dim dtcMoneda As New DataColumn("Moneda", GetType(String))
        ' Exchange rates and the amount are kept as text, so any code that sums or converts them
        ' must parse them itself.
        Dim dtcCotizacion1 As New DataColumn("Cotizacion1", GetType(String))
        Dim dtcCotizacion2 As New DataColumn("Cotizacion2", GetType(String))
        Dim dtcImporte As New DataColumn("Importe", GetType(String))

        ' Linea has to be in Columns before it is used as key, because key columns must belong to
        ' this same table.
        dtFormaCobro.Columns.Add(dtcLinea)
        pk(0) = dtcLinea
        dtFormaCobro.PrimaryKey = pk

        dtFormaCobro.Columns.Add(dtcCodigo)
        dtFormaCobro.Columns.Add(dtcNombre)
        dtFormaCobro.Columns.Add(dtcCodMoneda)
        dtFormaCobro.Columns.Add(dtcMoneda)
        dtFormaCobro.Columns.Add(dtcCotizacion1)
        dtFormaCobro.Columns.Add(dtcCotizacion2)
        dtFormaCobro.Columns.Add(dtcImporte)
    End Sub

    ''' <summary>
    ''' Cheque details per payment line: bank code and name, number, state code, drawer and due
    ''' date, with the date kept as text.
    ''' </summary>
    Private Sub MakeTableCheque()
        Dim pk(1) As DataColumn
        dtCheque = New DataTable("dtCheque")
        dtCheque.Clear()

        Dim dtcLinea As New DataColumn("Linea", GetType(Integer)) 'Para indexar 
        Dim dtCodBanco As New DataColumn("CodBanco", GetType(Integer))
        Dim dtBanco As New DataColumn("Banco", GetType(String))
        Dim dtNumero As New DataColumn("Numero", GetType(String))
        Dim dtCodEstado As New DataColumn("CodEstado", GetType(Integer))
        Dim dtLibrador As New DataColumn("Librador", GetType(String))
        Dim dtVencimiento As New DataColumn("Vencimiento", GetType(String))

        dtCheque.Columns.Add(dtcLinea)
        pk(0) = dtcLinea
        dtCheque.PrimaryKey = pk

        dtCheque.Columns.Add(dtCodBanco)
        dtCheque.Columns.Add(dtBanco)
        dtCheque.Columns.Add(dtNumero)
        dtCheque.Columns.Add(dtCodEstado)
        dtCheque.Columns.Add(dtLibrador)
        dtCheque.Columns.Add(dtVencimiento)
    End Sub
    ''' <summary>
    ''' Card details per payment line: card code, card number, type and an operation number.
    ''' </summary>
    Private Sub MakeTableTarjeta()
        Dim pk(1) As DataColumn
        dtTarjeta = New DataTable("dtTarjeta")
        dtTarjeta.Clear()

        Dim dtcLinea As New DataColumn("Linea", GetType(Integer)) 'Para indexar 
        Dim dtCodTarjeta As New DataColumn("CodTarjeta", GetType(Integer))
        Dim dtNumTarjeta As New DataColumn("NumTarjeta", GetType(String))
        Dim dtTipoTarjeta As New DataColumn("TipoTarjeta", GetType(String))
        Dim dtNumero As New DataColumn("Numero", GetType(String))

        dtTarjeta.Columns.Add(dtcLinea)
        pk(0) = dtcLinea
        dtTarjeta.PrimaryKey = pk

        dtTarjeta.Columns.Add(dtCodTarjeta)
        dtTarjeta.Columns.Add(dtNumTarjeta)
        dtTarjeta.Columns.Add(dtTipoTarjeta)
        dtTarjeta.Columns.Add(dtNumero)

    End Sub
    ''' <summary>
    ''' Credit notes only need their number next to the Linea index.
    ''' </summary>
    Private Sub MakeTableNotaCredito()
        Dim pk(1) As DataColumn
        dtNotaCredito = New DataTable("dtNotaCredito")
        dtNotaCredito.Clear()

        Dim dtcLinea As New DataColumn("Linea", GetType(Integer)) 'Para indexar 

        Dim dtNumero As New DataColumn("Numero", GetType(String))


        dtNotaCredito.Columns.Add(dtcLinea)
        pk(0) = dtcLinea
        dtNotaCredito.PrimaryKey = pk

        dtNotaCredito.Columns.Add(dtNumero)


    End Sub
    ''' <summary>
    ''' Deposit details: bank, account, deposit number, credit type code and a text date.
    ''' </summary>
    Private Sub MakeTableDeposito()
        Dim pk(1) As DataColumn
        dtDeposito = New DataTable("dtDeposito")
        dtDeposito.Clear()

        Dim dtcLinea As New DataColumn("Linea", GetType(Integer)) 'Para indexar 

        Dim dtCodBanco As New DataColumn("CodBanco", GetType(Integer))
        Dim dtBanco As New DataColumn("Banco", GetType(String))
        Dim dtNumCuenta As New DataColumn("NumCuenta", GetType(String))
        Dim dtNumero As New DataColumn("Numero", GetType(String))
        Dim dtCodTipoCredito As New DataColumn("CodTipoCredito", GetType(Integer))
        Dim dtFecha As New DataColumn("Fecha", GetType(String))

        dtDeposito.Columns.Add(dtcLinea)
        pk(0) = dtcLinea
        dtDeposito.PrimaryKey = pk


        dtDeposito.Columns.Add(dtCodBanco)
        dtDeposito.Columns.Add(dtBanco)
        dtDeposito.Columns.Add(dtNumCuenta)
        dtDeposito.Columns.Add(dtNumero)
        dtDeposito.Columns.Add(dtCodTipoCredito)
        dtDeposito.Columns.Add(dtFecha)
    End Sub

    ''' <summary>
    ''' Loads all five tables for the receipt code typed in TextBox1, with no schemas built first.
    ''' Val reads only the leading numeric part, so "123abc" loads receipt 123 and text with no
    ''' digits loads code 0.
    ''' </summary>
    Private Sub CargarFormacobro()
        dtFormaCobro = sentVentas.DsRecorrerFormasCobro(Val(TextBox1.Text))
        dtCheque = sentVentas.DsRecorrerCheque(Val(TextBox1.Text))
        dtTarjeta = sentVentas.DsRecorrerTarjeta(Val(TextBox1.Text))
        dtNotaCredito = sentVentas.DsRecorrerNotaCredito(Val(TextBox1.Text))
        dtDeposito = sentVentas.DsRecorrerDeposito(Val(TextBox1.Text))
    End Sub
    ''' <summary>
    ''' Builds the empty schemas first and then replaces each field with the table returned for
    ''' Codingreso. From that point the columns are the ones the query returns, not the ones defined
    ''' above.
    ''' </summary>
    Private Sub CargarFormaDeCobro(ByVal Codingreso As String)

        ' Order matters only per pair: each MakeTable call is overwritten by the matching
        ' DsRecorrer assignment below.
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
    ''' Clears rows without rebuilding columns. It raises a null reference error if any of the five
    ''' tables was never created or loaded.
    ''' </summary>
    Private Sub limpiarFormaCobro()
        dtFormaCobro.Rows.Clear()
        dtCheque.Rows.Clear()
        dtTarjeta.Rows.Clear()
        dtNotaCredito.Rows.Clear()
        dtDeposito.Rows.Clear()
    End Sub


#Region "TextBox"


    ''' <summary>
    ''' The Up and Down arrows move between neighbouring entry fields, so the cost-centre box fits
    ''' into the keyboard-only entry flow.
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
        ' Enter (13) moves on to TextBox9 and presets it to "F".
        If Asc(e.KeyChar) = 13 Then
            TextBox9.Focus()
            TextBox9.Text = "F"
        End If
        ' Typing '*' (42) opens the cost-centre lookup. A non-zero Campo_clave_tablas means a row
        ' was picked: the key goes into Tag, the visible number into Text and the description into
        ' Label56.
        If Asc(e.KeyChar) = 42 Then
            Buscar_Tabla_Ultimo("CENTROCOSTO", "DESCENTRO", "CODCENTRO", "NUMCENTRO", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox27.Tag = Campo_clave_tablas
                TextBox27.Text = Campo_numero_tablas
                Label56.Text = Campo_descripcion_tablas
            End If
            ' Marks the '*' as handled so it never appears in the box, whether or not a row was
            ' chosen.
            e.Handled = True
        End If
        ' NUL characters are swallowed.
        If Asc(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox27_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox27.Validated
        ' Validation of the typed code against CENTROCOSTO is done by the shared helper, which
        ' also receives cmdGrabar and Label56. Whatever text it returns is shown through Mensaje.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox27, Label56, "CODCENTRO", "CENTROCOSTO", "DESCENTRO", "NUMCENTRO", EmpCodigo))
    End Sub

    Private Sub TextBox28_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox28.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox23.Focus()
        End Select
    End Sub
    Private Sub TextBox28_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox28.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                TextBox23.Focus()
            Case 42
                ' The doctor lookup opens only while the box is editable. In read-only mode the
                ' '*' is left unhandled.
                If TextBox28.ReadOnly = False Then
                    Buscar_Tabla_Ultimo("MEDICO", "DESMEDICO", "CODMEDICO", "NUMMEDICO", "Buscar MEDICO", "", "", "", "", "", "", "", "", "", "", "")
                    If Not Campo_clave_tablas = 0 Then
                        TextBox28.Tag = Campo_clave_tablas
                        TextBox28.Text = Campo_numero_tablas
                        Label59.Text = Campo_descripcion_tablas
                    End If
                    e.Handled = True
                End If
            Case 0
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox28_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox28.Validated
        ' Checks run only while saving is possible (cmdGrabar enabled), so browsing a stored sale
        ' never triggers the doctor prompt.
        If cmdGrabar.Enabled = True Then
            If TextBox28.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar el Código de MEDICO")
                TextBox28.Focus()
                ' After an empty entry, focus is sent back to the box and the lookup below is
                ' skipped.
                Exit Sub
            End If
            ' The code is upper-cased before lookup, so "ab1" is searched as "AB1" against
            ' NUMMEDICO.
            TextBox28.Text = TextBox28.Text.ToUpper()
            Label59.Text = ""
            ' Tag holds the internal doctor key; 0 means no MEDICO row matched the number for
            ' company EmpCodigo.
            TextBox28.Tag = sentFuncion.Validar_Tabla("CODMEDICO", "MEDICO", "NUMMEDICO", Me.TextBox28.Text, EmpCodigo)
            ' Tag is an Object, so this comparison relies on late binding to compare it
            ' numerically with 0.
            If TextBox28.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
            Else
                Label59.Text = sentFuncion.Descripcion_Tabla("DESMEDICO", "MEDICO", "NUMMEDICO", TextBox28.Text, EmpCodigo)
            End If
        End If
    End Sub

#End Region

#Region "BotonesPrincipales"

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        ' After saving, the cursor returns to NumericUpDown1 only if Panel1 is still enabled, i.e.
        ' the form is still in entry mode.
        Grabar()
        If Panel1.Enabled = True Then
            NumericUpDown1.Focus()
            ' Selects the first character of the spinner text so the next keystroke overwrites it.
            NumericUpDown1.Select(0, 1)
        End If
    End Sub
    ''' <summary>
    ''' Every toolbar button just calls its matching routine, so the button behaviour lives in
    ''' Nuevo, BuscarXNumero, Modificar, Cancelar, Eliminar and Anular.
    ''' </summary>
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


#End Region

#Region "Evento"

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged
    End Sub
    Private Sub TxtMoneda4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged
    End Sub


    Public Sub TextBox9_TextChanged(sender As Object, e As EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub TextBox27_TextChanged(sender As Object, e As EventArgs) Handles TextBox27.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TxtMoneda3_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    ''' <summary>
    ''' e.Cancel is not set here, so focus can leave TextBox27 and its Validated handler then runs.
    ''' </summary>
    Private Sub TextBox27_Validating(sender As Object, e As CancelEventArgs) Handles TextBox27.Validating

    End Sub

    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged

    End Sub

    ''' <summary>
    ''' Like TextBox27_Validating, this handler does not set e.Cancel, so it never holds focus in
    ''' TxtMoneda3.
    ''' </summary>
    Private Sub TxtMoneda3_Validating(sender As Object, e As CancelEventArgs) Handles TxtMoneda3.Validating

    End Sub

#End Region

End Class
End Namespace
