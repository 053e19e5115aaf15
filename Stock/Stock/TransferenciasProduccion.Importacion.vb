' Decides whether a stock transfer should start a chicken or hen production for the destination
' lot, and imports scale weighing tickets into the transfer. The production click handler checks
' the destination lot and any finished or still-open production, then sets one shared group of
' flags (iniciarProduccion, actualizarProduccion and the others) together with the text and check
' state of FlatCheckBox1 (chicken) and FlatCheckBox2 (hen). Those texts are later read back as
' state, so a checkbox that no longer shows its "Sin Producción" text blocks a second start. Both
' the start and the import refuse to run until Label23 holds a destination lot.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class TransferenciasProduccion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs in two modes. When cmdGrabar is enabled it only sets the flags and checkboxes, and only
    ''' when autoIniciar is True. When cmdGrabar is disabled it calls one of the Iniciar* routines
    ''' right away. Comparing TextBox10 with TextBox9 chooses the production type: different lots
    ''' mean chicken (PRODUCCIONPOLLO), and equal lots mean hen (PRODUCCIONGALLINA).
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs, Optional ByVal autoIniciar As Boolean = False) Handles LinkLabel1.LinkClicked
        Dim r1, r2 As Integer
        Dim n = 0
        For r1 = 0 To detTransferencias.Rows.Count - 1
            If detTransferencias.Rows(r1)("CodProducto") = Principal.CODPOLLITO Then
                n = n + 1
            End If
        Next

        ' If a chicken production is already shown as started (the text is no longer "Sin
        ' Producción") and the lots differ, nothing more is done, so repeated clicks do not start
        ' it twice.
        If FlatCheckBox1.Text <> "Sin Producción" And TextBox10.Text.Trim <> TextBox9.Text.Trim Then
            TextBox6.Focus()
            Exit Sub
        End If
        ' This is the hen counterpart of the guard above, and it applies when the two lots are
        ' equal.
        If FlatCheckBox2.Text <> "Sin Producción Gallina" And TextBox10.Text.Trim = TextBox9.Text.Trim Then
            TextBox6.Focus()
            Exit Sub
        End If
        ' Label23 stands for the destination lot here. When it is empty the user is sent back to
        ' TextBox9 before any table is queried.
        If Label23.Text.Length = 0 Then
            MsgBox("Esta intentando iniciar una producción. Se requiere Lote de destino.")
            TextBox9.Focus()
            Exit Sub
        Else
            If TextBox9.Text.Trim <> "" And TextBox10.Text.Trim <> TextBox9.Text.Trim Then
                ' The filter text ends in a bare column name, and the value passed next
                ' (TextBox2.Tag) is the one paired with it. The lookup fetches the end date of the
                ' chicken production for this lot and branch.
                fechaFin = funcion.Descripcion_Tabla("FECHAFIN", "PRODUCCIONPOLLO", "CODSUCLOTE = " & TextBox9.Tag & " AND CODSUCURSAL", TextBox2.Tag, EmpCodigo)
            ElseIf TextBox9.Text.Trim <> "" And TextBox10.Text.Trim <> "" And TextBox10.Text.Trim = TextBox9.Text.Trim Then
                ' When both lot boxes hold the same non-empty value, the end date comes from the
                ' hen production table instead.
                fechaFin = funcion.Descripcion_Tabla("FECHAFIN", "PRODUCCIONGALLINA", "CODSUCLOTE = " & TextBox9.Tag & " AND CODSUCURSAL", TextBox2.Tag, EmpCodigo)
            Else
                ' This is the fallback when TextBox9 is empty. The end date is looked up by branch
                ' only, and the missing-lot message does not stop the method.
                fechaFin = funcion.Descripcion_Tabla("FECHAFIN", "PRODUCCIONPOLLO", "CODSUCURSAL", TextBox2.Tag, EmpCodigo)
                Mensaje("FALTA LOTE DE DESTINO.")
            End If
            ' A result of "0" skips the date check completely, so only a real end date can block
            ' the start.
            If fechaFin <> "0" Then
                ' The start is blocked unless the transfer date is strictly later than the end
                ' date. For example, with Fecha1 = 12/05 and fechaFin = 12/05, the condition Not
                ' (12/05 > 12/05) is True, so the start is refused; with Fecha1 = 13/05 it would
                ' go ahead.
                If Not CDate(Fecha1.Text) > CDate(fechaFin) Then
                    MsgBox("La sucursal destino pertenece a una Producción Finalizada, no se iniciara el proceso de Producción", vbInformation, "Iniciar Producción")
                    ' All seven flags are cleared together so that a start or update chosen
                    ' earlier cannot survive a refused start.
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
        End If
        ' The enabled-save path only marks what should happen. The disabled path further down
        ' performs the start immediately.
        If cmdGrabar.Enabled Then
            '''''''''''''''AQUI ACTIVAS EL INICIO DESDE EL INCIO EN AUTOMATICO''''''''''''''''''''''''''
            If autoIniciar Then
                ' With autoIniciar, a chicken start that is already checked for a different lot
                ' gets switched off. Only the other case goes on to evaluate a new start.
                If FlatCheckBox1.Checked And TextBox10.Text.Trim <> TextBox9.Text.Trim Then 'SACAR LO QUE INICIO
                    FlatCheckBox1.Checked = False
                    FlatCheckBox1.Text = "Sin Producción"
                    iniciarProduccion = False
                    actualizarProduccion = False
                    iniciarProduccionPolloProductos = False
                    ActualizarEntradaInicialPollito = False
                    actualizarProduccionBalanceado = False
                    actualizarProduccionProducto = False
                    actualizarProduccionDevolucion = False
                Else
                    'ACTIVAR EL INICIO
                    For r2 = 0 To detTransferencias.Rows.Count - 1
                        ' Rows whose product is neither CODPOLLITO nor CODPOLLO are passed over
                        ' here. Every chick or hen branch ends with Exit For, so the first such
                        ' row decides the outcome.
                        If detTransferencias.Rows(r2)("CodProducto") = Principal.CODPOLLITO Then
                            ' The query joins a production to its detail rows and keeps only
                            ' productions with no FECHAFIN, meaning still open, for this lot and
                            ' branch. Any count above zero is treated as a production already in
                            ' progress.
                            If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "P.FECHAFIN IS NULL AND CODSUCLOTE = " & TextBox9.Tag & " AND P.CODSUCURSAL", TextBox2.Tag, EmpCodigo) > 0 Then
                                MsgBox("Existe un proceso de Producción en curso", vbInformation, "Iniciar Producción")
                                FlatCheckBox1.Checked = False
                                FlatCheckBox1.Text = "Sin Producción"
                                iniciarProduccion = False
                                actualizarProduccion = False
                                iniciarProduccionPolloProductos = False
                                ActualizarEntradaInicialPollito = False
                                actualizarProduccionBalanceado = False
                                actualizarProduccionProducto = False
                                actualizarProduccionDevolucion = False
                                Exit For
                            Else
                                ' This branch only checks the box, sets iniciarProduccion and
                                ' shows a notice. It calls none of the Iniciar* routines.
                                FlatCheckBox1.Checked = True
                                FlatCheckBox1.Text = "Iniciar Producción"
                                iniciarProduccion = True
                                actualizarProduccion = False
                                iniciarProduccionPolloProductos = False
                                ActualizarEntradaInicialPollito = False
                                actualizarProduccionBalanceado = False
                                actualizarProduccionProducto = False
                                actualizarProduccionDevolucion = False

                                MsgBox("Esta Transferencia iniciará un proceso de Producción", vbInformation, "Iniciar Producción")
                                Exit For
                            End If
                        ElseIf detTransferencias.Rows(r2)("CodProducto") = Principal.CODPOLLO Then
                            ' This is the hen version of the open-production check. It uses the
                            ' gallina tables and FlatCheckBox2.
                            If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONGALLINA P INNER JOIN PRODUCCIONGALLINADETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "P.FECHAFIN IS NULL AND CODSUCLOTE = " & TextBox9.Tag & " AND P.CODSUCURSAL", TextBox2.Tag, EmpCodigo) > 0 Then
                                MsgBox("Existe un proceso de Producción en curso", vbInformation, "Iniciar Producción")
                                FlatCheckBox2.Checked = False
                                FlatCheckBox2.Text = "Sin Producción Gallina"
                                iniciarProduccion = False
                                actualizarProduccion = False
                                iniciarProduccionPolloProductos = False
                                ActualizarEntradaInicialPollito = False
                                actualizarProduccionBalanceado = False
                                actualizarProduccionDevolucion = False
                                Exit For
                            Else
                                ' This mirrors the chick start but flags the hen checkbox,
                                ' FlatCheckBox2.
                                FlatCheckBox2.Checked = True
                                FlatCheckBox2.Text = "Iniciar Producción Gallina"
                                iniciarProduccion = True
                                actualizarProduccion = False
                                iniciarProduccionPolloProductos = False
                                ActualizarEntradaInicialPollito = False
                                actualizarProduccionBalanceado = False
                                actualizarProduccionDevolucion = False
                                Exit For
                            End If
                        End If
                    Next
                End If
            End If
            '''''''''''''''''''''''AQUI ACTIVAS EL INICIO DESDE EL INCIO EN AUTOMATICO''''''''''''''''''''''''''
        Else
            ' The condition is True unless both checkboxes are already checked.
            If Not FlatCheckBox1.Checked Or Not FlatCheckBox2.Checked Then
                ' Every product value reaches one of the three branches, since the last branch
                ' catches anything that is not CODPOLLO. Each branch ends with Exit For, so in
                ' this path the first detail row alone chooses the action.
                For r2 = 0 To detTransferencias.Rows.Count - 1
                    'Inicio Producción Pollos
                    If detTransferencias.Rows(r2)("CodProducto") = Principal.CODPOLLITO Then
                        ' This is the same open-production test as the automatic path. A hit
                        ' resets the chicken state and returns focus to TextBox6.
                        If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "P.FECHAFIN IS NULL AND CODSUCLOTE = " & TextBox9.Tag & " AND P.CODSUCURSAL", TextBox2.Tag, EmpCodigo) > 0 Then
                            MsgBox("Existe un proceso de Producción en curso", vbInformation, "Iniciar Producción")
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
                            Exit For
                        Else
                            ' The notice appears before the flags are set and before
                            ' IniciarProduccionPollos runs, so it announces a start that happens
                            ' immediately.
                            MsgBox("Esta Transferencia iniciará un proceso de Producción", vbInformation, "Iniciar Producción")
                            FlatCheckBox1.Checked = True
                            FlatCheckBox1.Text = "Iniciar Producción"
                            iniciarProduccion = True
                            actualizarProduccion = False
                            iniciarProduccionPolloProductos = False
                            ActualizarEntradaInicialPollito = False
                            actualizarProduccionBalanceado = False
                            actualizarProduccionProducto = False
                            actualizarProduccionDevolucion = False

                            ' The flags are set before this call, so iniciarProduccion is already
                            ' True while the start routine runs.
                            IniciarProduccionPollos("Producción iniciada")
                            TextBox6.Focus()
                            Exit For
                        End If
                    ElseIf detTransferencias.Rows(r2)("CodProducto") = Principal.CODPOLLO Then
                        ' This is the hen counterpart, keyed on CODPOLLO and checked against the
                        ' gallina tables.
                        If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONGALLINA P INNER JOIN PRODUCCIONGALLINADETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "P.FECHAFIN IS NULL AND CODSUCLOTE = " & TextBox9.Tag & " AND P.CODSUCURSAL", TextBox2.Tag, EmpCodigo) > 0 Then
                            MsgBox("Existe un proceso de Producción de Gallinas en curso", vbInformation, "Iniciar Producción")
                            FlatCheckBox2.Checked = False
                            FlatCheckBox2.Text = "Sin Producción Gallina"
                            iniciarProduccion = False
                            actualizarProduccion = False
                            iniciarProduccionPolloProductos = False
                            ActualizarEntradaInicialPollito = False
                            actualizarProduccionBalanceado = False
                            actualizarProduccionProducto = False
                            actualizarProduccionDevolucion = False
                            TextBox6.Focus()
                            Exit For
                        Else
                            MsgBox("Esta Transferencia iniciará un proceso de Producción de Gallos y Gallinas", vbInformation, "Iniciar Producción")
                            FlatCheckBox2.Checked = True
                            FlatCheckBox2.Text = "Iniciar Producción Gallina"
                            iniciarProduccion = True
                            actualizarProduccion = False
                            iniciarProduccionPolloProductos = False
                            ActualizarEntradaInicialPollito = False
                            actualizarProduccionBalanceado = False
                            actualizarProduccionProducto = False
                            actualizarProduccionDevolucion = False

                            ' This starts the hen production at once, after FlatCheckBox2 and
                            ' iniciarProduccion have been set.
                            IniciarProduccionGallina("Producción iniciada")
                            TextBox6.Focus()
                            Exit For
                        End If
                        '+++++++++++++++++++++++Inicio Producción Pollos Faenados++++++++++++++++++++++++++++++++++++++++++++++++
                    ElseIf detTransferencias.Rows(r2)("CodProducto") <> Principal.CODPOLLO Then
                        ' For any other product, the source branch (TextBox2.Tag) decides the
                        ' path. A result of 1 or more leads to a hen products start, and anything
                        ' lower leads to a chicken products start.
                        If funcion.Es_sucursalProduccion(TextBox2.Tag, EmpCodigo) >= 1 Then
                            If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONGALLINA P INNER JOIN PRODUCCIONGALLINADETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "P.FECHAFIN IS NULL AND CODSUCLOTE = " & TextBox9.Tag & " AND P.CODSUCURSAL", TextBox2.Tag, EmpCodigo) > 0 Then
                                MsgBox("Existe un proceso de Producción de Gallinas en curso", vbInformation, "Iniciar Producción Gallinas")
                                FlatCheckBox2.Checked = False
                                FlatCheckBox2.Text = "Sin Producción Gallina"
                                iniciarProduccion = False
                                actualizarProduccion = False
                                iniciarProduccionPolloProductos = False
                                ActualizarEntradaInicialPollito = False
                                actualizarProduccionBalanceado = False
                                actualizarProduccionProducto = False
                                actualizarProduccionDevolucion = False
                                TextBox6.Focus()
                                Exit For
                            Else
                                MsgBox("Esta Transferencia iniciará un proceso de Producción de Gallinas", vbExclamation, "Iniciar Producción Gallinas")
                                FlatCheckBox2.Checked = True
                                FlatCheckBox2.Text = "Iniciar Producción Gallinas"
                                ' Both product paths mark the start through
                                ' iniciarProduccionPolloProductos and leave iniciarProduccion
                                ' False. They differ only in the checkbox used and the routine
                                ' called.
                                iniciarProduccionPolloProductos = True
                                iniciarProduccion = False
                                actualizarProduccion = False
                                ActualizarEntradaInicialPollito = False
                                actualizarProduccionBalanceado = False
                                actualizarProduccionProducto = False
                                actualizarProduccionDevolucion = False

                                ' As in the chick and hen branches, the loop ends after this
                                ' start.
                                IniciarProduccionGallinaProductos("Producción iniciada")
                                Exit For
                            End If
                        Else
                            ' This is the open-production check on the chicken tables for a
                            ' product transfer from a branch that does not pass the
                            ' Es_sucursalProduccion test.
                            If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "P.FECHAFIN IS NULL AND CODSUCLOTE = " & TextBox9.Tag & " AND P.CODSUCURSAL", TextBox2.Tag, EmpCodigo) > 0 Then
                                MsgBox("Existe un proceso de Producción en curso", vbInformation, "Iniciar Producción")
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
                                Exit For
                            Else
                                MsgBox("Esta Transferencia iniciará un proceso de Producción", vbExclamation, "Iniciar Producción")
                                FlatCheckBox1.Checked = True
                                FlatCheckBox1.Text = "Iniciar Producción"
                                iniciarProduccionPolloProductos = True
                                iniciarProduccion = False
                                actualizarProduccion = False
                                ActualizarEntradaInicialPollito = False
                                actualizarProduccionBalanceado = False
                                actualizarProduccionProducto = False
                                actualizarProduccionDevolucion = False

                                ' This starts the chicken products production. It shares the flag
                                ' that the hen products branch also sets.
                                IniciarProduccionPollosProductos("Producción iniciada")
                                Exit For
                            End If
                        End If
                    End If
                    'Fin Producción Pollos Faenados
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' While saving is possible, clearing FlatCheckBox1 re-enables the detail grid. Checking the
    ''' box changes nothing here.
    ''' </summary>
    Private Sub FlatCheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatCheckBox1.CheckedChanged
        If cmdGrabar.Enabled Then
            If FlatCheckBox1.Checked Then
            Else
                dgDetalle.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick one scale weighing ticket and loads its lines into the transfer detail.
    ''' The ticket key is kept in CodTicketBal.
    ''' </summary>
    Private Sub cmdImportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportar.Click
        Dim RANGOFECHA As String
        ' Importing can affect a production, so the same destination-lot requirement as the start
        ' handler applies.
        If Label23.Text.Length = 0 Then
            Mensaje("Esta transferencia podría afectar una producción. Se necesita Lote de destino", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If
        ' The scale directory is processed before the Try block, so only the lookup and loading
        ' steps below fall under its error handler.
        RecorrerDir(DirBascula)
        RANGOFECHA = ""
        Try
            ' The picker lists only tickets that have a product code, have ESTADO 0 and are dated
            ' in the current calendar year, for the company appended after the trailing
            ' "CODEMPRESA =". Dates are shown in style 103 (dd/mm/yyyy), and ticket numbers are
            ' cast to INT so they sort numerically.
            Buscar_Tabla("TRANSFERENCIABALANCEADO TB", "(SELECT DESPRODUCTO FROM PRODUCTOS WHERE CODIGOBARRA = TB.NUMPRODUCTO)", "CODTICKETBAL", "CAST(NUMTICKETBAL AS INT)", "Buscar Pesajes de Bascula", "TB.NUMPRODUCTO <> '' AND TB.ESTADO = 0 AND YEAR(FECHA) = " + CStr(Now.Year) + "  AND CODEMPRESA =", "", "", "CONVERT(VARCHAR(10),FECHA, 103)", "Fecha", "NUMBASCULA", "Nro Bascula", "NUMREMISION", "Remisión", "", "", "")
            ' A key of 0 means no ticket was chosen, so the method returns without touching
            ' CodTicketBal.
            If Campo_clave_tablas = 0 Then TextBox1.Focus() : Exit Sub
            CodTicketBal = CInt(Campo_clave_tablas)
            ' CInt drops leading zeros from the ticket number. If it holds text such as "007", the
            ' label reads "Ticket Nro: 7".
            Label16.Text = "Bascula: " & Campo2_clave & "   Ticket Nro: " & CInt(Campo_numero_tablas)
            Label16.Visible = True
            ' RANGOFECHA actually receives the ticket's NUMTICKETBAL for the chosen key, not a
            ' date range.
            RANGOFECHA = funcion.Descripcion_Tabla("NUMTICKETBAL", "TRANSFERENCIABALANCEADO", "CODTICKETBAL", CStr(CodTicketBal), EmpCodigo)
            ' The ticket number and the two extra fields returned by the picker are passed on to
            ' fill the detail.
            CargarDetalle2(RANGOFECHA, Campo1_clave, Campo2_clave)
            TextBox6.Focus()
        Catch ex As Exception
            ' On any failure the chosen ticket is forgotten and its label is hidden, so no partial
            ' selection stays visible.
            CodTicketBal = 0
            Label16.Visible = False
            MsgBox(ex.Message, vbCritical, "Ha ocurrido un error al intentar leer los archivos!")
        End Try
    End Sub

End Class
End Namespace
