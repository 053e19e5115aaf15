' Keeps the production-line grid of this form: it checks entry fields, adds a line, loads a
' clicked line back into the fields for editing, deletes a line and sums the totals. Every step
' works on the shared table dtProduccion. The index Linea holds the selected row, and the flag
' EstadoDetalle is set to 2 while a loaded line is being edited. AgregarProduccion reads that flag
' so the edited line's own order does not count as a duplicate. Each change ends by clearing the
' entry fields with AgregarNuevaProduccion, and deleting also recalculates the totals through
' Totales.
Imports System.Data.OleDb
Imports System.data.SqlClient


Namespace Stock
Partial Public Class IngresoPreMezclaProductosTerminados
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These two fields show the grid totals, quantity and amount, that Totales writes.
    ''' </summary>
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda

    ''' <summary>
    ''' Builds a read-only, unsortable style whose MappingName has to match the table name
    ''' "dtProduccion", or the grid ignores the style. Only the columns added here are shown, so
    ''' code columns such as CODORDEN and CODPRODUCTO stay hidden.
    ''' </summary>
    Private Sub MakeDataStyleProduccion()
        Dim myTableStyle As New DataGridTableStyle
        myTableStyle.MappingName = "dtProduccion"
        myTableStyle.AlternatingBackColor = Color.LightGray


        myTableStyle.AllowSorting = False
        myTableStyle.ReadOnly = True

        Dim Lin As New DataGridTextBoxColumn
        Lin.MappingName = "LIN"
        Lin.HeaderText = "Nº"
        Lin.Width = 50
        myTableStyle.GridColumnStyles.Add(Lin)

        Lin = New DataGridTextBoxColumn
        Lin.MappingName = "COMPROBANTE"
        Lin.HeaderText = "Comprobante"
        Lin.Width = 100
        myTableStyle.GridColumnStyles.Add(Lin)


        Lin = New DataGridTextBoxColumn
        Lin.MappingName = "ORDEN"
        Lin.HeaderText = "Orden Nº"
        Lin.Width = 100
        myTableStyle.GridColumnStyles.Add(Lin)

        Lin = New DataGridTextBoxColumn
        Lin.MappingName = "CODIGOBARRA"
        Lin.HeaderText = "Producto"
        Lin.Width = 100
        myTableStyle.GridColumnStyles.Add(Lin)


        Lin = New DataGridTextBoxColumn
        Lin.MappingName = "PRODUCTO"
        Lin.HeaderText = ""
        ' The product column gets the width left after the fixed columns: 50 + 7 × 100 = 750, plus
        ' another 120; a 1200-pixel form gives 330.
        Lin.Width = Me.Width - 870
        myTableStyle.GridColumnStyles.Add(Lin)


        Lin = New DataGridTextBoxColumn
        Lin.MappingName = "MEDIDA"
        Lin.HeaderText = "Medida"
        Lin.Width = 100
        myTableStyle.GridColumnStyles.Add(Lin)

        Lin = New DataGridTextBoxColumn
        Lin.MappingName = "CANTIDAD"
        Lin.HeaderText = "Cantidad"
        Lin.Width = 100
        Lin.Alignment = HorizontalAlignment.Right
        myTableStyle.GridColumnStyles.Add(Lin)


        Lin = New DataGridTextBoxColumn
        Lin.MappingName = "COSTO"
        Lin.HeaderText = "Costo"
        Lin.Width = 100
        Lin.Alignment = HorizontalAlignment.Right
        myTableStyle.GridColumnStyles.Add(Lin)

        Lin = New DataGridTextBoxColumn
        Lin.MappingName = "TOTAL"
        Lin.HeaderText = "Total"
        Lin.Width = 100
        Lin.Alignment = HorizontalAlignment.Right
        myTableStyle.GridColumnStyles.Add(Lin)

        myTableStyle.SelectionBackColor = Color.PaleGreen

        dgProduccion.ReadOnly = True
        ' The old style is cleared first because adding a second style with the same MappingName
        ' raises an error, and AgregarProduccion rebuilds the style on every add.
        dgProduccion.TableStyles.Clear()
        dgProduccion.TableStyles.Add(myTableStyle)
    End Sub


    Public Sub AgregarNuevaProduccion()
        ' A Tag of 0 marks that no code is chosen, which is the value the duplicate check in
        ' AgregarProduccion then compares.
        TextBox7.Text = "" : TextBox7.Tag = 0
        TextBox11.Text = "" : TextBox11.Tag = 0
        TextBox9.Text = "" : TextBox9.Tag = 0
        TextBox10.Text = "" : TxtMoneda3.Text = ""
        TxtMoneda4.Text = "" : TxtMoneda5.Text = ""
    End Sub
    ''' <summary>
    ''' The checks run in order, comprobante, then order, then quantity, and each failure shows a
    ''' message, focuses the field and leaves the table untouched. For quantity, "0" passes
    ''' IsNumeric but fails the check for more than zero.
    ''' </summary>
    Public Sub AgregarProduccion()
        Dim i As Integer
        If TextBox7.Text = "" Then
            Mensaje("Ingrese Comprobante", WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If

        If TextBox11.Text = "" Then
            Mensaje("Ingrese Orden Nº", WinPopup1)
            TextBox11.Focus()
            Exit Sub
        End If

        If Not IsNumeric(TxtMoneda3.Text) Then
            Mensaje("Ingrese cantidad", WinPopup1)
            TxtMoneda3.Focus()
            Exit Sub
        ElseIf CDec(TxtMoneda3.Text) <= 0 Then
            Mensaje("La cantidad debe ser mayor", WinPopup1)
            TxtMoneda3.Focus()
            Exit Sub
        End If

        ' Orders are matched by the code in Tag, and an empty Tag reads as 0. While a line loaded
        ' from the grid is being edited (EstadoDetalle = 2) its own row is skipped, so that line's
        ' own order is not rejected. A duplicate clears all entry fields.
        For i = 0 To dtProduccion.Rows.Count - 1
            If Val(TextBox11.Tag) = Val(dtProduccion.Rows(i).Item("CODORDEN")) And Not (EstadoDetalle = 2 And i = Linea) Then
                Mensaje("Esta orden ya fue ingresada", WinPopup1)
                AgregarNuevaProduccion()
                Exit Sub
            End If

        Next

        ' Once no duplicate is found, the style is rebuilt, the grid is rebound, and the last row
        ' is selected at index Count − 1, so with 3 rows row 2 is selected.
        MakeDataSetProduccion()
        MakeDataStyleProduccion()
        dgProduccion.DataSource = dtProduccion
        Dim tablecell As DataGridCell

        Dim selrow As Integer = dtProduccion.Rows.Count() - 1
        tablecell = New DataGridCell(selrow, 0)
        dgProduccion.CurrentCell = tablecell
        AgregarNuevaProduccion()
        TextBox7.Focus()
    End Sub
    ''' <summary>
    ''' Runs only when a row is selected (Linea &gt;= 0) and the user confirms. The field Linea is
    ''' set to -1 before the delete so no stale selection remains, and the local variable of the
    ''' same name holds the index.
    ''' </summary>
    Private Sub EliminarDetalleProduccion()
        If Me.Linea >= 0 Then
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ingreso de Producción de Pre-Mezcla para Derivados") = MsgBoxResult.Yes Then
                Dim dts As New DataSet, Linea As Integer
                Linea = Me.Linea
                Me.Linea = -1

                Try
                    dtProduccion.Rows(Linea).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una Linea!", WinPopup1)

                End Try

                ' Lines are renumbered from their position plus one, so deleting the second of
                ' three lines leaves 1 and 2.
                For Linea = 0 To dtProduccion.Rows.Count - 1
                    dtProduccion.Rows(Linea).Item("Lin") = Linea + 1
                Next

                EstadoDetalle = 0
            Else
                dgProduccion.UnSelect(dgProduccion.CurrentRowIndex)
            End If
        End If

        ' With rows left, the grid is rebound and the last row is selected. With none left, the
        ' grid is unbound and the header fields are cleared; totals are recalculated in both
        ' cases, so an empty table shows 0.
        If dtProduccion.Rows.Count <> 0 Then

            dgProduccion.DataSource() = dtProduccion
            Dim tablecell As DataGridCell

            Dim selrow As Integer = dtProduccion.Rows.Count() - 1
            tablecell = New DataGridCell(selrow, 0)
            dgProduccion.CurrentCell = tablecell
        Else
            dgProduccion.TableStyles.Clear()
            dgProduccion.DataSource = Nothing
            TextBox6.Tag = 0 : TextBox6.Text = ""
            Label13.Text = "" : TxtMoneda1.Text = ""
            TxtMoneda2.Text = ""
        End If
        AgregarNuevaProduccion()
        Totales()
    End Sub
    ''' <summary>
    ''' Copies row Linea into the entry fields, codes into Tag and display text into Text, so Linea
    ''' must point to an existing row. It sets EstadoDetalle to 2 so that AgregarProduccion treats
    ''' this as an edit.
    ''' </summary>
    Private Sub CargarLineaProduccion()
        TextBox7.Tag = dtProduccion.Rows(Linea).Item("CODCOMPROBANTE")
        TextBox7.Text = dtProduccion.Rows(Linea).Item("COMPROBANTE")

        TextBox11.Tag = dtProduccion.Rows(Linea).Item("CODORDEN")
        TextBox11.Text = dtProduccion.Rows(Linea).Item("ORDEN")

        TextBox9.Tag = dtProduccion.Rows(Linea).Item("CODPRODUCTO")
        TextBox9.Text = dtProduccion.Rows(Linea).Item("CODIGOBARRA")
        TextBox10.Text = dtProduccion.Rows(Linea).Item("PRODUCTO")

        TxtMoneda3.TextoSQL(CDec(dtProduccion.Rows(Linea).Item("CANTIDAD")))
        TxtMoneda4.TextoSQL(CDec(dtProduccion.Rows(Linea).Item("COSTO")))
        TxtMoneda5.TextoSQL(CDec(dtProduccion.Rows(Linea).Item("TOTAL")))

        TextBox7.Focus()
        EstadoDetalle = 2

    End Sub
    ''' <summary>
    ''' Adds CANTIDAD and TOTAL over every row, so line totals of 10.5 and 4 give 14.5, and an empty
    ''' table gives 0.
    ''' </summary>
    Private Sub Totales()
        Dim TotalCantidad As Decimal, Total As Decimal

        For i = 0 To dtProduccion.Rows.Count - 1
            TotalCantidad += CDec(dtProduccion.Rows(i).Item("CANTIDAD"))
            Total += CDec(dtProduccion.Rows(i).Item("TOTAL"))
        Next
        TxtMoneda6.TextoSQL(TotalCantidad)
        TxtMoneda7.TextoSQL(Total)

    End Sub

    ''' <summary>
    ''' Lines can be loaded for editing only while cmdGrabar is enabled, otherwise focus goes to
    ''' cmdNuevo. If loading fails, Linea goes back to its previous value.
    ''' </summary>
    Private Sub dgProduccion_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgProduccion.MouseUp
        Dim Ln As Integer
        If cmdGrabar.Enabled = True Then
            Try
                Ln = Linea
                Linea = dgProduccion.CurrentRowIndex
                dgProduccion.Select(Linea)
                CargarLineaProduccion()
                EstadoDetalle = 2


            Catch ex As Exception
                Me.Linea = Ln
                Exit Sub
            End Try
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

End Class
End Namespace
