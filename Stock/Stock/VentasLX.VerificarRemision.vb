' Part of the VentasLX sales form. It opens a grid search dialog and copies the chosen row into
' form-level fields, and it checks whether a document's detail lines are fully delivered before
' issuing a delivery note. It also reloads a detail line into the edit controls, validates the
' payment-method field against the client's cheque and block flags, and checks branch stock for a
' line. The shared reader field dr is filled by the sentVentas queries, and each method that reads
' it closes it on every exit path it takes. Search results reach callers only through the Campo_*
' fields, which the caller reads after the dialog closes.
Imports MetroFramework
Imports System.Data.SqlClient
Imports System.Globalization.NumberFormatInfo

Namespace Stock
    Partial Public Class VentasLX
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Runs a modal BuscadoresGrilla search and returns the picked row through form-level
        ''' fields instead of a return value. A caller reads Campo_clave_tablas,
        ''' Campo_numero_tablas, Campo_descripcion_tablas and Campo1_clave to Campo4_clave after
        ''' this returns.
        ''' </summary>
        Sub Buscar_Tabla2(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal Titulo_Buscador As String = "", Optional ByVal sentencia_where As String = "", Optional ByVal group_by As String = "", Optional ByVal having As String = "",
                          Optional ByVal opCampo1 As String = "", Optional ByVal opCampo1Text As String = "", Optional ByVal opCampo2 As String = "", Optional ByVal opCampo2Text As String = "", Optional ByVal opCampo3 As String = "", Optional ByVal opCampo3Text As String = "", Optional ByVal opCampo4 As String = "", Optional ByVal opCampo4Text As String = "", Optional ByVal PrimerasPalabras As String = "")

            Dim f As New BuscadoresGrilla
            ' All seven result fields are zeroed first, so a cancelled or closed dialog leaves
            ' them at 0 and callers can test Campo_clave_tablas <> 0 to tell that nothing was
            ' picked.
            Campo_clave_tablas = 0 : Campo_numero_tablas = 0 : Campo_descripcion_tablas = 0 : Campo1_clave = 0 : Campo2_clave = 0 : Campo3_clave = 0 : Campo4_clave = 0
            ' Table and column names go into form-level fields, not onto the dialog instance; only
            ' the filter, grouping, optional columns and title are set on the dialog itself.
            CodigoBus = nombre_campo_codigo
            NumCodigoBus = nombre_campo_numcodigo
            DescripcionBus = nombre_campo_descripcion
            NombretablaBus = nombre_tabla
            f.Titulo_Buscador = Titulo_Buscador
            f.sentencia_where = sentencia_where
            f.group_by = group_by
            f.having = having
            f.opCampo1 = opCampo1
            f.opCampo2 = opCampo2
            f.opCampo3 = opCampo3
            f.opCampo4 = opCampo4
            f.opCampo1Text = opCampo1Text
            f.opCampo2Text = opCampo2Text
            f.opCampo3Text = opCampo3Text
            f.opCampo4Text = opCampo4Text
            f.PrimerasPalabras = PrimerasPalabras
            ' Blocks until the user closes the dialog; the result fields are copied only when it
            ' ends with OK.
            f.ShowDialog()
            If f.DialogResult = DialogResult.OK Then
                Dim parametros As parametros = f.ResultadoBusqueda
                'SE VUELCA LOS DATOS DE RETORNO SELECCIONADO EN EL BUSCADOR A LAS VARIABLES GLOBALES DE ESTE FORMULARIO
                Campo_clave_tablas = parametros.CodigoBuscar
                Campo_numero_tablas = parametros.NumeroBuscar
                Campo_descripcion_tablas = parametros.DescripcionBuscar
                Campo1_clave = parametros.Campo1
                Campo2_clave = parametros.Campo2
                Campo3_clave = parametros.Campo3
                Campo4_clave = parametros.Campo4
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is released here
            ' after its result has been read.
            f.Dispose()
        End Sub

        ''' <summary>
        ''' Looks up the detail lines for the document number in TextBox1 and calls Remision only
        ''' when something is still pending. For example, lines (sold 10, delivered 10) and (sold 5,
        ''' delivered 3) give one delivered and one pending line, so Remision runs. The counters are
        ''' tallied, but only the flag decides.
        ''' </summary>
        Private Sub cmdRemision_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemision.Click
            Dim todoentregado As Boolean = True
            Dim contentregado As Long = 0
            Dim contnoentregado As Long = 0
            dr = sentVentas.drDetalleRemision2(TextBox1.Text, 0)
            If dr.HasRows = True Then
                While dr.Read
                    If dr("CANTIDADVENTA") = dr("CANTIDADENTREGA") Then
                        contentregado = contentregado + 1
                    Else
                        contnoentregado = contnoentregado + 1
                        todoentregado = False
                    End If
                End While
                dr.Close()
            Else
                dr.Close()
                todoentregado = False
            End If
            'SI HAY DIFERENCIA NOS QUEDA PENDIENTE ENTREGAR ALGO EN LA REMISION QUE SE EMITE
            If Not todoentregado Then
                Remision()
            Else
                'Si todo fue entregado ya no dejamos grabar (aqui grabamos en el boton Grabar Remision)
                Mensaje("Este comprobante ya fue entregado en su totalidad")
            End If
        End Sub

        Sub verificarRemision()
            Dim contentregado As Long = 0
            Dim contnoentregado As Long = 0
            dr = sentVentas.drDetalleRemisiones18(TextBox1.Text, 0)
            While dr.Read
                If dr("CANTIDADVENTA") = dr("CANTIDADENTREGA") Then
                    contentregado = contentregado + 1
                Else
                    contnoentregado = contnoentregado + 1
                    todoentregado = False
                End If
            End While
            dr.Close()
        End Sub

        ''' <summary>
        ''' Loads detail line lineadet back into the edit controls. When cmdGrabar is disabled, the
        ''' form is not editable, so focus goes to cmdNuevo and nothing is loaded.
        ''' </summary>
        Private Sub subirlineadet(ByVal lineadet As Long)
            If cmdGrabar.Enabled = False Then
                cmdNuevo.Focus()
                Exit Sub
            End If
            Try
                Linea = lineadet
                dgDetalle.Select(Linea)
                CargarLinea()
                ' When the product box is locked, its Validated handler is called directly so the
                ' dependent fields still get filled.
                If TextBox9.Enabled = False Then
                    TextBox9_Validated(Me, Nothing)
                End If
                ' Each pass overwrites TextBox27 and RadioButton5, so the values left are those of
                ' the last row in detVentas. When Suc is True they become "001" with Tag 17,
                ' otherwise "002" with Tag 18, matching the branch codes used in
                ' Volcar2_Validated.
                For i As Integer = 0 To detVentas.Rows.Count - 1
                    If detVentas.Rows(i).Item("Suc") = True Then
                        detVentas.Select(i)
                        TextBox27.Text = "001"
                        TextBox27.Tag = 17
                        RadioButton5.Text = "001"
                    Else
                        TextBox27.Text = "002"
                        TextBox27.Tag = 18
                        RadioButton5.Text = "002"
                    End If
                Next
            Catch

            Finally
                If TextBox9.Enabled = False Then
                    TxtMoneda29.Focus()
                Else
                    TextBox9.Focus()
                End If
            End Try
        End Sub

        Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

        End Sub

        Private Sub TextBox28_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox28.TextChanged

        End Sub

        ''' <summary>
        ''' Filters keystrokes in the payment-method box. A character not found in StringCadena gets
        ''' cod 0 and is discarded, so Enter (13) and '*' (42) act only if they appear in that
        ''' string.
        ''' </summary>
        Private Sub TextBox28_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox28.KeyPress
            Dim cod As Short = Asc(e.KeyChar)
            If InStr(StringCadena, Chr(cod)) = 0 Then
                cod = 0
            Else
                If cod = 13 Then TextBox7.Focus()
                If cod = 42 Then
                    Buscar_Tabla_Ultimo("TIPOFORMACOBRO", "DESFORCOBRO", "CODFORCOBRO", "NUMFORCOBRO", "Tipo Forma de Cobro", "/*CAJA = 1 AND*/ CODFORCOBRO in (1,3,2,7,9,10,11" & "" & ")/*CODFORCOBRO NOT IN (4,5,6,8)*/ AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "")
                    ' A zero key means nothing was picked. Otherwise the Tag holds the key,
                    ' Label56 the description and the box the code shown to the user.
                    If Campo_clave_tablas <> 0 Then
                        TextBox28.Tag = Campo_clave_tablas : Label56.Text = Campo_descripcion_tablas : TextBox28.Text = Campo_numero_tablas
                    End If
                    ' Marks '*' as handled so it is not typed into the box.
                    e.Handled = True
                End If
            End If
            If cod = 0 Then e.Handled = True
        End Sub

        ''' <summary>
        ''' Up and Down arrows move between fields like Shift+Tab and Tab.
        ''' </summary>
        Private Sub TextBox28_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox28.KeyDown
            If e.KeyCode = Keys.Up Then
                TextBox2.Focus()
            ElseIf e.KeyCode = Keys.Down Then
                TextBox18.Focus()
            End If
        End Sub

        ''' <summary>
        ''' Runs only while cmdGrabar is enabled. When TextBox13 holds 1, the blank, cheque, block
        ''' and instalment checks below are all skipped, and only the generic code validation runs.
        ''' </summary>
        Private Sub TextBox28_Validated(sender As Object, e As System.EventArgs) Handles TextBox28.Validated
            If cmdGrabar.Enabled = True Then
                'CODIGO PARA VERIFICAR LOS COBROS EN CLIENTES QUE SOLO OPERAN CON CHEQUE
                If TextBox13.Text <> 1 Then
                    If TextBox28.Text.Trim = "" Then
                        Mensaje("DEBE INDICAR LA FORMA DE PAGO DEL CLIENTE!!!")
                        TextBox28.Focus() : Exit Sub
                    End If
                End If
                ' Shows whatever message the table validation returns for the entered code.
                Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox28, Label56, "CODFORCOBRO", "TIPOFORMACOBRO", "DESFORCOBRO", "CAJA = 1 AND NUMFORCOBRO", EmpCodigo))
                If TextBox13.Text <> 1 Then
                    ' The codes CHE, DIFER and ECHE each need MANEJACHEQUE = 1 on the client in
                    ' TextBox2.Tag. Otherwise the field, its Tag and its label are cleared and
                    ' focus stays here.
                    If TextBox28.Text = "CHE" Then
                        Dim CliManeCheque As Short = sentFuncion.Validar_Tabla("MANEJACHEQUE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, "")
                        If CliManeCheque <> 1 Then
                            Mensaje("EL CLIENTE NO OPERA CON CHEQUES VERIFIQUE!!!")
                            TextBox28.Text = "" : TextBox28.Tag = 0 : Label56.Text = ""
                            TextBox28.Focus() : Exit Sub
                        End If
                    ElseIf TextBox28.Text = "DIFER" Then
                        Dim CliManeCheque As Short = sentFuncion.Validar_Tabla("MANEJACHEQUE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, "")
                        If CliManeCheque <> 1 Then
                            Mensaje("EL CLIENTE NO OPERA CON CHEQUES VERIFIQUE!!!")
                            TextBox28.Text = "" : TextBox28.Tag = 0 : Label56.Text = ""
                            TextBox28.Focus() : Exit Sub
                        End If
                    ElseIf TextBox28.Text = "ECHE" Then
                        Dim CliManeCheque As Short = sentFuncion.Validar_Tabla("MANEJACHEQUE", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, "")
                        If CliManeCheque <> 1 Then
                            Mensaje("EL CLIENTE NO OPERA CON CHEQUES VERIFIQUE!!!")
                            TextBox28.Text = "" : TextBox28.Tag = 0 : Label56.Text = ""
                            TextBox28.Focus() : Exit Sub
                        End If
                    End If
                    ' ISNULL makes a client with no BLOQUEADO value count as not blocked.
                    bloqueado = sentFuncion.Validar_Tabla("ISNULL(BLOQUEADO,0)", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, "")
                    ' A blocked client may use only CHE, EFE or ECHE; any other code is cleared.
                    If bloqueado = 1 Then
                        If TextBox28.Text <> "CHE" Then
                            If TextBox28.Text <> "EFE" Then
                                If TextBox28.Text <> "ECHE" Then
                                    MsgBox("Este cliente solo puede pagar con Efectivo o cheque al dia", MsgBoxStyle.Information, "Cliente bloqueado")
                                    TextBox28.Text = "" : TextBox28.Tag = 0 : Label56.Text = ""
                                    TextBox28.Focus() : Exit Sub
                                End If
                            End If
                        End If
                    End If
                    ' forcobro stays 1 for any code other than CHE, EFE or ECHE. In that case
                    ' TxtMoneda17 is set to 0 and its Validated handler runs when detail lines
                    ' exist. For those three codes forcobro becomes 0.
                    Dim forcobro As Integer = 1
                    '//CODIGO PARA PASAR EL COBRO EN CUOTAS
                    If TextBox28.Text <> "CHE" Then
                        If TextBox28.Text <> "EFE" Then
                            If TextBox28.Text <> "ECHE" Then
                                TxtMoneda17.Text = 0
                                If detVentas.Rows.Count <> 0 Then TxtMoneda17_Validated(Nothing, Nothing)
                            Else
                                forcobro = 0
                            End If
                        Else
                            forcobro = 0
                        End If
                    Else
                        forcobro = 0
                    End If
                    ' Only a CHE, EFE or ECHE payment with TxtMoneda17 editable and codpresuX at 0
                    ' resets TxtMoneda17 and focuses it. Every other case moves on to TextBox7.
                    If forcobro = 0 And TxtMoneda17.ReadOnly = False And codpresuX = 0 Then
                        TxtMoneda17.Text = 0
                        TxtMoneda17.Focus()
                    Else
                        TextBox7.Focus()
                    End If
                End If
            End If
        End Sub

        Private Sub TxtMoneda29_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda29.TextChanged

        End Sub

        Private Sub TextBox20_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged

        End Sub

        Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

        End Sub

        Private Sub TextBox24_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox24.TextChanged

        End Sub

        Private Sub Label35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label35.Click

        End Sub

        Private Sub Label36_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label36.Click

        End Sub

        Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

        End Sub

        Private Sub TxtMoneda17_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda17.TextChanged

        End Sub

        Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

        End Sub

        Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

        End Sub

        ''' <summary>
        ''' Checks stock for the line's product in the chosen branch. RadioButton5 maps to code 17
        ''' ("001") and RadioButton6 to 18 ("002"). If neither is checked, Sucursal stays 0 and
        ''' TextBox27 is left unchanged.
        ''' </summary>
        Private Sub Volcar2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Validated
            Dim Sucursal As Integer
            If RadioButton5.Checked Then
                Sucursal = 17 : TextBox27.Text = "001"
            ElseIf RadioButton6.Checked Then
                Sucursal = 18 : TextBox27.Text = "002"
            End If
            ' Val gives 0 when the product Tag is not numeric.
            dr = sentVentas.Producto_Sucursal(Val(TextBox9.Tag), Sucursal)
            Dim Existencias As Decimal
            Dim Saleccionado As Decimal = TxtMoneda3.Text
            While dr.Read
                Existencias = dr("cantidad")
                ' Checks run only when StockNegativo is 0. For example, stock 4 and a requested 5
                ' in TxtMoneda3 gives the insufficient-stock message, while stock 0 gives the
                ' no-stock message. Each failure closes the reader, returns focus to TextBox9 and
                ' leaves.
                If StockNegativo = 0 Then
                    If Existencias <= 0 Then
                        MsgBox("Este producto no tiene existencia en esta Sucursal...Verifique!!!") : dr.Close() : TextBox9.Focus() : Exit Sub
                    ElseIf TxtMoneda3.Text > Existencias Then
                        MsgBox("Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!") : dr.Close() : TextBox9.Focus() : Exit Sub
                    End If
                End If
            End While
            dr.Close()
            ' Passing the check sets txtFocus to "linea" and focuses it.
            txtFocus.Text = "linea" : txtFocus.Focus()
        End Sub

        Private Sub RadioButton6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged

        End Sub

        ''' <summary>
        ''' An empty handler; typing in txtNumSucursal runs no logic here.
        ''' </summary>
        Private Sub txtNumSucursal_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumSucursal.TextChanged

        End Sub
    End Class
End Namespace
