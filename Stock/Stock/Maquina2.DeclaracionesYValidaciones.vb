' Handles two validation steps on a form that edits raw-material rows. Entering a quantity in
' TxtMoneda3 while cmdGrabar is enabled multiplies it by the unit cost in TxtMoneda4 and writes
' the rounded total to TxtMoneda5. Entering a branch code in TextBox6 compares the amount
' requested in the current dgMateriaPrima row with the stock that branch holds for the product
' tagged on TextBox14. An accepted branch is written into that row of dtMateriaPrima, after which
' the branch and product inputs are cleared and TextBox6 is locked; a rejected branch clears only
' the branch input and returns focus to it.
Namespace Stock
Partial Public Class Maquina2
    Inherits System.Windows.Forms.Form

    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents dgMateriaPrima As System.Windows.Forms.DataGrid
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents dgProductos As System.Windows.Forms.DataGrid
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Rows are addressed by dgMateriaPrima.CurrentRowIndex, so the code relies on the grid's
    ''' current row index matching the table's row position; the columns CANTIDAD, CODSUCURSAL and
    ''' SUCURSAL are read or written.
    ''' </summary>
    Private dtMateriaPrima As DataTable

    ''' <summary>
    ''' Decimals passed to Math.Round for the computed cost; as an Integer field it starts at 0,
    ''' which rounds to whole units until it is assigned.
    ''' </summary>
    Private canDecimalesRedondeo As Integer
    Private aux As Decimal

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        ' The total is recomputed only while cmdGrabar is enabled, and an empty quantity leaves
        ' TxtMoneda5 unchanged.
        If cmdGrabar.Enabled = True Then
            ' The text is converted to Decimal implicitly, so non-numeric text would raise a
            ' conversion exception.
            If TxtMoneda3.Text <> "" Then aux = TxtMoneda3.Text Else Exit Sub
            '************** calcula el costo de la materia prima
            costo = CType(TxtMoneda4.Text, Decimal)
            ' For example, a cost of 1.255 and a quantity of 2 give 2.510, which rounds to 2.51
            ' with two decimals.
            TxtMoneda5.TextoSQL(Math.Round(costo * aux, canDecimalesRedondeo))
        End If
    End Sub

    ''' <summary>
    ''' The locals declared in TextBox6_Validated shadow cantidad and stock, so only costo is set at
    ''' class level, in TxtMoneda3_Validated.
    ''' </summary>
    Private cantidad, stock, costo As Decimal
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        ' The result of the dependent-table check is shown first. The stock lookup then reads the
        ' branch code from TextBox6.Tag and the product code from TextBox14.Tag, where Val turns a
        ' non-numeric tag into 0.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, Label15, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        If TextBox6.Text <> "" And TextBox6.ReadOnly = False Then
            '*************** busca la cantidad del producto disponible en ese sucursal
            Dim cantidad As Decimal = funcion.Descripcion_Tabla("''), (CANTIDAD", "PRODUCTOSUCURSAL", "CODSUCURSAL = " & Val(TextBox6.Tag) & " AND CODPRODUCTO = " & Val(TextBox14.Tag) & "--", "", EmpCodigo)
            ' Despite the names, stock holds the amount requested in the current raw-material row
            ' and cantidad holds the amount available at the branch.
            Dim stock As Decimal = dtMateriaPrima.Rows(dgMateriaPrima.CurrentRowIndex).Item("CANTIDAD")
            '********** verifica el stock del producto, si la cantidad solicitada es disponible
            If stock > cantidad Then
                Mensaje("La cantidad en stock del producto " & vbNewLine & Label20.Text & " en la sucursal " & vbNewLine & Label15.Text & vbNewLine & " no es suficiente", WinPopup1)
                ' Only the branch input is cleared and refocused, which leaves the product
                ' selection and the row untouched so that another branch can be tried.
                TextBox6.Tag = "0"
                TextBox6.Text = ""
                Label15.Text = ""
                TextBox6.Focus()
            Else
                Mensaje("Sucursal agregada", WinPopup1)
                ' The branch is stored on the row before the inputs are cleared, because its code
                ' and name are read from TextBox6.Tag and Label15.
                dtMateriaPrima.Rows(dgMateriaPrima.CurrentRowIndex).Item("CODSUCURSAL") = TextBox6.Tag
                dtMateriaPrima.Rows(dgMateriaPrima.CurrentRowIndex).Item("SUCURSAL") = Label15.Text
                TextBox6.ReadOnly = True
                TextBox6.Tag = "0"
                TextBox6.Text = ""
                Label15.Text = ""
                TextBox14.Tag = "0"
                TextBox14.Text = ""
                Label20.Text = ""
                ' This call runs only after the row has been updated and all inputs have been
                ' reset.
                SeleccionarMateriaPrima()
            End If
        Else
            ' The input is empty or already locked, so everything is reset without changing the
            ' row.
            TextBox6.ReadOnly = True
            TextBox6.Tag = "0"
            TextBox6.Text = ""
            Label15.Text = ""
            TextBox14.Tag = "0"
            TextBox14.Text = ""
            Label20.Text = ""
        End If
    End Sub

End Class
End Namespace
