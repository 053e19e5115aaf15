' Connects the supplier debit form's toolbar buttons to its actions, moves through the records of
' dsRecorrer, prepares a blank entry and decides whether an existing voucher may be edited. Each
' navigation method follows the same order: it zeroes EstadoDetalle and EstadoDetalle2, calls
' VerificarDatos, moves the binding position and then calls AsignarDataBinds to refresh the
' controls. Nuevo clears the header, totals and labels, rebuilds the payment tables and disables
' the buttons. Modificar runs a chain of database lookups and stops at the first one that blocks
' the edit. If none blocks it and the user confirms, it disables the buttons the same way and sets
' cmdGrabar's caption to "&GrabarMod." instead of "&Grabar".
Namespace Stock
Partial Public Class DebitosProveedores
    Inherits System.Windows.Forms.Form


#Region " Funcion que mueve las lineas de los CheckEdit "

    ''' <summary>
    ''' Draws a six-segment outline around control a, which is late-bound, so a must expose
    ''' Location, Width and Height. Mostrar shows or hides every segment. BringToFront keeps the
    ''' lines above the controls they frame.
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()

        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar
        Linea6.Visible = Mostrar


        ' For example, with a at (100,50) and Width 80: Linea1 is a 3x45 bar at (98,25), Linea2 is
        ' an 84-wide bar at (98,69), Linea3 is at (179,48) with height a.Height+2, Linea4 is at
        ' (164,48), Linea5 is at (162,25) and Linea6 is a 64-wide bar at (98,25).
        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds((a.Location.X + a.Width) - 1, a.Location.Y - 2, 3, a.Height + 2)

        Linea4.SetBounds((a.Location.X + a.Width) - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds((a.Location.X + a.Width) - 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)


    End Sub
#End Region


#Region " Botones "


    ''' <summary>
    ''' The button handlers only delegate, so any action can also be started from code by calling
    ''' its method.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub
    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub
    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub
    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub
    Private Sub cmdbuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub


#End Region

#Region "Botones de Navegacion "


    Public Sub Primero()
        ' The detail state flags are cleared before VerificarDatos runs and before the row
        ' changes.
        EstadoDetalle = 0
        EstadoDetalle2 = 0
        VerificarDatos()
        ' The binding manager keeps Position inside the list, so Siguiente on the last row and
        ' Anterior on the first row leave the position where it is.
        Me.BindingContext.Item(dsRecorrer, "Table").Position = 0
        AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Siguiente()
        EstadoDetalle = 0
        EstadoDetalle2 = 0
        VerificarDatos()
        Me.BindingContext.Item(dsRecorrer, "Table").Position += 1
        AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Anterior()
        EstadoDetalle = 0
        EstadoDetalle2 = 0
        VerificarDatos()
        Me.BindingContext.Item(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Ultimo()
        EstadoDetalle = 0
        EstadoDetalle2 = 0
        VerificarDatos()
        ' With 10 rows this sets Position to 9.
        Me.BindingContext.Item(dsRecorrer, "Table").Position = Me.BindingContext.Item(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)
    End Sub
#End Region

#Region " Nuevo "



    Private Sub Nuevo()

        TextBox2.Focus()
        ' The branch number is shown as text, while its code is kept in Tag.
        TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox17.Tag = SucCodigo
        Label9.Text = SucDescripcion
        TxtMoneda9.Text = ""


        limpiardetallepago()

        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox6.Text = ""

        Fecha1.Text = Today.ToShortDateString
        Fecha2.Text = Today.ToShortDateString

        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox1.Text = ""
        TextBox22.Text = ""
        TextBox13.Text = ""

        TxtMoneda6.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda25.Text = ""
        TxtMoneda14.Text = ""
        TxtMoneda29.Text = ""

        NumericUpDown1.Text = 1

        Label10.Text = ""
        Label11.Text = ""
        Label17.Text = ""
        Label16.Text = ""
        Label21.Text = ""
        Label32.Text = ""
        Label34.Text = ""

        MakeTableFpago()

        MakeDataStyleCobranza()

        ' A new DataSet has no tables, so this lookup gives Nothing and the installment grid is
        ' left empty.
        myDataSet = New DataSet("detCobranzas")
        DgCuotas.DataSource = myDataSet.tables("detCobranzas")
        textfocus2.Text = "agregarcuotas()"
        TextBox9.Text = 5

        DeshabilitarBotones()

        cmdGrabar.Text = "&Grabar"

        DecimalMoneda()

        ' TextBox6 was emptied above, so the default currency is applied unless DecimalMoneda
        ' fills it first.
        If TextBox6.Text = "" Then MonedaPredeterminada()

        CentroCostoPredeterminada()

        Fecha1.Text = Today.ToShortDateString
        Fecha2.Text = Today.ToShortDateString

        mIVA.Rows.Clear()

        ' Reset is set, Mask is assigned to itself and Reset is set again to clear the masked
        ' account field; Tag goes back to 0.
        TxtConta1.Reset = True
        TxtConta1.Mask = TxtConta1.Mask
        TxtConta1.Reset = True
        TxtConta1.Tag = 0


        TxtConta2.Reset = True
        TxtConta2.Mask = TxtConta2.Mask
        TxtConta2.Reset = True
        TxtConta2.Tag = 0
        TipoGastoPredeterminado()
        MakeTableFormaPago()
        MakeTableCheque()
        MakeTableTarjeta()
        MakeTableNotaCredito()
        ' Marks that no payment edits are pending for the new entry.
        modificaPagos = 0
        TextBox2.Focus()
    End Sub

#End Region

#Region " Modificar "

    ''' <summary>
    ''' Each check shows its own message and ends the method. The order is: Libro de Compras link,
    ''' ESTADO other than "5", balance comparison, applied cheque, retention, credit note, applied
    ''' payments.
    ''' </summary>
    Private Sub Modificar()

        'SI EL COMPROBANTE ESTA AFECTADO AL LIBRO DE COMPRAS NO SE PUEDE MODIFICAR
        If sentFuncion.Descripcion_Tabla("ISNULL(CODCONCOMPRA, 0)", "CONCOMPRAS", "CODCOMPRA", Val(TextBox8.Text), EmpCodigo) <> "0" Then Mensaje("Este comprobante no se puede modificar porque ya fue generado en el Libro de Compras", WinPopup1) : Exit Sub


        'SI EL COMPROBANTE ESTA AFECTADO AL STOCK NO SE PUEDE MODIFICAR AQUI
        If sentFuncion.Descripcion_Tabla("ESTADO", "COMPRAS", "CODCOMPRA", Val(TextBox8.Text), EmpCodigo) <> "5" Then Mensaje("Este comprobante se debe modificar por Stock", WinPopup1) : Exit Sub

        If RadioButton2.Checked = True Then
            ' This balance comparison is made only when RadioButton2 is checked, using the amount
            ' in TxtMoneda7.
            If sentDebitosProveedores.ComparaSaldo(Val(TextBox8.Text.Trim), TxtMoneda7.Text, EmpCodigo) = False Then Mensaje("Este Comprobante no se puede modificar", WinPopup1) : Exit Sub
        End If
        ' The purchase code from TextBox8 is used by the retention, credit note and payment
        ' lookups below.
        Dim a As Long = Val(TextBox8.Text)
        'VERIFICA SI TIENE UN CHEQUE APLICADO
        If sentFuncion.Maximo("CODAFECTADA", "ORDENPAGOCHEQUE WHERE NROORDEN = " & Val(TextBox13.Text) & " ") > 0 Then
            ' The edit is blocked only when the debit has a nonzero NUMBOLETA and that debit is
            ' not in COMPRASCHEQUESEMITIDOS. For example, NUMBOLETA "1234" with rs 0 blocks it,
            ' but if rs equals CODDEBITO the edit is allowed.
            Dim CODDEBITO As String = sentFuncion.Maximo("CODDEBITO", "ORDENPAGOCHEQUE WHERE NROORDEN = " & Val(TextBox13.Text) & "")
            Dim NUMBOLETA As String = sentFuncion.Maximo("NUMBOLETA", "DEBITOS WHERE CODDEBITO = " & Val(CODDEBITO) & "")
            Dim rs As String = sentFuncion.Maximo("CODDEBITO", "COMPRASCHEQUESEMITIDOS WHERE CODDEBITO = " & Val(CODDEBITO) & "")

            If Val(NUMBOLETA) <> 0 And rs = 0 Then
                Mensaje("No se puede modificar porque tiene aplicado el cheque Nº " & NUMBOLETA & " ", WinPopup1)
                Exit Sub
            End If
        End If

        ' These three checks exclude each other, so only the first one that matches shows its
        ' message.
        If sentFuncion.Maximo("CODCOMPRA", "PAGORETENFACTURA WHERE CODCOMPRA = " & a & " ") > 0 Then
            Mensaje("Este Comprobante no se puede Modificar, ya posee Retencion", WinPopup1)
        ElseIf sentFuncion.Maximo("CODCOMPRA", "PAGONOTACREDITO WHERE CODCOMPRA = " & a & " ") > 0 Then
            Mensaje("Este Comprobante no se puede Modificar, posee Nota de Credito", WinPopup1)
        Else
            If (sentFuncion.Maximo("CODCOMPRA", "FACTURAPAGOAFECTADA WHERE CODCOMPRA = " & a & " ")) > 0 Then
                Mensaje("Este comprobante no se puede modificar porque ya tiene pagos aplicados", WinPopup1)
            Else
                ' Only a Yes answer puts the form into edit mode. The dialog is disposed whatever
                ' the answer.
                Dim oDModificar As New frmMensaje
                oDModificar.lblMensaje.Text = "Desea modificar el Comprobante"
                oDModificar.ShowDialog()
                If oDModificar.DialogResult = System.Windows.Forms.DialogResult.Yes Then
                    DeshabilitarBotones()
                    Fecha1.Focus()
                    ' TextBox13 holds the order number used in the cheque check, and it is locked
                    ' while editing.
                    TextBox13.Enabled = False
                    cmdGrabar.Text = "&GrabarMod."
                End If
                oDModificar.Dispose()
            End If

        End If
    End Sub
#End Region
End Class
End Namespace
