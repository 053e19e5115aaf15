' Handles the cost-origin and closing steps of a production record on a Windows form. The
' cost-origin dialog fills the shared table dtOrigenCostoHuevos, and its rows pick the source
' product held in TextBox7.Tag. That product's related items are loaded into dtDetalle, the detail
' grid, and their quantities can then be filled from a weighing text file. Closing the record
' sends both tables to sentProduccionHuevos.Procesar. Cost origins must come first, because the
' import refuses to run while dtDetalle is empty and the product load depends on TextBox7.Tag.
Namespace Stock
Partial Public Class PRODUCCIONHUEVOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the cost-origin dialog with the same dtOrigenCostoHuevos object, so rows edited there
    ''' are visible here once the modal dialog closes. It then derives the source product, reloads
    ''' the detail and copies the dialog's three amounts back.
    ''' </summary>
    Private Sub AgregarOrigenCosto()
        Dim NewFrm As New OrigenCostoHuevos
        NewFrm.TopLeftColor.Color = TopLeftColor.Color
        NewFrm.BottomRightColor.Color = BottomRightColor.Color
        NewFrm.TextBox4.Text = TextBox8.Tag
        NewFrm.dtOrigenCostoHuevos = dtOrigenCostoHuevos
        NewFrm.ShowDialog()

        If cmdGrabar.Enabled = True Then ''FUE EXITOSO EL PROCESO TRANSFERIR HUEVO 
            'SIGNIFICA QUE QUEDO OK FUE TRANSFERENCIA O FUE PST
            'NUMERO DE TRANSFERENCIA SOLO APARECEN AQUELLOS QUE SON TRANSFERENCIAS ENTRE FAENADOR

            Dim iCount As Integer
            ' Resetting the tag to 0 lets the first qualifying row always count as a new product,
            ' since the loop compares each row's CODPRODUCTO with the last one captured.
            TextBox7.Tag = 0
            TextBox7.Text = ""
            Label9.Text = ""

            If dtOrigenCostoHuevos.Rows.Count > 0 Then
                For iCount = 0 To dtOrigenCostoHuevos.Rows.Count - 1
                    ' A row counts when its transfer code is not "0" and its product differs from
                    ' the last captured one. For products A, A, B: the first A sets barcode and
                    ' description, the second A is skipped, and B sets the barcode to "-----",
                    ' makes the label "A - B" and stops the loop.
                    If dtOrigenCostoHuevos.Rows(iCount).Item("CODTRANSFERENCIA") <> "0" And TextBox7.Tag <> dtOrigenCostoHuevos.Rows(iCount).Item("CODPRODUCTO") Then
                        TextBox7.Tag = dtOrigenCostoHuevos.Rows(iCount).Item("CODPRODUCTO")

                        If TextBox7.Text.Equals("") Then
                            TextBox7.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", TextBox7.Tag, EmpCodigo)
                            Label9.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", TextBox7.Tag, EmpCodigo)
                        Else
                            TextBox7.Text = "-----"
                            Label9.Text = Label9.Text + " - " + funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", TextBox7.Tag, EmpCodigo)

                            Exit For
                        End If
                    End If

                    'NUMERO DE COMPRA AUNQUE SEA EN COMPRAS DE FAENADO SI NO VA A LADO EN EL COSTO POS DE GENERAR LE PONEMOS LA PROPIA COMPRA.
                    If dtOrigenCostoHuevos.Rows(iCount).Item("CODCOMPRA") <> "0" And TextBox7.Tag <> dtOrigenCostoHuevos.Rows(iCount).Item("CODPRODUCTO") Then
                        ' If a row has both a transfer and a purchase code, the first block has
                        ' already set the tag to its product, so this block skips that row.
                        TextBox7.Tag = dtOrigenCostoHuevos.Rows(iCount).Item("CODPRODUCTO")

                        If TextBox7.Text.Equals("") Then
                            TextBox7.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", TextBox7.Tag, EmpCodigo)
                            Label9.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", TextBox7.Tag, EmpCodigo)
                        Else
                            TextBox7.Text = "-----"
                            Label9.Text = Label9.Text + " - " + funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", TextBox7.Tag, EmpCodigo)

                            Exit For
                        End If
                    End If


                Next

                ' Loads products for the last captured tag, which is the second product when
                ' "-----" was shown.
                CargarProductos()
            End If

            ' Only TxtMoneda5 on the dialog is checked for emptiness; TxtMoneda6 and TxtMoneda7
            ' are converted on the assumption that they hold numbers too.
            If Not NewFrm.TxtMoneda5.Text.Equals("") Then
                TxtMoneda6.TextoSQL(CDec(NewFrm.TxtMoneda5.Text))
                TxtMoneda7.TextoSQL(CDec(NewFrm.TxtMoneda6.Text))
                TxtMoneda8.TextoSQL(CDec(NewFrm.TxtMoneda7.Text))
            End If

            ' Recalculates the totals after the amounts above have changed.
            MakeTotales()
            TextBox5.Focus()
        Else
            ' Reached when the dialog left cmdGrabar disabled; the detail and amounts stay as they
            ' were.
            cmdNuevo.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Adds each product returned for TextBox7.Tag to dtDetalle through the entry controls. Each
    ''' product is staged in TextBox5, TextBox6 and TxtMoneda2-5, with zero amounts except the
    ''' queried PRECIO, then appended by MakeDataSet.
    ''' </summary>
    Private Sub CargarProductos()
        'Procedimiento para cargar los productos involucrados en una determinada producion huevos
        Try
            Dim dtProductos As DataTable
            dtProductos = sentProduccionHuevos.DsRecorrerProductos(TextBox7.Tag, EmpCodigo, MAYORISTA, TextBox4.Tag)

            Dim nC, cL As Integer
            Dim bExiste As Boolean
            If dtDetalle.Rows.Count = 0 Then
                If dtProductos.Rows.Count > 0 Then
                    ' Clears the entry fields before the first product so no leftover input is
                    ' appended with it.
                    limpiarDetalle()
                    For nC = 0 To dtProductos.Rows.Count - 1
                        TextBox5.Tag = dtProductos.Rows(nC).Item("CODPRODUCTO")
                        TextBox5.Text = CStr(dtProductos.Rows(nC).Item("CODIGOBARRA"))
                        TextBox6.Text = CStr(dtProductos.Rows(nC).Item("DESPRODUCTO"))
                        TxtMoneda2.TextoSQL(CStr(0))
                        TxtMoneda3.TextoSQL(CDec(dtProductos.Rows(nC).Item("PRECIO")))
                        TxtMoneda4.TextoSQL(CStr(0))
                        TxtMoneda5.TextoSQL(CStr(0))
                        MakeDataSet()
                        limpiarDetalle()
                    Next
                End If
            Else
                ' When the detail already has rows and the button still reads "&Grabar", nothing
                ' is added. Otherwise only products whose CODPRODUCTO is not in the detail yet are
                ' appended, so a reload adds no duplicates.
                If cmdGrabar.Text <> "&Grabar" Then
                    If dtProductos.Rows.Count > 0 Then
                        For nC = 0 To dtProductos.Rows.Count - 1
                            bExiste = False
                            ' Linear scan of the detail for each product; bExiste stays False only
                            ' when no row matches.
                            For cL = 0 To dtDetalle.Rows.Count - 1
                                If dtProductos.Rows(nC).Item("CODPRODUCTO") = dtDetalle.Rows(cL).Item("CODPRODUCTO") Then
                                    bExiste = True
                                End If
                            Next
                            If bExiste = False Then
                                TextBox5.Tag = dtProductos.Rows(nC).Item("CODPRODUCTO")
                                TextBox5.Text = CStr(dtProductos.Rows(nC).Item("CODIGOBARRA"))
                                TextBox6.Text = CStr(dtProductos.Rows(nC).Item("DESPRODUCTO"))
                                TxtMoneda2.TextoSQL(CStr(0))
                                TxtMoneda3.TextoSQL(CDec(dtProductos.Rows(nC).Item("PRECIO")))
                                TxtMoneda4.TextoSQL(CStr(0))
                                TxtMoneda5.TextoSQL(CStr(0))
                                MakeDataSet()
                                limpiarDetalle()
                            End If
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            Mensaje(ex.Message, WinPopup1)
        Finally
            ' This runs even when loading threw, after the error is shown, so the grid is always
            ' restyled and rebound. An empty detail clears its styles and unbinds it instead.
            MakeDataStyle()
            dgDetalle.DataSource = dtDetalle
            If dtDetalle.Rows.Count <> 0 Then
                ' Points the current line at the first row and selects it so CargarLinea shows
                ' that row in the entry fields.
                Linea = 1
                dgDetalle.Select(0)
                CargarLinea()
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If

            TextBox5.Focus()
        End Try
    End Sub
    Private Sub LinkLabel3_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        AgregarOrigenCosto()
    End Sub
    Private Sub ImprimirComprobante()
        ' Shows the report already held in reporte in a maximized, non-modal viewer, and only when
        ' the user answers Yes.
        If MsgBox("¿Desea imprimir este comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Producción de Mataderos") = MsgBoxResult.Yes Then
            Ver = New VerInformes
            Ver.MyCrystalReportViewer1.DisplayGroupTree = False
            Ver.MyCrystalReportViewer1.ReportSource = reporte
            Ver.WindowState = FormWindowState.Maximized
            Ver.Show()
        End If
    End Sub
    ''' <summary>
    ''' Fills CANTIDAD in dtDetalle from a weighing text file chosen by the user. Each detail row is
    ''' matched by CODIGOBARRA against the trimmed NUMPRODUCTO of the file rows, and detail rows
    ''' with no match keep their quantity.
    ''' </summary>
    Private Sub BuscarDireccion()
        Try
            Dim dtRecorrer As DataTable
            If dtDetalle.Rows.Count > 0 Then
                dlImportar.Title = "Importar Archivos de Pesaje"
                dlImportar.CheckFileExists = True
                dlImportar.CheckPathExists = True
                dlImportar.Filter = "Archivos de Texto (*.txt)|*.txt"
                dlImportar.FilterIndex = 1

                If dlImportar.ShowDialog = Windows.Forms.DialogResult.OK Then
                    TextBox1.Text = dlImportar.FileName
                Else
                    Exit Sub
                End If

                If TextBox1.Text Is Nothing Then
                    Mensaje("No ha Seleccionado un directorio válido", WinPopup1)
                    Exit Sub
                End If

                ' ImportarPesajes turns the file into rows with NUMPRODUCTO, KILOSNETO and
                ' DECIMALNETO columns; zero rows is treated as a failed import.
                dtRecorrer = sentProduccionHuevos.ImportarPesajes(TextBox1.Text.Trim)

                If dtRecorrer.Rows.Count > 0 Then
                    Dim nR As Integer
                    For nR = 0 To dtDetalle.Rows.Count - 1
                        Dim nX As Integer
                        For nX = 0 To dtRecorrer.Rows.Count - 1
                            Dim numproducto As String
                            numproducto = dtRecorrer.Rows(nX).Item("NUMPRODUCTO")
                            ' Only the first matching file row is used for each detail row; later
                            ' lines with the same barcode are ignored.
                            If numproducto.Trim = dtDetalle.Rows(nR).Item("CODIGOBARRA") Then
                                Dim Kilo As Decimal
                                ' The weight is KILOSNETO kilos plus DECIMALNETO hundredths of a kilo
                                ' (two digits in the file), so KILOSNETO 12 and DECIMALNETO 50 give
                                ' 12.5, while DECIMALNETO 5 (read from "05") gives 12.05.
                                Kilo = CDec(dtRecorrer.Rows(nX).Item("KILOSNETO")) + CDec(dtRecorrer.Rows(nX).Item("DECIMALNETO")) / 100D
                                dtDetalle.Rows(nR).Item("CANTIDAD") = Kilo
                                Exit For
                            End If
                        Next
                    Next
                Else
                    Mensaje("A ocurrido un Error!", WinPopup1)
                    Exit Sub
                End If
                ' Moves the binding back to the first detail row and swaps the import button for
                ' the picture, so a repeat import needs that button made visible again.
                Me.BindingContext(dtDetalle).Position = 0
                PictureBox1.Visible = True
                cmdImportar.Visible = False
                TextBox1.Text = ""
                Mensaje("Importación Exitosa", WinPopup1)
            Else
                ' Reached when the detail is empty, which happens before cost origins have loaded
                ' any products.
                Mensaje("Ingrese las Transferencias y los Costos..!", WinPopup1)
                TextBox7.Focus()
            End If
        Catch ex As Exception
            Mensaje(ex.Message, WinPopup1)
        End Try
    End Sub
    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate
    End Sub
    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
    End Sub
    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged
    End Sub
    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
    End Sub
    ''' <summary>
    ''' Enter moves focus to TextBox2. The asterisk opens a lookup of SUCURSAL rows limited to TIPO
    ''' 2 for the company, and its result is read from the shared Campo_*_tablas variables.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then TextBox2.Focus()

        If KeyAscii = 42 Then
            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "TIPO= 2 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            ' "0" in the key variable means the lookup closed without a choice, so the current
            ' values are kept.
            If Campo_clave_tablas <> "0" Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            ' Marks the asterisk as handled so it is not typed into the box.
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        ' Runs the shared code validation first, then also requires the chosen branch to have TIPO
        ' 2, the same filter the asterisk lookup uses.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox8, Label21, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        If TextBox8.Text <> "" Then
            If funcion.Descripcion_Tabla("TIPO", "SUCURSAL", "CODSUCURSAL", TextBox8.Tag, EmpCodigo) <> 2 Then
                Mensaje("Código no Existe, Verifique!", WinPopup1)
                TextBox8.Focus()
            End If
        End If
    End Sub
    Private Sub TxtMoneda2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda2.TextChanged
    End Sub
    ''' <summary>
    ''' After confirmation, asks for the closing date with the start date as minimum and 21 days
    ''' later as default. If that dialog is cancelled, the default date is still used and the close
    ''' goes ahead.
    ''' </summary>
    Private Sub cmdCerrarProduccion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCerrarProduccion.Click
        If MessageBox.Show("¿Esta seguro que desea Cerrar esta producción?", EmpDescripcion, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Dim NewFrm As New FechaCierreProduccionHuevos
            NewFrm.color1 = TopLeftColor.Color
            NewFrm.color2 = BottomRightColor.Color
            NewFrm.fechaMinima = Fecha1.Text
            ' For a start date of 1 March the proposed closing date is 22 March.
            NewFrm.Fecha1.Text = CDate(Fecha1.Text).AddDays(21)
            If NewFrm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Fecha2.Text = NewFrm.Fecha1.FechaCadena
            Else
                Fecha2.Text = CDate(Fecha1.Text).AddDays(21)
            End If

            ' Passes the form's Tag through Val as the production key, so a non-numeric tag
            ' becomes 0. The two shared tables go along with it, and the Boolean result chooses
            ' the message.
            If sentProduccionHuevos.Procesar(Val(Me.Tag), UsuCodigo, EmpCodigo, TextBox2.Tag, TextBox4.Tag, _
                                             TextBox3.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, _
                                             TxtMoneda1.TxtMonedaBase, 0, dtOrigenCostoHuevos, dtDetalle) Then

                Mensaje("Proceso finalizado correctamente", WinPopup1)
            Else
                Mensaje("Proceso no finalizado", WinPopup1)
            End If
        End If
    End Sub
End Class
End Namespace
