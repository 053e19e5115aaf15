' Handles the banknote breakdown and the annulment of a customer collection on this form.
' MakeTableBilletes builds the in-memory dtBilletes table, CargarBilletes appends rows from
' ZalroRex.DsRecorrerBilletes, and totalesBilletes writes the sum of IMPORTE into TxtMoneda4.
' Annulment runs a chain of checks before calling ZalroRex.Anular_Caja with detFactura,
' detDeposito and values held in text boxes and their tags: the closing date, applied advance
' payments, membership in an income record, credit-note type and RRHH origin. Anular reports
' through Mensaje and clears the form on success, while Anular_notaCredito_Caja returns the
' message text instead. MakeTableBilletes must run before the other two billete methods, since
' both read dtBilletes.
Imports BD.Retorno
Namespace Stock
Partial Public Class CobroClienteAnular
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Form-level loop counter used by totalesBilletes, so its value is shared with any other
    ''' member that uses it.
    ''' </summary>
    Private i As Integer
    ''' <summary>
    ''' Holds the row most recently created by CargarBilletes and is reassigned on each iteration.
    ''' </summary>
    Private newRow1 As DataRow

    ''' <summary>
    ''' Recreates dtBilletes and discards any earlier rows. The link columns are Int64, while
    ''' BILLETE, VALOR and IMPORTE are strings, so amounts are converted before any arithmetic.
    ''' </summary>
    Private Sub MakeTableBilletes()
        dtBilletes = New DataTable("dtBilletes")
        dtBilletes.Clear()

        Dim LIN As New DataColumn("LIN", GetType(Int64))

        Dim LINEACOBRO As New DataColumn("LINEACOBRO", GetType(Int64))
        Dim LINEADETALLE As New DataColumn("LINEADETALLE", GetType(Int64))
        Dim CODDESGLOSE As New DataColumn("CODDESGLOSE", GetType(Int64))
        Dim CODMONEDA As New DataColumn("CODMONEDA", GetType(Int64))
        Dim CODBILLETE As New DataColumn("CODBILLETE", GetType(Int64))
        Dim BILLETE As New DataColumn("BILLETE", GetType(String))
        Dim VALOR As New DataColumn("VALOR", GetType(String))
        Dim CANTIDAD As New DataColumn("CANTIDAD", GetType(Int64))
        Dim IMPORTE As New DataColumn("IMPORTE", GetType(String))

        dtBilletes.Columns.Add(LIN)

        dtBilletes.Columns.Add(LINEACOBRO)
        dtBilletes.Columns.Add(LINEADETALLE)
        dtBilletes.Columns.Add(CODDESGLOSE)
        dtBilletes.Columns.Add(CODMONEDA)
        dtBilletes.Columns.Add(CODBILLETE)
        dtBilletes.Columns.Add(BILLETE)
        dtBilletes.Columns.Add(VALOR)
        dtBilletes.Columns.Add(CANTIDAD)
        dtBilletes.Columns.Add(IMPORTE)
    End Sub
    ''' <summary>
    ''' Sums IMPORTE over every row with CDec, so each value must be text that converts to Decimal;
    ''' DBNull or an empty string makes CDec throw. For example, rows "1000" and "500" give 1500,
    ''' and an empty table gives 0.
    ''' </summary>
    Private Sub totalesBilletes()
        Dim totalBilletes As Decimal
        For i = 0 To dtBilletes.Rows.Count - 1
            totalBilletes += CDec(dtBilletes.Rows(i).Item("IMPORTE"))
        Next
        ' Both the displayed text and TextoSQL receive the same Decimal total.
        TxtMoneda4.Text = totalBilletes
        TxtMoneda4.TextoSQL(totalBilletes)
    End Sub

    ''' <summary>
    ''' Appends to dtBilletes rather than replacing it, then recomputes the total over all rows, so
    ''' loading several payment lines accumulates their banknotes.
    ''' </summary>
    Private Sub CargarBilletes(ByVal codCobranza As Int64, ByVal Mon_CodMoneda As Int64, ByVal codForCobro As Int64, ByVal LineaFormaCobro As Integer)
        Dim tabla As New DataTable
        tabla.Rows.Clear()
        tabla = ZalroRex.DsRecorrerBilletes(codCobranza, Mon_CodMoneda, codForCobro)
        Dim o As Integer
        Dim Linea As Integer
        For o = 0 To tabla.Rows.Count - 1
            ' Linea is the one-based position of the row about to be appended. With 3 rows already
            ' present, Linea = 4, so LIN = 4, the new row is addressed at index 3, and
            ' LINEADETALLE = 3.
            Linea = dtBilletes.Rows.Count + 1
            newRow1 = dtBilletes.NewRow
            newRow1("LIN") = Linea
            dtBilletes.Rows.Add(newRow1)

            ' LINEACOBRO ties each banknote row to the payment-form line passed in. CODMONEDA is
            ' not filled here and stays DBNull.
            dtBilletes.Rows(Linea - 1).Item("LINEACOBRO") = LineaFormaCobro
            dtBilletes.Rows(Linea - 1).Item("LINEADETALLE") = Linea - 1
            dtBilletes.Rows(Linea - 1).Item("CODDESGLOSE") = tabla.Rows(o).Item("CODDESGLOSE")
            dtBilletes.Rows(Linea - 1).Item("CODBILLETE") = tabla.Rows(o).Item("CODBILLETE")
            dtBilletes.Rows(Linea - 1).Item("BILLETE") = tabla.Rows(o).Item("BILLETE")
            dtBilletes.Rows(Linea - 1).Item("CANTIDAD") = tabla.Rows(o).Item("CANTIDAD")
            dtBilletes.Rows(Linea - 1).Item("VALOR") = tabla.Rows(o).Item("VALOR")
            dtBilletes.Rows(Linea - 1).Item("IMPORTE") = tabla.Rows(o).Item("IMPORTE")
        Next
        ' Runs after the loop, so TxtMoneda4 reflects all rows, including those loaded by earlier
        ' calls.
        totalesBilletes()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

    End Sub

    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click

    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    ''' <summary>
    ''' Delegates to Anular, which shows its own messages and confirmations.
    ''' </summary>
    Private Sub cmdAnular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click
        Anular()
    End Sub
    ''' <summary>
    ''' Runs the same checks as Anular but returns the outcome as text and does not clear the form.
    ''' A non-credit-note voucher is refused outright. Outside the RRHH case, Anular_Caja is called
    ''' without asking for confirmation.
    ''' </summary>
    Public Function Anular_notaCredito_Caja() As String
        Dim valida As Byte
        Dim fecha As Object
        Dim emp As Long
        ' Reads the collection date as dd/mm/yyyy text (style 103), or '' when it is null, for the
        ' collection number in TextBox1 and the current company. ControlFechaCierre then judges it
        ' against the closing date.
        fecha = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10),FECHACOBRO,103),'')", "COBRANZAS", "CODCOBRANZA", Val(TextBox1.Text), EmpCodigo)
        If ControlFechaCierre(fecha) = False Then
            Return "No es posible anular, La fecha del Movimiento es menor a la Fecha de Cierre actual"

        End If
        ' When TextBox12 holds "0" and detFactura has any rows, annulment is refused.
        If TextBox12.Text = "0" Then
            If detFactura.Rows.Count > 0 Then
                Return "Comprobante no puede ser anulado porque tiene pagos en Avance Aplicados!"
            End If
        End If

        ' The query text is built by concatenating the collection number. A positive maximum means
        ' some CAJAFACTURASCREDITO row for this collection already has CODINGRESO set.
        If sentFuncion.Maximo("CODCOBRANZA", "CAJAFACTURASCREDITO WHERE CODCOBRANZA = " & Val(TextBox1.Text) & " AND CODINGRESO IS NOT NULL") > 0 Then
            Return "Comprobante no puede ser anulado porque forma parte de un Ingreso!"
        Else
            ' A zero result from Validar_Tabla for type NCREDITO gives valida = 2, and any other
            ' result gives 1. valida is also passed on to Anular_Caja.
            If funcion.Validar_Tabla("NCREDITO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox4.Tag, EmpCodigo) = 0 Then
                valida = 2
            Else
                valida = 1
            End If
            ' Only valida = 1 proceeds; valida = 2 falls to the refusal message at the end.
            If valida = 1 Then
                ' Collections listed in FACTURAAFECTADARRHH need an explicit Yes before they are
                ' annulled.
                If sentFuncion.Maximo("CODCOBRANZA", "FACTURAAFECTADARRHH WHERE CODCOBRANZA = " & Val(TextBox1.Text) & "") > 0 Then
                    If MsgBox("Este Recibo fue Generado desde RRHH " & vbNewLine & "Desea Continuar", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Anular Recibo") = MsgBoxResult.No Then
                        Return "Registro No fue Anulado"
                    Else

                        ' The Boolean result of Anular_Caja alone selects the returned message.
                        If ZalroRex.Anular_Caja(Val(TextBox1.Text), detFactura, TextBox4.Tag, TextBox3.Tag, TextBox10.Tag, TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox5.Text, TxtMoneda25.TxtMonedaBase, 0, TxtMoneda1.TxtMonedaBase, valida, TextBox9.Text, detDeposito) Then
                            Return "Registro Anulado"
                        Else
                            Return "Registro No fue Anulado"
                        End If
                    End If
                Else
                    If ZalroRex.Anular_Caja(Val(TextBox1.Text), detFactura, TextBox4.Tag, TextBox3.Tag, TextBox10.Tag, TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox5.Text, TxtMoneda25.TxtMonedaBase, 0, TxtMoneda1.TxtMonedaBase, valida, TextBox9.Text, detDeposito) Then
                        Return "Registro Anulado"
                    Else
                        Return "Registro No fue Anulado"
                    End If
                End If
            Else
                Return "No se admite anular comprobantes que no sean notas de crédito por proceso"
            End If

        End If


    End Function
    ''' <summary>
    ''' The interactive path: every refusal is shown with Mensaje and ends the Sub. Here valida is
    ''' only passed to Anular_Caja and does not block non-credit-note vouchers. Both branches ask
    ''' for confirmation.
    ''' </summary>
    Private Sub Anular()
        Dim valida As Byte
        Dim fecha As Object
        Dim emp As Int64
        fecha = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10),FECHACOBRO,103),'')", "COBRANZAS", "CODCOBRANZA", Val(TextBox1.Text), EmpCodigo)
        If ControlFechaCierre(fecha) = False Then
            Mensaje("No es posible anular, La fecha del Movimiento es menor a la Fecha de Cierre actual")
            Exit Sub
        End If
        If TextBox12.Text = "0" Then
            If detFactura.Rows.Count > 0 Then
                Mensaje("Comprobante no puede ser anulado porque tiene pagos en Avance Aplicados!")
                Exit Sub
            End If
        End If

        ' When the collection belongs to an income record, only the message is shown and nothing
        ' else runs.
        If sentFuncion.Maximo("CODCOBRANZA", "CAJAFACTURASCREDITO WHERE CODCOBRANZA = " & Val(TextBox1.Text) & " AND CODINGRESO IS NOT NULL") > 0 Then
            Mensaje("Comprobante no puede ser anulado porque forma parte de un Ingreso!")
        Else
            If funcion.Validar_Tabla("NCREDITO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox4.Tag, EmpCodigo) = 0 Then
                valida = 2
            Else
                valida = 1
            End If

            ' RRHH-originated collections get the "Desea Continuar" prompt; all others get the
            ' general confirmation below.
            If sentFuncion.Maximo("CODCOBRANZA", "FACTURAAFECTADARRHH WHERE CODCOBRANZA = " & Val(TextBox1.Text) & "") > 0 Then
                If MsgBox("Este Recibo fue Generado desde RRHH " & vbNewLine & "Desea Continuar", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Anular Recibo") = MsgBoxResult.No Then
                    Exit Sub
                Else

                    If ZalroRex.Anular_Caja(Val(TextBox1.Text), detFactura, TextBox4.Tag, TextBox3.Tag, TextBox10.Tag, TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox5.Text, TxtMoneda25.TxtMonedaBase, 0, TxtMoneda1.TxtMonedaBase, valida, TextBox9.Text, detDeposito) Then
                        Mensaje("Registro Anulado")
                        ' Limpiar runs only after a successful annulment, and CargarDatos is then
                        ' set to True.
                        Limpiar()
                        CargarDatos = True
                    Else
                        Mensaje("Registro No fue Anulado")
                    End If
                End If
            Else
                If MsgBox("¿Está seguro de anular este Recibo?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Anular Recibo") = MsgBoxResult.Yes Then
                    If ZalroRex.Anular_Caja(Val(TextBox1.Text), detFactura, TextBox4.Tag, TextBox3.Tag, TextBox10.Tag, TextBox6.Tag, UsuCodigo, EmpCodigo, TextBox5.Text, TxtMoneda25.TxtMonedaBase, 0, TxtMoneda1.TxtMonedaBase, valida, TextBox9.Text, detDeposito) Then
                        Mensaje("Registro Anulado")
                        Limpiar()
                        CargarDatos = True
                    Else
                        Mensaje("Registro No fue Anulado")
                    End If
                End If
            End If
        End If


    End Sub

    Private Sub TextBox50_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox50.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox31_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox31.TextChanged

    End Sub

    ''' <summary>
    ''' Enter (13) moves to TextBox11, '*' (42) opens the account lookup, and character 0 is
    ''' swallowed; other keys are typed normally.
    ''' </summary>
    Private Sub TextBox31_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox31.KeyPress
        Select Case (Asc(e.KeyChar))
            Case 13
                TextBox11.Focus()
            Case 42
                ' The lookup is limited to accounts of the bank whose code is in TextBox7.Tag.
                MdBuscador.Buscar_Tabla("CUENTABANCARIA", "NUMCUENTA", "NUMCUENTA", "NUMCUENTA", "Buscar Cuenta Bancaria", "CODBANCO = " & TextBox7.Tag & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")

                ' The lookup result is taken only when Campo_clave_tablas is not "0". The key goes
                ' to Tag and the description to Text.
                If Campo_clave_tablas <> "0" Then
                    TextBox31.Tag = Campo_clave_tablas
                    TextBox31.Text = Campo_descripcion_tablas
                End If
                ' Marks the key as handled so the '*' is not inserted into the box.
                e.Handled = True
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    Private Sub TextBox31_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox31.Validated


    End Sub

    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged

    End Sub

    Private Sub TextBox51_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox51.TextChanged

    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

    End Sub

    ''' <summary>
    ''' When a bank is entered in TextBox7, an empty cheque number shows a message and pulls focus
    ''' back. Because this runs after validation, leaving the box is not cancelled.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        If TextBox7.Text <> "" Then
            If TextBox11.Text = "" Then
                Mensaje("El Nro de cheque no puede quedar vacio!")
                TextBox11.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged


    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    ''' <summary>
    ''' Once detFormaCobro has rows, the receipt number cannot be edited and focus moves to
    ''' TextBox51. Any exception, for example from detFormaCobro being Nothing, is swallowed.
    ''' </summary>
    Private Sub TextBox5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.GotFocus
        Try
            If detFormaCobro.Rows.Count > 0 Then
                Mensaje("Este recibo ya tiene cargado la forma de cobro! No puede modificar el Numero de recibo!")
                TextBox51.Focus()
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' When the payment form in TextBox51 is "DEP", TxtMoneda4 is disabled and focus skips to
    ''' TextBox50. Nothing in this file re-enables it.
    ''' </summary>
    Private Sub TxtMoneda4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.GotFocus
        If TextBox51.Text = "DEP" Then

            TxtMoneda4.Enabled = False
            TextBox50.Focus()
        End If
    End Sub

    Private Sub TextBox24_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox24.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub
End Class
End Namespace
