' Keeps a grid of range filters for an inventory opening, one DataTable row per entry, each giving
' product, family, line and rubro ranges plus a blocked flag. Each filter textbox holds its code
' in Tag and its visible number in Text, with Tag 0 meaning nothing was picked.
' CargarDetalleCabecera copies the boxes into a new row of the table bound to dgDetalle,
' CargarLinea copies a clicked row back into them, eliminardetalle removes a row, and
' CargarDetalle rebuilds the grid from rows stored for the opening. These routines share the
' fields dt, dtaux, dtCabecera, Linea and ordenLinea, and they keep LIN equal to row position plus
' one and ordenLinea equal to the row count. The Habilitar routines switch controls between browse
' and edit states, and armarcondicion builds a SQL filter string from the same boxes.
Imports System.Data
Imports System.Data.SqlClient
Imports Funcion.Funciones
Imports System.Math
Imports System.Windows.Forms
Imports Stock.SentInventarioNorvodor
Imports BD.Datos
Imports vb = Microsoft.VisualBasic
Namespace Stock
Partial Public Class InventarioNorvodor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends the current filter boxes as a new detail row. When modifying with ordenLinea at 0,
    ''' dt is set to the grid's own bound table, not a copy, so the row is added to what the grid
    ''' already shows, and ordenLinea takes its row count. A new entry starts from the empty schema
    ''' of dtCabecera. When ordenLinea is already above 0, dt is left as it is, so rows keep
    ''' building on the same table.
    ''' </summary>
    Private Sub CargarDetalleCabecera()
        If modificando = True And ordenLinea = 0 Then
            If Not dgDetalle.DataSource Is Nothing Then
                ' Picks up rows that CargarDetalle bound without setting ordenLinea, so the
                ' numbering continues after them.
                ordenLinea = dgDetalle.DataSource.Rows.Count
                dt = dgDetalle.DataSource.clone
                ' The clone on the line above is replaced right away, so dt ends up referring to
                ' the grid's own table.
                dt = dgDetalle.DataSource
            Else
                dt = dtCabecera.Clone
            End If
        ElseIf modificando = True And ordenLinea > 0 Then
        ElseIf modificando = False And ordenLinea = 0 Then
            dt = dtCabecera.Clone
        ElseIf modificando = False And ordenLinea > 0 Then
        End If
        ' Both branches refuse a row whose eight Tags are all 0. Only the message differs,
        ' depending on whether the grid is still empty.
        If dt.Rows.Count = 0 Then
            If txtProdDesde.Tag = 0 And txtProdHasta.Tag = 0 And txtDesdeFamilia.Tag = 0 And txtHastaFamilia.Tag = 0 And txtDesdeLinea.Tag = 0 And txtHastaLinea.Tag = 0 And txtDesdeRubro.Tag = 0 And txtHastaRubro.Tag = 0 Then
                Mensaje("Ingrese datos para la Apertura del Inventario!!", WinPopup1)
                HabilitarCampos()
                Exit Sub
            End If
        Else
            If dt.Rows.Count > 0 Then
                If txtProdDesde.Tag = 0 And txtProdHasta.Tag = 0 And txtDesdeFamilia.Tag = 0 And txtHastaFamilia.Tag = 0 And txtDesdeLinea.Tag = 0 And txtHastaLinea.Tag = 0 And txtDesdeRubro.Tag = 0 And txtHastaRubro.Tag = 0 Then
                    Mensaje("No se puede ingresar datos vacios!!", WinPopup1)
                    HabilitarCampos()
                    Exit Sub
                End If
            End If
        End If
        ' fila = ordenLinea - 1 only points at the row just added while ordenLinea equals the row
        ' count before the add. For example, with 2 rows and ordenLinea 2, ordenLinea becomes 3
        ' and the new row at index 2 gets LIN 3.
        ordenLinea += 1
        Dim drnew As DataRow = dt.NewRow
        Dim fila As Integer
        dt.Rows.Add(drnew)
        fila = ordenLinea - 1
        dt.Rows(fila).Item("LIN") = ordenLinea
        dt.Rows(fila).Item("CODPRODUCTODESDE") = txtProdDesde.Tag
        dt.Rows(fila).Item("CODIGOBARRADESDE") = txtProdDesde.Text
        ' The NUMPRODUCTO columns take the same text as CODIGOBARRA. CargarLinea later shows them
        ' in the ProdDesde and ProdHasta labels.
        dt.Rows(fila).Item("NUMPRODUCTODESDE") = txtProdDesde.Text
        dt.Rows(fila).Item("CODPRODUCTOHASTA") = txtProdHasta.Tag
        dt.Rows(fila).Item("CODIGOBARRAHASTA") = txtProdHasta.Text
        dt.Rows(fila).Item("NUMPRODUCTOHASTA") = txtProdHasta.Text
        dt.Rows(fila).Item("CODRUBRODESDE") = txtDesdeRubro.Tag
        dt.Rows(fila).Item("NUMRUBRODESDE") = txtDesdeRubro.Text
        dt.Rows(fila).Item("DESRUBRODESDE") = DesRubro.Text
        dt.Rows(fila).Item("CODRUBROHASTA") = txtHastaRubro.Tag
        dt.Rows(fila).Item("NUMRUBROHASTA") = txtHastaRubro.Text
        dt.Rows(fila).Item("DESRUBROHASTA") = HasRubro.Text
        dt.Rows(fila).Item("CODLINEADESDE") = txtDesdeLinea.Tag
        dt.Rows(fila).Item("NUMLINEADESDE") = txtDesdeLinea.Text
        dt.Rows(fila).Item("DESLINEADESDE") = DesLinea.Text
        dt.Rows(fila).Item("CODLINEAHASTA") = txtHastaLinea.Tag
        dt.Rows(fila).Item("NUMLINEAHASTA") = txtHastaLinea.Text
        dt.Rows(fila).Item("DESLINEAHASTA") = HasLinea.Text
        dt.Rows(fila).Item("CODFAMILIADESDE") = txtDesdeFamilia.Tag
        dt.Rows(fila).Item("NUMFAMILIADESDE") = txtDesdeFamilia.Text
        dt.Rows(fila).Item("DESFAMILIADESDE") = DesFamilia.Text
        dt.Rows(fila).Item("CODFAMILIAHASTA") = txtHastaFamilia.Tag
        dt.Rows(fila).Item("NUMFAMILIAHASTA") = txtHastaFamilia.Text
        dt.Rows(fila).Item("DESFAMILIAHASTA") = HasFamilia.Text
        ' BLOQUEADO is stored as 1 or 0 from RB1. CargarLinea does not read it back.
        If RB1.Checked = True Then
            dt.Rows(fila).Item("BLOQUEADO") = 1
        Else
            dt.Rows(fila).Item("BLOQUEADO") = 0
        End If
        ' dtaux keeps a separate snapshot, so later edits to dt do not change it.
        dtaux = dt.Copy
        ' Styles are cleared before rebinding so the grid builds its columns from the table's
        ' schema.
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = dt
        ' Resetting every Tag to 0 also makes the next call's empty-entry check apply again.
        limpiarFiltros()
        HabilitarCampos()
    End Sub
    ''' <summary>
    ''' Empties every range box and description and sets each Tag back to 0, the value that
    ''' CargarDetalleCabecera reads as nothing picked. Focus goes back to the first product box.
    ''' </summary>
    Public Sub limpiarFiltros()
        txtProdDesde.Text = ""
        txtProdDesde.Tag = 0
        txtProdHasta.Text = ""
        txtProdHasta.Tag = 0
        txtDesdeRubro.Text = ""
        txtDesdeRubro.Tag = 0
        DesRubro.Text = ""
        txtHastaRubro.Text = ""
        txtHastaRubro.Tag = 0
        HasRubro.Text = ""
        txtDesdeLinea.Text = ""
        txtDesdeLinea.Tag = 0
        DesLinea.Text = ""
        txtHastaLinea.Text = ""
        txtHastaLinea.Tag = 0
        HasLinea.Text = ""
        txtDesdeFamilia.Text = ""
        txtDesdeFamilia.Tag = 0
        DesFamilia.Text = ""
        txtHastaFamilia.Text = ""
        txtHastaFamilia.Tag = 0
        HasFamilia.Text = ""
        txtProdDesde.Focus()

    End Sub

    ''' <summary>
    ''' Rebuilds condicion from scratch. Each range adds &gt;= and &lt;= when both ends are filled,
    ''' only one side when one is filled, and nothing when both are empty. Each fragment starts with
    ''' AND, so it must follow an existing WHERE predicate in a query that uses the aliases P, F, L
    ''' and R.
    ''' </summary>
    Private Sub armarcondicion()
        condicion = ""

        If txtProdDesde.Text.Length <> 0 And txtProdHasta.Text.Length <> 0 Then
            ' Values are compared as quoted strings, so the order is textual. For example, a Desde
            ' of "10" and a Hasta of "9" select nothing, because "9" sorts after "10". Single
            ' quotes are doubled so they stay inside the literal.
            condicion = condicion & "AND P.CODIGOBARRA >= '" & txtProdDesde.Text.Replace("'", "''") & "' AND P.CODIGOBARRA <= '" & txtProdHasta.Text.Replace("'", "''") & "' "
        End If
        If txtProdDesde.Text.Length <> 0 And txtProdHasta.Text.Length = 0 Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & txtProdDesde.Text.Replace("'", "''") & "'"
        End If
        If txtProdDesde.Text.Length = 0 And txtProdHasta.Text.Length <> 0 Then
            condicion = condicion & "AND P.CODIGOBARRA <= '" & txtProdHasta.Text.Replace("'", "''") & "' "
        End If

        If txtDesdeFamilia.Text.Length <> 0 And txtHastaFamilia.Text.Length <> 0 Then
            condicion = condicion & "AND F.NUMFAMILIA >= '" & txtDesdeFamilia.Text.Replace("'", "''") & "' AND F.NUMFAMILIA <= '" & txtHastaFamilia.Text.Replace("'", "''") & "' "
        End If
        If txtDesdeFamilia.Text.Length <> 0 And txtHastaFamilia.Text.Length = 0 Then
            condicion = condicion & "AND F.NUMFAMILIA >= '" & txtDesdeFamilia.Text.Replace("'", "''") & "'"
        End If
        If txtDesdeFamilia.Text.Length = 0 And txtHastaFamilia.Text.Length <> 0 Then
            condicion = condicion & "AND F.NUMFAMILIA <= '" & txtHastaFamilia.Text.Replace("'", "''") & "' "
        End If

        If txtDesdeLinea.Text.Length <> 0 And txtHastaLinea.Text.Length <> 0 Then
            condicion = condicion & "AND L.NUMLINEA >= '" & txtDesdeLinea.Text.Replace("'", "''") & "' AND L.NUMLINEA <= '" & txtHastaLinea.Text.Replace("'", "''") & "' "
        End If
        If txtDesdeLinea.Text.Length <> 0 And txtHastaLinea.Text.Length = 0 Then
            condicion = condicion & "AND L.NUMLINEA >= '" & txtDesdeLinea.Text.Replace("'", "''") & "'"
        End If
        If txtDesdeLinea.Text.Length = 0 And txtHastaLinea.Text.Length <> 0 Then
            condicion = condicion & "AND L.NUMLINEA <= '" & txtHastaLinea.Text.Replace("'", "''") & "' "
        End If

        If txtDesdeRubro.Text.Length <> 0 And txtHastaRubro.Text.Length <> 0 Then
            condicion = condicion & "AND R.NUMRUBRO >= '" & txtDesdeRubro.Text.Replace("'", "''") & "' AND R.NUMRUBRO <= '" & txtHastaRubro.Text.Replace("'", "''") & "' "
        End If
        If txtDesdeRubro.Text.Length <> 0 And txtHastaRubro.Text.Length = 0 Then
            condicion = condicion & "AND R.NUMRUBRO >= '" & txtDesdeRubro.Text.Replace("'", "''") & "'"
        End If
        If txtDesdeRubro.Text.Length = 0 And txtHastaRubro.Text.Length <> 0 Then
            condicion = condicion & "AND R.NUMRUBRO <= '" & txtHastaRubro.Text.Replace("'", "''") & "' "
        End If

    End Sub
    ''' <summary>
    ''' Works only in edit mode, which is marked by cmdGrabar being enabled (HabilitarBotonesMod).
    ''' In browse mode the click just moves focus to cmdNuevo.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If Me.cmdGrabar.Enabled = False Then
            Me.cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim dg As DataGrid = sender
            Dim ht As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            ' Column 0 is LIN. CargarLinea turns it back into a row index as Linea - 1, which
            ' depends on LIN matching the row position.
            Me.Linea = dgDetalle.Item(ht.Row, 0)
            dgDetalle.Select(ht.Row)
            CargarLinea()
            HabilitarCampos()
            CargarGrilla.Enabled = False
        Catch

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Reverse of CargarDetalleCabecera: copies row Linea - 1 of the grid's table into the boxes,
    ''' Tags and description labels. The local dtCabecera hides the form field of the same name and
    ''' refers to the bound table.
    ''' </summary>
    Private Sub CargarLinea()

        Dim dtCabecera As DataTable = CType(dgDetalle.DataSource, DataTable)
        TxtLinea.Text = dtCabecera.Rows(Me.Linea - 1).Item("LIN")
        txtProdDesde.Tag = dtCabecera.Rows(Me.Linea - 1).Item("CODPRODUCTODESDE")
        txtProdDesde.Text = dtCabecera.Rows(Me.Linea - 1).Item("CODIGOBARRADESDE")
        ProdDesde.Text = dtCabecera.Rows(Me.Linea - 1).Item("NUMPRODUCTODESDE")
        txtProdHasta.Tag = dtCabecera.Rows(Me.Linea - 1).Item("CODPRODUCTOHASTA")
        txtProdHasta.Text = dtCabecera.Rows(Me.Linea - 1).Item("CODIGOBARRAHASTA")
        ProdHasta.Text = dtCabecera.Rows(Me.Linea - 1).Item("NUMPRODUCTOHASTA")
        txtDesdeLinea.Tag = dtCabecera.Rows(Me.Linea - 1).Item("CODLINEADESDE")
        txtDesdeLinea.Text = dtCabecera.Rows(Me.Linea - 1).Item("NUMLINEADESDE")
        DesLinea.Text = dtCabecera.Rows(Me.Linea - 1).Item("DESLINEADESDE")
        txtHastaLinea.Tag = dtCabecera.Rows(Me.Linea - 1).Item("CODLINEAHASTA")
        txtHastaLinea.Text = dtCabecera.Rows(Me.Linea - 1).Item("NUMLINEAHASTA")
        HasLinea.Text = dtCabecera.Rows(Me.Linea - 1).Item("DESLINEAHASTA")
        txtDesdeRubro.Tag = dtCabecera.Rows(Me.Linea - 1).Item("CODRUBRODESDE")
        txtDesdeRubro.Text = dtCabecera.Rows(Me.Linea - 1).Item("NUMRUBRODESDE")
        DesRubro.Text = dtCabecera.Rows(Me.Linea - 1).Item("DESRUBRODESDE")
        txtHastaRubro.Tag = dtCabecera.Rows(Me.Linea - 1).Item("CODRUBROHASTA")
        txtHastaRubro.Text = dtCabecera.Rows(Me.Linea - 1).Item("NUMRUBROHASTA")
        HasRubro.Text = dtCabecera.Rows(Me.Linea - 1).Item("DESRUBROHASTA")
        txtDesdeFamilia.Tag = dtCabecera.Rows(Me.Linea - 1).Item("CODFAMILIADESDE")
        txtDesdeFamilia.Text = dtCabecera.Rows(Me.Linea - 1).Item("NUMFAMILIADESDE")
        DesFamilia.Text = dtCabecera.Rows(Me.Linea - 1).Item("DESFAMILIADESDE")
        txtHastaFamilia.Tag = dtCabecera.Rows(Me.Linea - 1).Item("CODFAMILIAHASTA")
        txtHastaFamilia.Text = dtCabecera.Rows(Me.Linea - 1).Item("NUMFAMILIAHASTA")
        HasFamilia.Text = dtCabecera.Rows(Me.Linea - 1).Item("DESFAMILIAHASTA")


    End Sub
    ''' <summary>
    ''' Browse state: Grabar, Cancelar and Borrar1 are disabled, while navigation and
    ''' Nuevo/Modificar stay on. Borrar1 stays visible.
    ''' </summary>
    Private Sub HabilitarBotones()
        Me.cmdNuevo.Enabled = True
        Me.cmdModificar.Enabled = True
        Me.cmdGrabar.Enabled = False
        Me.Borrar1.Visible = True
        Me.Borrar1.Enabled = False
        Me.cmdCancelar.Enabled = False
        Me.cmdEliminar.Enabled = True
        Me.cmdBuscar.Enabled = True
        Me.cmdPrimero.Enabled = True
        Me.cmdAnterior.Enabled = True
        Me.cmdSiguiente.Enabled = True
        Me.cmdUltimo.Enabled = True
    End Sub

    ''' <summary>
    ''' Same as HabilitarBotones except that Borrar1 is hidden and CargarGrilla is disabled.
    ''' </summary>
    Private Sub HabilitarBotonesCancelar()
        Me.cmdNuevo.Enabled = True
        Me.cmdModificar.Enabled = True
        Me.cmdGrabar.Enabled = False
        Me.Borrar1.Visible = False
        Me.Borrar1.Enabled = False
        Me.cmdCancelar.Enabled = False
        Me.CargarGrilla.Enabled = False
        Me.cmdEliminar.Enabled = True
        Me.cmdBuscar.Enabled = True
        Me.cmdPrimero.Enabled = True
        Me.cmdAnterior.Enabled = True
        Me.cmdSiguiente.Enabled = True
        Me.cmdUltimo.Enabled = True
    End Sub
    ''' <summary>
    ''' Edit state: only Grabar, Borrar1, CargarGrilla and Cancelar are enabled. Enabling cmdGrabar
    ''' is what lets dgDetalle_MouseUp load clicked rows.
    ''' </summary>
    Private Sub HabilitarBotonesMod()
        Me.cmdNuevo.Enabled = False
        Me.cmdModificar.Enabled = False
        Me.cmdGrabar.Enabled = True
        Me.Borrar1.Visible = True
        Me.Borrar1.Enabled = True
        Me.CargarGrilla.Enabled = True
        Me.cmdCancelar.Enabled = True
        Me.cmdEliminar.Enabled = False
        Me.cmdBuscar.Enabled = False
        Me.cmdPrimero.Enabled = False
        Me.cmdAnterior.Enabled = False
        Me.cmdSiguiente.Enabled = False
        Me.cmdUltimo.Enabled = False
    End Sub

    ''' <summary>
    ''' Locks the sucursal and range boxes but leaves txtControlador and txtFecApertura as they
    ''' were.
    ''' </summary>
    Private Sub DeshabilitarCampos()
        txtSucursal.Enabled = False
        txtProdDesde.Enabled = False
        txtProdHasta.Enabled = False
        txtDesdeFamilia.Enabled = False
        txtHastaFamilia.Enabled = False
        txtDesdeLinea.Enabled = False
        txtHastaLinea.Enabled = False
        txtDesdeRubro.Enabled = False
        txtHastaRubro.Enabled = False
    End Sub
    ''' <summary>
    ''' Also unlocks txtSucursal, txtControlador and txtFecApertura. CargarDetalleCabecera calls
    ''' this after every add, in modify mode too.
    ''' </summary>
    Private Sub HabilitarCampos()
        txtSucursal.Enabled = True
        txtProdDesde.Enabled = True
        txtProdHasta.Enabled = True
        txtDesdeFamilia.Enabled = True
        txtHastaFamilia.Enabled = True
        txtDesdeLinea.Enabled = True
        txtHastaLinea.Enabled = True
        txtDesdeRubro.Enabled = True
        txtHastaRubro.Enabled = True
        txtControlador.Enabled = True
        txtFecApertura.Enabled = True
    End Sub
    ''' <summary>
    ''' Modify state: ranges stay editable, while sucursal, opening date and controller stay locked.
    ''' </summary>
    Private Sub HabilitarCamposMod()
        txtSucursal.Enabled = False
        txtProdDesde.Enabled = True
        txtProdHasta.Enabled = True
        txtDesdeFamilia.Enabled = True
        txtHastaFamilia.Enabled = True
        txtDesdeLinea.Enabled = True
        txtHastaLinea.Enabled = True
        txtDesdeRubro.Enabled = True
        txtHastaRubro.Enabled = True
        txtFecApertura.Enabled = False
        txtControlador.Enabled = False
    End Sub
    Private Sub Borrar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        eliminardetalle()
    End Sub
    ''' <summary>
    ''' After removing the row, LIN is renumbered from 1 so the Linea - 1 lookup in CargarLinea
    ''' still matches positions. For example, deleting the middle of rows 1, 2 and 3 leaves rows
    ''' numbered 1 and 2.
    ''' </summary>
    Private Sub eliminardetalle()
        ' Verificar si hay una fila seleccionada
        If dgDetalle.CurrentRowIndex >= 0 Then
            ' Confirmación de la eliminación
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.Question + vbYesNo, "Inventario") = vbYes Then
                Try
                    ' Obtener el índice de la fila seleccionada
                    Dim rowIndex As Integer = dgDetalle.CurrentRowIndex
                    ' Obtener el DataTable de la fuente de datos del DataGrid
                    Dim dt As DataTable = CType(dgDetalle.DataSource, DataTable)
                    ' Verificar que rowIndex sea válido antes de intentar eliminar la fila
                    If rowIndex >= 0 AndAlso rowIndex < dt.Rows.Count Then
                        ' Eliminar la fila del DataTable
                        dt.Rows.RemoveAt(rowIndex)
                        ' Actualizar el valor de la columna "LIN" en las filas restantes
                        For i As Integer = 0 To dt.Rows.Count - 1
                            dt.Rows(i)("LIN") = i + 1 ' Renumerar la columna "LIN"
                        Next
                        ' Actualizar el DataGrid para reflejar el cambio
                        dgDetalle.DataSource = Nothing
                        ' Unbinding first and then rebinding the same table forces the grid to
                        ' redraw.
                        dgDetalle.DataSource = dt
                        ' Keeps ordenLinea equal to the row count, so the next
                        ' CargarDetalleCabecera writes into the row it adds.
                        ordenLinea = dt.Rows.Count()
                    Else
                        Mensaje("Índice de fila inválido.", Nothing)
                    End If
                Catch ex As Exception
                    Mensaje("Error al eliminar la fila: " & ex.Message, Nothing)
                End Try
            End If
        Else
            Mensaje("Seleccione una línea para eliminar.", Nothing)
        End If
    End Sub
    Private Sub Volcar1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar1.Click
    End Sub
    Public Sub ModificarDetalle()
    End Sub
    ''' <summary>
    ''' Reloads dtCodigo and its bindings only while the CargarDatos flag is set, then clears the
    ''' flag so later calls do nothing. Clearing the rows first also empties the old table object
    ''' for anything still bound to it.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = aperturacierre.DsRecorrerCodigo(EmpCodigo)
            AsignarDatabinds()
            CargarDatos = False
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the grid from the stored detail of the opening whose number is in txtApertura.Tag
    ''' (Val gives 0 for non-numeric text). It does not set ordenLinea, which CargarDetalleCabecera
    ''' later takes from the grid's row count.
    ''' </summary>
    Private Sub CargarDetalle()
        If txtProdDesde.Text = "" Then
        End If
        dtCabecera.Rows.Clear()
        Dim dt As DataTable
        dt = aperturacierre.DsRecorrerDetalle(Val(txtApertura.Tag))
        ' dtaux starts with one blank row. Each pass fills row fila1 and adds the next blank row
        ' only if more source rows follow. For example, 3 source rows give 3 filled rows, and 0
        ' source rows leave a single blank row.
        dtaux = dtCabecera.Clone
        Dim drnew As DataRow = dtaux.NewRow
        dtaux.Rows.Add(drnew)
        Dim fila1 As Integer
        Dim aux As Integer = 0
        Try
            For fila1 = 0 To dt.Rows.Count - 1
                aux = aux + 1
                dtaux.Rows(fila1).Item("LIN") = fila1 + 1
                dtaux.Rows(fila1).Item("CODPRODUCTODESDE") = dt.Rows(fila1).Item("CODPRODUCTODESDE")
                ' The DESPRODUCTO columns from the database go into NUMPRODUCTO, which CargarLinea
                ' shows in the product labels.
                dtaux.Rows(fila1).Item("NUMPRODUCTODESDE") = dt.Rows(fila1).Item("DESPRODUCTODESDE")
                dtaux.Rows(fila1).Item("CODIGOBARRADESDE") = dt.Rows(fila1).Item("CODIGOBARRADESDE")
                dtaux.Rows(fila1).Item("CODPRODUCTOHASTA") = dt.Rows(fila1).Item("CODPRODUCTOHASTA")
                dtaux.Rows(fila1).Item("NUMPRODUCTOHASTA") = dt.Rows(fila1).Item("DESPRODUCTOHASTA")
                dtaux.Rows(fila1).Item("CODIGOBARRAHASTA") = dt.Rows(fila1).Item("CODIGOBARRAHASTA")
                dtaux.Rows(fila1).Item("CODRUBRODESDE") = dt.Rows(fila1).Item("CODRUBRODESDE")
                dtaux.Rows(fila1).Item("DESRUBRODESDE") = dt.Rows(fila1).Item("DESRUBRODESDE")
                dtaux.Rows(fila1).Item("NUMRUBRODESDE") = dt.Rows(fila1).Item("NUMRUBRODESDE")
                dtaux.Rows(fila1).Item("CODRUBROHASTA") = dt.Rows(fila1).Item("CODRUBROHASTA")
                dtaux.Rows(fila1).Item("DESRUBROHASTA") = dt.Rows(fila1).Item("DESRUBROHASTA")
                dtaux.Rows(fila1).Item("NUMRUBROHASTA") = dt.Rows(fila1).Item("NUMRUBROHASTA")
                dtaux.Rows(fila1).Item("CODLINEADESDE") = dt.Rows(fila1).Item("CODLINEADESDE")
                dtaux.Rows(fila1).Item("DESLINEADESDE") = dt.Rows(fila1).Item("DESLINEADESDE")
                dtaux.Rows(fila1).Item("NUMLINEADESDE") = dt.Rows(fila1).Item("NUMLINEADESDE")
                dtaux.Rows(fila1).Item("CODLINEAHASTA") = dt.Rows(fila1).Item("CODLINEAHASTA")
                dtaux.Rows(fila1).Item("DESLINEAHASTA") = dt.Rows(fila1).Item("DESLINEAHASTA")
                dtaux.Rows(fila1).Item("NUMLINEAHASTA") = dt.Rows(fila1).Item("NUMLINEAHASTA")
                dtaux.Rows(fila1).Item("CODFAMILIADESDE") = dt.Rows(fila1).Item("CODFAMILIADESDE")
                dtaux.Rows(fila1).Item("DESFAMILIADESDE") = dt.Rows(fila1).Item("DESFAMILIADESDE")
                dtaux.Rows(fila1).Item("NUMFAMILIADESDE") = dt.Rows(fila1).Item("NUMFAMILIADESDE")
                dtaux.Rows(fila1).Item("CODFAMILIAHASTA") = dt.Rows(fila1).Item("CODFAMILIAHASTA")
                dtaux.Rows(fila1).Item("DESFAMILIAHASTA") = dt.Rows(fila1).Item("DESFAMILIAHASTA")
                dtaux.Rows(fila1).Item("NUMFAMILIAHASTA") = dt.Rows(fila1).Item("NUMFAMILIAHASTA")
                dtaux.Rows(fila1).Item("BLOQUEADO") = dt.Rows(fila1).Item("BLOQUEADO")
                If fila1 <> dt.Rows.Count - 1 Then
                    drnew = dtaux.NewRow
                    dtaux.Rows.Add(drnew)
                End If
            Next
        Finally
            dt.Rows.Clear()
            dt = dtaux.Copy
            ' aux 0 means no source rows were read, so the leftover blank row is removed.
            If aux = 0 Then
                dt.Rows.RemoveAt(0)
            End If
            dgDetalle.DataSource = dt
            If dt.Rows.Count <> 0 Then
                ' Puts the current cell on the last row so that eliminardetalle's CurrentRowIndex
                ' points at a real row.
                Dim rowIndex As Integer = dt.Rows.Count - 1 ' Índice de la última fila
                Dim cell As New DataGridCell(rowIndex, 0) ' Selecciona la primera columna de la última fila
                dgDetalle.CurrentCell = cell
            Else
                ' With no rows, the grid is unbound completely instead of showing an empty table.
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try
        cmdNuevo.Focus()
    End Sub
End Class
End Namespace
