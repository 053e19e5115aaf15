' Drives an inventory opening-and-closing form. It moves between records, searches, creates,
' modifies, deletes and saves openings through the `aperturacierre` object, and handles keyboard
' entry for the date and controller fields. The `CargarDetalle` method rebuilds the detail grid
' from stored detail rows. The save path only works once that grid is bound, because `Grabar`
' refuses to save while `dgDetalle` has no data source. The caption of `cmdGrabar` doubles as the
' mode flag: "&Grabar" means insert and "&Grabar Mod." means update. After any successful save,
' the form returns to the blank new-record state.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports SentInventarioNorvodor.InventarioNorvodor
Imports Reportes

Namespace Stock
Partial Public Class InventarioNorvodor
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"

    ''' <summary>
    ''' Line counter that `Cancelar` and `Grabar` reset to 0.
    ''' </summary>
    Private ordenLinea As Integer
    ''' <summary>
    ''' True only after `Modificar` accepts an edit; `Nuevo` and `Cancelar` reset it to False.
    ''' </summary>
    Private modificando As Boolean

#End Region
#Region "Detalle "
    ''' <summary>
    ''' Fills `dtaux`, a copy of `dtCabecera`'s schema, with one row per stored detail line of the
    ''' given opening number, then binds a copy of it to `dgDetalle`. Example: three stored lines
    ''' give grid rows with LIN 1, 2 and 3, and the last row's first cell is selected.
    ''' </summary>
    Private Function CargarDetalle(ByVal txtapertura As String) As DataSet
        dtCabecera.Rows.Clear()
        Dim DsDetalle As DataSet
        Dim dtDetalle As DataTable
        Dim filaCabecera As DataRow
        Dim i As Integer
        ' `Val` turns non-numeric text into 0 instead of throwing.
        dtDetalle = aperturacierre.DsRecorrerDetalle(Val(txtapertura))
        ' Cloning copies only the columns, so the grid keeps `dtCabecera`'s layout without its
        ' rows.
        dtaux = dtCabecera.Clone
        filaCabecera = dtaux.NewRow
        ' When there are detail rows, one row is added before the loop. Each later row is added at
        ' the end of an iteration, so row i already exists when it is filled.
        If dtDetalle.Rows.Count > 0 Then dtaux.Rows.Add(filaCabecera)
        Try
            For i = 0 To dtDetalle.Rows.Count - 1
                ' LIN is a 1-based display number, independent of any stored line order.
                dtaux.Rows(i)("LIN") = i + 1
                dtaux.Rows(i)("CODPRODUCTODESDE") = dtDetalle.Rows(i)("CODPRODUCTODESDE")
                ' The product NUM columns in the grid take the source's DES product columns, while
                ' rubro, linea and familia copy NUM to NUM.
                dtaux.Rows(i)("NUMPRODUCTODESDE") = dtDetalle.Rows(i)("DESPRODUCTODESDE")
                dtaux.Rows(i)("CODIGOBARRADESDE") = dtDetalle.Rows(i)("CODIGOBARRADESDE")
                dtaux.Rows(i)("CODPRODUCTOHASTA") = dtDetalle.Rows(i)("CODPRODUCTOHASTA")
                dtaux.Rows(i)("NUMPRODUCTOHASTA") = dtDetalle.Rows(i)("DESPRODUCTOHASTA")
                dtaux.Rows(i)("CODIGOBARRAHASTA") = dtDetalle.Rows(i)("CODIGOBARRAHASTA")
                dtaux.Rows(i)("CODRUBRODESDE") = dtDetalle.Rows(i)("CODRUBRODESDE")
                dtaux.Rows(i)("DESRUBRODESDE") = dtDetalle.Rows(i)("DESRUBRODESDE")
                dtaux.Rows(i)("NUMRUBRODESDE") = dtDetalle.Rows(i)("NUMRUBRODESDE")
                dtaux.Rows(i)("CODRUBROHASTA") = dtDetalle.Rows(i)("CODRUBROHASTA")
                dtaux.Rows(i)("DESRUBROHASTA") = dtDetalle.Rows(i)("DESRUBROHASTA")
                dtaux.Rows(i)("NUMRUBROHASTA") = dtDetalle.Rows(i)("NUMRUBROHASTA")
                dtaux.Rows(i)("CODLINEADESDE") = dtDetalle.Rows(i)("CODLINEADESDE")
                dtaux.Rows(i)("DESLINEADESDE") = dtDetalle.Rows(i)("DESLINEADESDE")
                dtaux.Rows(i)("NUMLINEADESDE") = dtDetalle.Rows(i)("NUMLINEADESDE")
                dtaux.Rows(i)("CODLINEAHASTA") = dtDetalle.Rows(i)("CODLINEAHASTA")
                dtaux.Rows(i)("DESLINEAHASTA") = dtDetalle.Rows(i)("DESLINEAHASTA")
                dtaux.Rows(i)("NUMLINEAHASTA") = dtDetalle.Rows(i)("NUMLINEAHASTA")
                dtaux.Rows(i)("CODFAMILIADESDE") = dtDetalle.Rows(i)("CODFAMILIADESDE")
                dtaux.Rows(i)("DESFAMILIADESDE") = dtDetalle.Rows(i)("DESFAMILIADESDE")
                dtaux.Rows(i)("NUMFAMILIADESDE") = dtDetalle.Rows(i)("NUMFAMILIADESDE")
                dtaux.Rows(i)("CODFAMILIAHASTA") = dtDetalle.Rows(i)("CODFAMILIAHASTA")
                dtaux.Rows(i)("DESFAMILIAHASTA") = dtDetalle.Rows(i)("DESFAMILIAHASTA")
                dtaux.Rows(i)("NUMFAMILIAHASTA") = dtDetalle.Rows(i)("NUMFAMILIAHASTA")
                dtaux.Rows(i)("BLOQUEADO") = dtDetalle.Rows(i)("BLOQUEADO")
                ' Runs once per copied row, after the row is filled.
                MakeDataSetCabecera()
                ' Adds the next row only when another source row follows, so no trailing empty row
                ' is left.
                If i <> dtDetalle.Rows.Count - 1 Then
                    filaCabecera = dtaux.NewRow
                    dtaux.Rows.Add(filaCabecera)
                End If
            Next
        Finally
            ' Runs even if a copy fails, so the grid is always rebound to whatever rows were
            ' filled.
            dtDetalle.Rows.Clear()
            dtDetalle = dtaux.Copy
            MakeDataStyleCabecera()
            dgDetalle.DataSource = dtDetalle
            ' With rows present, the cursor lands on the last line's first column.
            If dtDetalle.Rows.Count <> 0 Then
                Dim row As Integer = dtDetalle.Rows.Count - 1
                Dim column As Integer = 0
                Dim CurrentCell As New DataGridCell(row, column)
                dgDetalle.CurrentCell = CurrentCell
            Else
                ' An empty result leaves the grid with no source, which makes `Grabar` ask for
                ' products first.
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If
        End Try
        cmdNuevo.Focus()
    End Function
#End Region
#Region "Metodos de Navegacion"
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Primero()
    End Sub

    Private Sub Primero()
        ' Each navigation method first calls `VerificarDatos`, then moves the currency manager of
        ' `dtCodigo`, then refreshes the controls through `AsignarDatabinds`.
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDatabinds()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Anterior()
    End Sub

    Private Sub Anterior()
        VerificarDatos()
        ' The currency manager keeps Position within range, so stepping back from the first record
        ' stays on it.
        BindingContext(dtCodigo).Position -= 1
        AsignarDatabinds()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Siguiente()
    End Sub

    Private Sub Siguiente()
        VerificarDatos()
        ' Likewise, stepping past the last record stays on the last one.
        BindingContext(dtCodigo).Position += 1
        AsignarDatabinds()
    End Sub


    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Ultimo()
    End Sub

    Private Sub Ultimo()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDatabinds()
    End Sub

#End Region

#Region "Metodos de Busqueda "

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Buscar()
    End Sub

    Private Sub Buscar()
        ''Llamando al Buscador Generico
        Buscar_Tabla("APERTURACIERREINVENTARIOCAB C", "NUMAPERTURA", "CODINVENTARIOAPERTURA", "NUMAPERTURA", "Buscar AperturaCierre", "", "", "", "", "", "", "", "", "", "", "", "")

        ' "0" means the search returned no selection, so the form is left unchanged.
        If Campo_clave_tablas <> "0" Then
            'Mostramos lo que nos han pasado
            txtApertura.Text = Campo_clave_tablas
            AsignarDatabindsBuscar(CLng(Campo_clave_tablas))
        End If
    End Sub

#End Region

#Region "Metodos de Alta y grabacion"
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cancelar()
    End Sub
    Private Sub Cancelar()
        ' Only a Yes answer discards the entry. The form is then cleared, rebuilt from stored
        ' data, and the detail grid is reloaded for the opening number still shown.
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Inventario") = MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada", WinPopup1)
            Limpiar()
            HabilitarBotonesCancelar()
            HabilitarCampos()
            CargarDatos = True
            VerificarDatos()
            cmdNuevo.Focus()
            CargarDetalle(txtApertura.Text)
            ordenLinea = 0
            modificando = False

        End If
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Nuevo()
    End Sub

    Private Sub Nuevo()
        ' Prepares a blank opening for the current branch, with `SucCodigo` kept in the Tag and
        ' its number and description shown.
        Limpiar()
        dtCabecera.Rows.Clear()
        txtSucursal.Tag = SucCodigo
        txtSucursal.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo, True)
        DesSucursal.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo, True)

        DeshabilitarBotonesNuevo()
        cmdGrabar.Text = "&Grabar"
        Dim ultimoNumero As String = ""
        ' Takes the opening number from the row with the latest FECGRA. A NULL number there comes
        ' back as -1000.
        ultimoNumero = funcion.ExecuteScalar("SELECT TOP 1 ISNULL(NUMAPERTURA,'-1000') FROM APERTURACIERREINVENTARIOCAB ORDER BY FECGRA DESC")
        ' The next number is last plus one. For example, "57" gives 58, no rows gives 1, and the
        ' -1000 fallback gives -999.
        txtApertura.Text = Integer.Parse(If(ultimoNumero = "", "0", ultimoNumero)) + 1
        dgDetalle.DataSource = Nothing
        ' `RB2` becomes the default option for a new opening.
        RB2.Checked = True
        modificando = False
        txtSucursal.Focus()

    End Sub


    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Modificar()
    End Sub

    Private Sub Modificar()
        If MsgBox("¿Desea modificar el detalle de este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Inventario") = MsgBoxResult.Yes Then
            ' A non-empty close date marks the opening as closed, and closed openings cannot be
            ' edited.
            If txtFecCierre.Text <> "" Then
                Mensaje("No se puede modificar esta apertura porque ya esta cerrada.", WinPopup1)
                cmdCancelar.Focus()
            Else
                HabilitarBotonesMod()
                HabilitarCamposMod()
                ' This caption tells `Grabar` to update rather than insert.
                cmdGrabar.Text = "&Grabar Mod."
                txtProdDesde.Focus()
                modificando = True
            End If

        End If
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Eliminar()
    End Sub

    Private Sub Eliminar()
        ' Without a branch shown there is no loaded record to delete.
        If txtSucursal.Text.Length = 0 Then Exit Sub
        If txtFecCierre.Text <> "" Then
            Mensaje("El inventario está cerrado y no se puede eliminar", WinPopup1)
            Exit Sub
        Else
            If MsgBox("¿Desea eliminar esta Apertura?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Inventario") = MsgBoxResult.Yes Then
                ' Deletion is keyed by the internal code in `txtApertura.Tag`, not the visible
                ' number, and it passes the current detail table and opening date along.
                If aperturacierre.eliminar(Val(txtApertura.Tag), txtSucursal.Tag, dtCabecera, EmpCodigo, UsuCodigo, txtFecApertura.Text) Then
                    Mensaje("Registro eliminado correctamente", WinPopup1)
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                Else
                    Mensaje("El registro no se ha eliminado", WinPopup1)
                End If
            End If
            cmdNuevo.Focus()
        End If

    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Grabar()
    End Sub

    Private Sub Grabar()
        ' The checks run in order (detail loaded, branch, opening date, controller), and each
        ' failure focuses the relevant field except the controller.
        If dgDetalle.DataSource Is Nothing Then
            Mensaje("Por favor primero cargue los productos", WinPopup1)
            txtProdDesde.Focus()
        Else
            'Miramos si todos los campos obligartorios estan informados
            If txtSucursal.Text = "" Then
                Mensaje("Ingrese una Sucursal", WinPopup1)
                txtSucursal.Focus()
            Else

                If txtFecApertura.Text = "" Then
                    Mensaje("Ingrese la fecha de apertura", WinPopup1)
                    txtFecApertura.Focus()
                Else
                    ' A controller needs both text and a nonzero code in Tag. Tag stays 0 when
                    ' validation found no match.
                    If txtControlador.Text = "" OrElse Val(txtControlador.Tag) = 0 Then
                        Mensaje("Ingrese un Controlador", WinPopup1)
                    Else
                        If cmdGrabar.Text = "&Grabar" Then
                            ' `Insertar` returns the assigned opening number, and 0 signals
                            ' failure.
                            txtApertura.Text = aperturacierre.Insertar(txtSucursal.Text, txtFecApertura.Text, UsuCodigo, EmpCodigo, dgDetalle.DataSource, IpMaquina, CLng(txtControlador.Tag))
                            If txtApertura.Text = 0 Then
                                Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                                Exit Sub
                            Else
                                ' Looks up the internal code for the returned number, using the
                                ' same Tag convention as `Eliminar` and `Modificar`.
                                txtApertura.Tag = funcion.Validar_Tabla("CODINVENTARIOAPERTURA", "APERTURACIERREINVENTARIOCAB", "NUMAPERTURA", txtApertura.Text, EmpCodigo, True)
                                ' When the looked-up value differs from the text, the text is
                                ' replaced and the user is told that value.
                                If txtApertura.Text <> txtApertura.Tag Then
                                    txtApertura.Text = txtApertura.Tag
                                    Mensaje("Registro grabado con Numero " & txtApertura.Text, WinPopup1)
                                Else
                                    Mensaje("Registro grabado correctamente", WinPopup1)
                                End If

                            End If
                        Else
                            ' A return of 0 signals that the update failed, and the form stays in
                            ' edit mode for another attempt.
                            If aperturacierre.Modificar(txtApertura.Tag, txtSucursal.Tag, dgDetalle.DataSource, UsuCodigo, EmpCodigo, txtFecApertura.Text) = 0 Then
                                Mensaje("El registro no se ha modificado, vuelva a intentarlo", WinPopup1)
                                Exit Sub
                            Else
                                Mensaje("Registro modificado correctamente", WinPopup1)
                            End If
                        End If
                        HabilitarBotones()
                        CargarDatos = True
                        ' After an update the caption returns to insert mode. After an insert, the
                        ' data binds are positioned on the new opening.
                        If cmdGrabar.Text = "&Grabar Mod." Then
                            cmdGrabar.Text = "&Grabar"
                        Else
                            AsignarDatabindsBuscar(CLng(txtApertura.Text))
                        End If
                        cmdCancelar.Enabled = True
                        dgDetalle.DataSource = Nothing
                        ordenLinea = 0
                        ' Every successful save ends in a fresh blank opening.
                        Nuevo()
                    End If
                End If
            End If
        End If
    End Sub

#End Region

    Private Sub txtDesdeRubro_TextAlignChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Text changes in the opening date trigger no work.
    ''' </summary>
    Private Sub txtFecApertura_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFecApertura.TextChanged
    End Sub

    Private Sub txtFecApertura_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFecApertura.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        ' Enter moves on to the controller field.
        If tecla = System.Windows.Forms.Keys.Enter Then
            txtControlador.Focus()
        End If
    End Sub

    Private Sub txtFecApertura_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFecApertura.KeyDown
        ' Up and Down arrows step through the field order `txtProdDesde`, `txtFecApertura`,
        ' `txtControlador`, `cmdGrabar`. Setting Handled stops the box from treating the arrow
        ' itself.
        If e.KeyCode = System.Windows.Forms.Keys.Up Then
            txtProdDesde.Focus()
            e.Handled = True
        ElseIf e.KeyCode = System.Windows.Forms.Keys.Down Then
            txtControlador.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub txtControlador_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtControlador.TextChanged
    End Sub
    Private Sub txtControlador_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtControlador.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        ' Characters not found in `StringCadena` are zeroed and then swallowed below. Because of
        ' that, the search on code 42 runs only when that character is in `StringCadena`.
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = System.Windows.Forms.Keys.Enter Then
                cmdGrabar.Focus()

            End If
        End If
        If tecla = 42 Then
            Buscar_Tabla("CONTROLADOR", "DESCONTROLADOR", "CODCONTROLADOR", "NUMCONTROLADOR", "Buscar Controlador", "", "", "", "", "", "", "", "", "", "", "", "")
            ' `Campo_clave_tablas` of 0 means the search was closed without a choice, so the
            ' controller fields stay unchanged.
            If Campo_clave_tablas = 0 Then
            Else
                txtControlador.Tag = Campo_clave_tablas
                txtControlador.Text = Campo_numero_tablas
                lblDesControlador.Text = Campo_descripcion_tablas


            End If
            ' The trigger character is swallowed so it never appears in the box.
            tecla = 0
        End If


        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtControlador_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtControlador.KeyDown
        ' This mirrors the date field's arrow navigation one step further along.
        If e.KeyCode = System.Windows.Forms.Keys.Up Then
            txtFecApertura.Focus()
            e.Handled = True
        ElseIf e.KeyCode = System.Windows.Forms.Keys.Down Then
            cmdGrabar.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub txtControlador_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtControlador.Validated
        ' An empty controller is accepted here and is caught later by `Grabar`.
        If txtControlador.Text = "" Then
        Else
            ' Tag receives the controller code matching the typed number, or 0 when there is none.
            txtControlador.Tag = funcion.Validar_Tabla("CODCONTROLADOR", "CONTROLADOR", "NUMCONTROLADOR", txtControlador.Text, EmpCodigo, True)
            lblDesControlador.Text = funcion.Descripcion_Tabla("DESCONTROLADOR", "CONTROLADOR", "NUMCONTROLADOR", txtControlador.Text, EmpCodigo, True)
            ' On an invalid number, focus leaves for `txtDesdeFamilia` after the warning, while
            ' Tag stays 0 so `Grabar` will reject it.
            If txtControlador.Tag = 0 Then
                Mensaje("El codigo ingresado no es valido, favor verifique", Nothing)
                txtDesdeFamilia.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' These handler bodies are empty, so any event reaching them has no effect.
    ''' </summary>
    Private Sub txtProdDesde_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub cmdGrabar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub txtDesdeFamilia_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub txtDesdeLinea_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub txtDesdeRubro_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub txtProdHasta_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub txtHastaFamilia_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub txtHastaLinea_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub txtSucursal_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub txtHastaRubro_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

End Class
End Namespace
