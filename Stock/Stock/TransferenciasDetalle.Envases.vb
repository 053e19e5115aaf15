' Manages the containers (envases) attached to one line of a stock transfer, and turns a product's
' gross weight into a net weight before the line is added. dtEnvase holds the container rows of
' the whole transfer. Its DefaultView, filtered by line number and product code, is shared by the
' grid, the delete and edit handlers and the accept step, so MostrarDatagridEnvase must set that
' filter before they run. The line key is Linea while a detail line is being edited (EstadoDetalle
' = 2), and otherwise the next line number, detTransferencias.Rows.Count + 1. Scanned 12-character
' barcodes carry a code and a weight; codes starting with "A" go through the container panel,
' where the containers' total is subtracted before agregarDetalle.
Imports BD.BaseDeDatos
Imports System.Data.SqlClient
Imports Funcion.Fecha
Imports Funcion.BaseDeDatos
Imports Core
Imports Funcion
Imports Funcion.Controles
Imports WinPopup.WinPopup
Imports Name = Funcion.Controles.Name

Namespace Stock
Partial Public Class TransferenciasDetalle
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Validates the entry fields and rejects a container whose line, product, container code and
    ''' lot are already present. It then adds the row through MakeDataSetEnvase and refreshes the
    ''' grid, the entry fields and the summary. The quantity must parse as a number greater than
    ''' zero: "0" and "abc" get the same message.
    ''' </summary>
    Public Sub AgregarEnvase()

        If TextBox19.Text = "" Then
            Mensaje("Ingrese un Envase", WinPopup1)
            TextBox19.Focus()
            Exit Sub
        End If

        If IsNumeric(TxtMoneda28.Text) = False Then
            Mensaje("Ingrese Cantidad de Envase", WinPopup1)
            TxtMoneda28.Focus()
            Exit Sub
        Else
            If CDec(TxtMoneda28.Text) <= 0 Then
                Mensaje("Ingrese Cantidad de Envase", WinPopup1)
                TxtMoneda28.Focus()
                Exit Sub
            End If
        End If

        ' EstadoDetalle9 = 2 is set by CargarLineaEnvase when a grid row was loaded for editing;
        ' the duplicate check is skipped because the edited row would match itself.
        If EstadoDetalle9 = 2 Then
            GoTo Siguiente4
        End If
        Dim i As Integer
        ' Scans every row of dtEnvase, not the filtered view, against the current line key. For
        ' example, with 3 saved lines a new line uses key 4.
        For i = 0 To dtEnvase.Rows.Count - 1
            If EstadoDetalle = 2 Then
                If dtEnvase.Rows(i).Item("Lin") = Linea And dtEnvase.Rows(i).Item("CodProducto") = TextBox13.Tag And dtEnvase.Rows(i).Item("CodEnvase") = TextBox19.Tag And dtEnvase.Rows(i).Item("LOTE") = TxtMoneda7.Text Then
                    Mensaje("Este Lote ya ha sido ingresado para este envase!", WinPopup1)
                    AgregarNuevoEnvase()
                    Exit Sub
                End If
            Else
                If dtEnvase.Rows(i).Item("Lin") = detTransferencias.Rows.Count + 1 And dtEnvase.Rows(i).Item("CodProducto") = TextBox13.Tag And dtEnvase.Rows(i).Item("CodEnvase") = TextBox19.Tag And dtEnvase.Rows(i).Item("LOTE") = TxtMoneda7.Text Then
                    Mensaje("Este Lote ya ha sido ingresado para este Envase!", WinPopup1)
                    AgregarNuevoEnvase()
                    Exit Sub
                End If
            End If
        Next

Siguiente4:

        MakeDataSetEnvase()
        MostrarDatagridEnvase()
        AgregarNuevoEnvase()
        ResumenEnvase()

    End Sub

    ''' <summary>
    ''' Deletes the grid row at Linea_9 after confirmation, then refreshes the grid, the line total,
    ''' the entry fields and the summary even when nothing was deleted. Linea_9 indexes the filtered
    ''' DefaultView, which is what the grid is bound to.
    ''' </summary>
    Private Sub EliminarEnvase()

        If Linea_9 >= 0 Then
            If MsgBox("¿Desea eliminar este Envase?", 36, "Transferencia") = MsgBoxResult.Yes Then
                Try
                    ' A bad index throws and is reported as "select a line" instead of stopping
                    ' the form.
                    dtEnvase.DefaultView.Delete(Linea_9)
                Catch ex As Exception
                    Mensaje("Seleccione una Linea!", WinPopup1)
                End Try
                ' Leaves edit mode, so the next AgregarEnvase runs the duplicate check again.
                EstadoDetalle9 = 0
            Else
                dgEnvase.UnSelect(dgEnvase.CurrentRowIndex)
            End If
        End If

        MostrarDatagridEnvase()
        calcularTotalEnvase()
        AgregarNuevoEnvase()
        ResumenEnvase()

    End Sub


    ''' <summary>
    ''' Copies the container row at Linea_9 of the filtered view into the entry controls and
    ''' switches to edit mode. The container's number is looked up again by its code rather than
    ''' read from the row.
    ''' </summary>
    Private Sub CargarLineaEnvase()

        TextBox19.Tag = dtEnvase.DefaultView(Linea_9).Item("CodEnvase")
        TextBox19.Text = funcion.Descripcion_Tabla("NUMENVASE", "ENVASE", "CODENVASE", dtEnvase.DefaultView(Linea_9).Item("CodEnvase"), EmpCodigo)
        Label39.Text = dtEnvase.DefaultView(Linea_9).Item("Envase")
        TxtMoneda28.TextoSQL(CDec(dtEnvase.DefaultView(Linea_9).Item("Cantidad")))
        TxtMoneda26.TextoSQL(CDec(dtEnvase.DefaultView(Linea_9).Item("Peso")))
        TxtMoneda30.TextoSQL(CDec(dtEnvase.DefaultView(Linea_9).Item("SubTotal")))
        TxtMoneda7.Text = dtEnvase.DefaultView(Linea_9).Item("Lote")

        ' Makes AgregarEnvase skip its duplicate check; EliminarEnvase resets this to 0.
        EstadoDetalle9 = 2

        TextBox19.Focus()

    End Sub


    ''' <summary>
    ''' Opens the container panel for the product in the detail entry and shows that line's
    ''' containers and their total. The other panels stay disabled until accept or cancel re-enables
    ''' them.
    ''' </summary>
    Private Sub MostrarEnvase()

        AgregarNuevoEnvase()
        ' Changing TextBox13.Text raises TextBox13_TextChanged, which rebuilds the grid; the
        ' explicit call below covers the case where the text is unchanged.
        TextBox13.Tag = TextBox6.Tag
        TextBox13.Text = TextBox6.Text
        Label21.Text = TextBox7.Text
        Panel3.Visible = True
        MostrarDatagridEnvase()
        calcularTotalEnvase()
        TextBox19.Focus()

        DeshabilitarPaneles()

    End Sub


    ''' <summary>
    ''' Rebinds the grid to dtEnvase.DefaultView filtered to the current line key and product. The
    ''' filter stays on the shared view afterwards, and EliminarEnvase, CargarLineaEnvase and
    ''' cmdAceptarEnvase depend on it for their indexes and sums.
    ''' </summary>
    Private Sub MostrarDatagridEnvase()

        dgEnvase.TableStyles.Clear() : dgEnvase.DataSource = Nothing
        MakeDataStyleEnvase()


        Try
            If EstadoDetalle = 2 Then
                ' TextBox13.Tag is concatenated unquoted, so this is a numeric comparison. An
                ' empty tag makes the expression invalid, which lands in the Catch and leaves the
                ' grid empty.
                dtEnvase.DefaultView.RowFilter = "Lin = " & Linea & " and CodProducto = " & TextBox13.Tag
            Else
                dtEnvase.DefaultView.RowFilter = "Lin = " & detTransferencias.Rows.Count + 1 & " and CodProducto = " & TextBox13.Tag
            End If
            If dtEnvase.DefaultView.Count > 0 Then
                dgEnvase.DataSource = dtEnvase.DefaultView
                Dim cs As DataGridCell
                Dim nuevalinea As Integer

                ' Puts the current cell on the last row, for example row 2 when three containers
                ' match.
                nuevalinea = dtEnvase.DefaultView.Count - 1
                cs = New DataGridCell(nuevalinea, 0)
                dgEnvase.CurrentCell = cs

            Else
                dgEnvase.TableStyles.Clear() : dgEnvase.DataSource = Nothing
            End If

        Catch ex As Exception
            dgEnvase.TableStyles.Clear() : dgEnvase.DataSource = Nothing
        End Try

    End Sub


    ''' <summary>
    ''' Writes a per-container-number summary to Label42 covering every line of the transfer,
    ''' counting only rows with ControlarPeso = 1. The rows are sorted by NumEnvase and walked as a
    ''' control break: a group's total is written when the number changes and at the final row. For
    ''' example, A 2, A 3, B 5 gives "A = 5  B = 5", and no matching rows clears the label.
    ''' </summary>
    Private Sub ResumenEnvase()

        Dim dtAux As DataTable
        Dim i As Integer
        Dim ENVASE As String
        Dim Total As Decimal

        ' Filtering and sorting a copy leaves the shared DefaultView bound to the grid untouched.
        dtAux = dtEnvase.Copy
        dtAux.DefaultView.RowFilter = ""
        dtAux.DefaultView.RowFilter = "ControlarPeso = 1"
        dtAux.DefaultView.Sort = "NumEnvase"
        If dtAux.DefaultView.Count = 0 Then Label42.Text = "" : Exit Sub
        Label42.Text = "Resumen de Envases: " & vbCrLf
        For i = 0 To dtAux.DefaultView.Count - 1
            ' ENVASE starts as Nothing, which VB compares equal to "", so the first row only opens
            ' a group.
            If ENVASE <> dtAux.DefaultView(i).Item("NumEnvase") Then
                If ENVASE <> "" Then
                    ' Label42 always starts with the heading, so two spaces always precede each
                    ' group.
                    If Label42.Text.Equals("") = False Then Label42.Text = Label42.Text & "  "
                    Label42.Text = Label42.Text & ENVASE & " = " & Total
                End If
                ENVASE = dtAux.DefaultView(i).Item("NumEnvase")
                ' Assigning Nothing to a Decimal resets the running total to 0.
                Total = Nothing

            End If
            Total = Total + dtAux.DefaultView(i).Item("Cantidad")

            ' No change of number follows the last group, so it is written here.
            If i = dtAux.DefaultView.Count - 1 Then
                If Label42.Text.Equals("") = False Then Label42.Text = Label42.Text & "  "
                Label42.Text = Label42.Text & ENVASE & " = " & Total
            End If

        Next

    End Sub


    ''' <summary>
    ''' Sums SubTotal over the current line key and product into TxtMoneda29, which cmdAceptarEnvase
    ''' reads as the container weight to subtract from the gross.
    ''' </summary>
    Private Sub calcularTotalEnvase()

        Dim i As Integer
        Dim total As Decimal

        For i = 0 To dtEnvase.Rows.Count - 1
            If EstadoDetalle = 2 Then
                If dtEnvase.Rows(i).Item("Lin") = Linea And dtEnvase.Rows(i).Item("CodProducto") = TextBox13.Tag Then
                    total = total + dtEnvase.Rows(i).Item("SubTotal")
                End If
            Else
                If dtEnvase.Rows(i).Item("Lin") = detTransferencias.Rows.Count + 1 And dtEnvase.Rows(i).Item("CodProducto") = TextBox13.Tag Then
                    total = total + dtEnvase.Rows(i).Item("SubTotal")
                End If
            End If

        Next

        TxtMoneda29.TextoSQL(total)

    End Sub


    ''' <summary>
    ''' Closes the container panel and adds the detail line. The net weight is gross (TxtMoneda33)
    ''' minus containers (TxtMoneda29), and the average per counted container must lie within the
    ''' product's minimum and maximum. If that check fails, the panel stays open.
    ''' </summary>
    Private Sub cmdAceptarEnvase_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAceptarEnvase.Click

        ' A non-empty TextBox8 blocks this, just as it blocks adding and deleting containers.
        If TextBox8.Text.Equals("") = False Then Exit Sub

        ' Runs the weight check unless the code has 12 characters and its product is not PESABLE =
        ' 1.
        If TextBox6.Text.Length <> 12 Or (TextBox6.Text.Length = 12 And funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODPRODUCTO", Val(TextBox6.Tag), EmpCodigo) = 1) Then
            Dim i As Integer


            Try
                Dim Cantidad, PesoUnitario, PesoDefinitivo, pesominimo, pesomaximo, pesopromedio, pesouni As Decimal
                Dim envaseventas As Decimal = 0

                Cantidad = CDec(TxtMoneda33.Text)
                PesoUnitario = CDec(TxtMoneda29.Text)
                ' For example, a gross of 120 and containers of 20 give a net of 100.
                PesoDefinitivo = Cantidad - PesoUnitario
                pesominimo = CDec(funcion.Descripcion_Tabla("''), (PESOMINIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox6.Tag), EmpCodigo))
                pesomaximo = CDec(funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox6.Tag), EmpCodigo))

                ' The view still carries the line-and-product filter, so this sums Cantidad only
                ' for the current line's containers with ControlarPeso = 1.
                For i = 0 To dtEnvase.DefaultView.Count - 1
                    If CInt(dtEnvase.DefaultView(i).Item("ControlarPeso")) = 1 Then
                        envaseventas = envaseventas + CDec(dtEnvase.DefaultView(i).Item("Cantidad"))
                    End If
                Next

                TxtMoneda3.TextoSQL(PesoDefinitivo)
                TxtMoneda35.TextoSQL(pesominimo)
                ' When a minimum is set but no containers are counted, the divisor becomes 1, so
                ' the whole net weight is compared.
                If pesominimo > 0 Then
                    If envaseventas = 0 Then
                        envaseventas = 1
                    End If
                End If
                ' The container count is stored in TxtMoneda35.Tag before TxtMoneda3_Validated
                ' runs with the net weight and minimum already set.
                TxtMoneda35.Tag = envaseventas
                TxtMoneda3_Validated(sender, e)
                TxtMoneda33.Text = Cantidad

                ' An empty net weight after validation turns the whole operation into a cancel.
                If TxtMoneda3.Text.Equals("") Then
                    cmdCancelarEnvase_Click(Nothing, Nothing)
                    Exit Sub
                End If

                If envaseventas = 0 Then
                    pesouni = 0
                Else
                    ' For example, a net of 100 over 4 counted containers gives 25.
                    pesouni = CDec(TxtMoneda3.Text) / envaseventas
                End If

                ' A maximum of 0 means no upper bound. With a minimum of 20 and a maximum of 30,
                ' 25 passes and 31 is rejected; when both are 0 no check is done.
                If pesominimo > 0 Or pesomaximo > 0 Then
                    If pesouni >= pesominimo And (pesomaximo = 0 Or pesouni <= pesomaximo) Then
                        'no hace na 
                    Else
                        MsgBox("El peso promedio no está dentro del márgen especificado", MsgBoxStyle.Critical, "Transferencia")
                        TextBox19.Focus()
                        Exit Sub
                    End If
                End If

            Catch ex As Exception

            End Try


            ' Also reached when the Try block threw, because its Catch is empty.
            agregarDetalle()

        End If

        Panel3.Visible = False
        HabilitarPaneles()

        ' TxtMoneda8 is forced to 0 when it is not numeric or not positive.
        If IsNumeric(TxtMoneda8.Text) = False Then
            TxtMoneda8.TextoSQL(0)
        Else
            If CDec(TxtMoneda8.Text) <= 0 Then TxtMoneda8.TextoSQL(0)
        End If

        If TextBox6.Text.Length = 12 Then
            TxtMoneda3.Focus()
            Exit Sub
        End If


        TextBox6.Focus()

    End Sub

    ''' <summary>
    ''' Closes the panel and clears the detail entry. For a new line (EstadoDetalle = 0) its
    ''' containers are removed from dtEnvase; for a line being edited they are kept.
    ''' </summary>
    Private Sub cmdCancelarEnvase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelarEnvase.Click

        Panel3.Visible = False

        HabilitarPaneles()

        If EstadoDetalle = 0 Then

            dtEnvase.DefaultView.RowFilter = "Lin = " & detTransferencias.Rows.Count + 1 & " and CodProducto = " & TextBox13.Tag
            Dim i As Integer
            ' Each delete drops the row out of the filtered view, so index 0 is always the next
            ' row. The loop bound is read once, so the loop runs the original count of times.
            For i = 0 To dtEnvase.DefaultView.Count - 1
                dtEnvase.DefaultView.Delete(0)
            Next
            ResumenEnvase()
        End If

        LimpiarDetalle()

        TextBox6.Focus()

    End Sub
    Private Sub VolcarEnvase2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VolcarEnvase2.Click
        If TextBox8.Text = "" Then
            AgregarEnvase()
        End If
    End Sub

    Private Sub BorrarEnvase2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarEnvase2.Click
        If TextBox8.Text = "" Then
            EliminarEnvase()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the grid in step with the product shown in the panel, since the filter depends on
    ''' TextBox13.Tag.
    ''' </summary>
    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        MostrarDatagridEnvase()
    End Sub

    ''' <summary>
    ''' Loads the clicked row for editing. Errors, such as clicking an empty grid, are swallowed.
    ''' </summary>
    Private Sub dgEnvase_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgEnvase.MouseUp
        Try
            Linea_9 = dgEnvase.CurrentCell.RowNumber
            dgEnvase.Select(Linea_9)

            CargarLineaEnvase()

        Catch ex As Exception

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Decodes the barcode in TextBox6, which needs at least 12 characters. Zero-based positions
    ''' 1–6 hold the original code, 7–9 the whole part of the weight, and 10–11 the decimals padded
    ''' with "0". For example, "212345601250" gives code "123456" and "012,500", which reads as 12.5
    ''' where comma is the culture's decimal separator.
    ''' </summary>
    Private Sub CodigoBarra()

        Dim CODBARRA, CODIGOORIGINAL, PESO, LOTE As String
        Dim PesoDefinitivo As Decimal

        CODBARRA = TextBox6.Text
        CODIGOORIGINAL = CODBARRA.Substring(1, 6)
        PESO = CODBARRA.Substring(7, 3)
        LOTE = CODBARRA.Substring(10, 2) & "0"
        PesoDefinitivo = PESO & "," & LOTE

        ' The original code is replaced by the product's CODIGOBARRA and TextBox6_Validated is
        ' run; an empty TextBox6 afterwards aborts the scan.
        TextBox6.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODIGOORIGINAL", CODIGOORIGINAL, EmpCodigo)
        TextBox6_Validated(Nothing, Nothing)
        If TextBox6.Text.Equals("") Then
            LimpiarDetalle() : TextBox6.Focus() : Exit Sub
        End If
        ' Codes starting with "A" treat the scanned weight as gross and open the container panel,
        ' where cmdAceptarEnvase computes the net weight.
        If TextBox6.Text.Substring(0, 1).Equals("A") Then
            TxtMoneda33.TextoSQL(PesoDefinitivo)
            MostrarEnvase()
            Exit Sub
        End If
        ' Otherwise the line is added directly: gross is set to 0 and the scanned weight becomes
        ' the net weight.
        If EstadoDetalle = 2 Then
            dtEnvase.DefaultView.RowFilter = "Lin = " & Linea & " and CodProducto = " & TextBox6.Tag
        Else
            dtEnvase.DefaultView.RowFilter = "Lin = " & detTransferencias.Rows.Count + 1 & " and CodProducto = " & TextBox6.Tag
        End If

        TxtMoneda33.TextoSQL(0)

        TxtMoneda3.TextoSQL(PesoDefinitivo) : TxtMoneda3_Validated(Nothing, Nothing)
        If TxtMoneda3.Text.Equals("") Then LimpiarDetalle() : TextBox6.Focus() : Exit Sub
        Try

            Dim pesominimo, pesomaximo, PesoNeto As Decimal
            pesominimo = CDec(funcion.Descripcion_Tabla("''), (PESOMINIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox6.Tag), EmpCodigo))
            pesomaximo = CDec(funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox6.Tag), EmpCodigo))
            PesoNeto = CDec(TxtMoneda3.Text)
            If pesominimo > 0 Or pesomaximo > 0 Then
                ' The net weight itself is checked against the range, not a per-container average.
                ' An exception here skips the check and the line is still added.
                If PesoNeto >= pesominimo And (pesomaximo = 0 Or PesoNeto <= pesomaximo) Then
                    'no hace na 
                Else
                    MsgBox("El peso promedio no está dentro del márgen especificado", MsgBoxStyle.Critical, "Transferencia")
                    LimpiarDetalle() : TextBox6.Focus() : Exit Sub
                End If
            End If
        Catch ex As Exception
        End Try
        If IsNumeric(TxtMoneda8.Text) = False Then
            TxtMoneda8.TextoSQL(0)
        Else
            If CDec(TxtMoneda8.Text) <= 0 Then TxtMoneda8.TextoSQL(0)
        End If

        agregarDetalle()
        TextBox6.Focus()

    End Sub

    ''' <summary>
    ''' Picks which production update this transfer triggers, based on the lots entered and on how
    ''' many detail lines are CODPOLLO or CODPOLLITO.
    ''' </summary>
    Private Sub LinkLabel5_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked
        '-----------------CODIGO PARCHE PARA ACTUALIZAR PRODUCCION POLLO CERRADA-------------
        Dim totalPollo As Integer = 0
        Dim i As Integer = 0

        ' With an empty detail table both counts equal Rows.Count (0), so it is treated as all
        ' CODPOLLO.
        For i = 0 To detTransferencias.Rows.Count - 1
            If detTransferencias.Rows(i).Item("CodProducto") = CODPOLLO Then
                totalPollo = totalPollo + 1
            End If
        Next

        Dim totalPollito As Integer = 0
        Dim j As Integer = 0

        For j = 0 To detTransferencias.Rows.Count - 1
            If detTransferencias.Rows(j).Item("CodProducto") = CODPOLLITO Then
                totalPollito = totalPollito + 1
            End If
        Next

        ' Mixed or non-CODPOLLO lines need a destination lot (Label23); all-CODPOLLO lines need an
        ' origin lot (Label25).
        If Me.Label23.Text.Length = 0 And detTransferencias.Rows.Count <> totalPollo Then
            MsgBox("Esta intentando AFECTAR una producción. Se requiere Lote de destino.")
            TextBox9.Focus()
        Else

            If Me.Label25.Text.Length = 0 And detTransferencias.Rows.Count = totalPollo Then
                MsgBox("Esta intentando AFECTAR una producción con ENVIOS. Se requiere Lote de Origen.")
                TextBox10.Focus()
            Else
                ' Nothing happens while cmdGrabar is enabled.
                If Me.cmdGrabar.Enabled = True Then
                    Exit Sub
                End If
                ' Looks for an open production (FECHAFIN IS NULL) for TextBox9's lot and
                ' TextBox2's sucursal.
                If FlatCheckBox1.Checked = False Then
                    'verificamos si ya se digito el lote
                    If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "P.FECHAFIN IS NULL AND CODSUCLOTE = " & TextBox9.Tag & "  AND P.CODSUCURSAL", TextBox2.Tag, EmpCodigo) = False Then
                        'buscamos el producto enviado
                        'verificamos si ya se digito el lote
                        If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "P.FECHAFIN IS NOT NULL AND CODSUCLOTE = " & TextBox10.Tag & "  AND P.CODSUCURSAL", TextBox1.Tag, EmpCodigo) = False And detTransferencias.Rows.Count = totalPollo Then
                            ' Both outcomes of the closed-production check do the same thing, so a
                            ' missing open production always ends here with every production flag
                            ' cleared.
                            MsgBox("No existe Producción", MsgBoxStyle.Critical, "Transferencia")
                            FlatCheckBox1.Checked = False
                            FlatCheckBox1.Text = "Sin Producción"
                            iniciarProduccion = False
                            actualizarProduccion = False
                            iniciarProduccionPolloProductos = False
                            ActualizarEntradaInicialPollito = False
                            actualizarProduccionBalanceado = False
                            actualizarProduccionProducto = False
                            actualizarProduccionDevolucion = False
                            TextBox6.Focus()
                            Exit Sub
                        Else
                            MsgBox("No existe Producción", MsgBoxStyle.Critical, "Transferencia")
                            FlatCheckBox1.Checked = False
                            FlatCheckBox1.Text = "Sin Producción"
                            iniciarProduccion = False
                            actualizarProduccion = False
                            iniciarProduccionPolloProductos = False
                            ActualizarEntradaInicialPollito = False
                            actualizarProduccionBalanceado = False
                            actualizarProduccionProducto = False
                            actualizarProduccionDevolucion = False
                            TextBox6.Focus()
                            Exit Sub
                        End If
                    End If
                    'consultamos si se actualiza la produccion
                    If MsgBox("Esta Transferencia actualizará un proceso de Producción" & vbCrLf, MsgBoxStyle.Information, "Transferencia") <> 0 Then
                        ' An OK-only box never returns 0, so this runs once the box is dismissed.
                        FlatCheckBox1.Checked = True
                        FlatCheckBox1.Text = "Actualizar Producción"
                        iniciarProduccion = False
                        actualizarProduccion = False
                        iniciarProduccionPolloProductos = False
                        ' "TRD" documents take the return path whatever the product counts are.
                        If TextBox3.Text.Trim = "TRD" Then 'MODO DEVOLUCION DEL BALANCEADO SIMILAR A UNA COMPRA Y/O VENTA
                            actualizarProduccionBalanceado = False
                            actualizarProduccionDevolucion = True
                            ProduccionDevolucion("Producción actualizada")
                        Else
                            ' Mixed lines go to Produccion. CODPOLLO is tested before CODPOLLITO,
                            ' so when both counts equal Rows.Count the finished-production update
                            ' is used.
                            If detTransferencias.Rows.Count <> totalPollo And detTransferencias.Rows.Count <> totalPollito Then
                                actualizarProduccionBalanceado = True
                                actualizarProduccionDevolucion = False
                                Produccion("Producción actualizada")
                            Else
                                If detTransferencias.Rows.Count = totalPollo Then
                                    actualizarProduccionBalanceado = False
                                    actualizarProduccionProducto = True
                                    ActualizarProduccionFinalizada("La Producción Finalizada se Actualizó con éxito")
                                ElseIf detTransferencias.Rows.Count = totalPollito Then
                                    actualizarProduccionBalanceado = False
                                    ActualizarEntradaInicialPollito = True
                                    ActualizarEntradaInicialPollitos("Producción actualizada con Entrada incial de Pollitos")
                                End If
                            End If
                        End If
                    End If
                    TextBox6.Focus()
                End If
            End If
        End If


    End Sub

End Class
End Namespace
