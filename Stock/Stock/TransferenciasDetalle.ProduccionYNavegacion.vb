' Runs production, deletion, search and record-navigation actions for the transfer shown on the
' form, whose code is in TextBox8. Each production method passes the control values, the detail
' table detTransferencias, one or two mode flags and the CODPOLLITO/CODPOLLO codes to a single
' SentTransferencias call. When that call returns True, the method reloads the transfer and clears
' all seven mode flags. Eliminar runs a chain of checks before deleting. The navigation and search
' methods share dtCodigo and the CargarDatos flag, which VerificarDatos reads to decide whether to
' reload the list of transfer codes.
Imports VB = Microsoft.VisualBasic
Namespace Stock
Partial Public Class TransferenciasDetalle
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The parameter m is the success message shown when the call returns True; failure always
    ''' shows a fixed text instead. Only the iniciarProduccion flag and CODPOLLITO go to the data
    ''' layer here.
    ''' </summary>
    Private Sub IniciarProduccionPollos(ByVal m As String)
        If SentTransferencias.IniciarProduccionPollos(TextBox8.Text, _
                                        TextBox5.Tag, _
                                        UsuCodigo, _
                                        EmpCodigo, _
                                        TextBox2.Tag, _
                                        TextBox9.Tag, _
                                        Fecha1.FechaCadena, _
                                        TxtMoneda1.TxtMonedaBase, _
                                        TxtMoneda2.TxtMonedaBase, _
                                        detTransferencias, _
                                        iniciarProduccion, _
                                        CODPOLLITO) = True Then
            Mensaje(m, WinPopup1)

            ' Reloads the transfer by its code so the form shows what the data layer has just
            ' written.
            Call AsignarDataBindsBuscar(TextBox8.Text)

            ' Clears all seven mode flags, not only the one passed above, so every mode is unset
            ' after success; on failure the flags keep their current values.
            iniciarProduccion = False
            actualizarProduccion = False
            iniciarProduccionPolloProductos = False
            ActualizarEntradaInicialPollito = False
            actualizarProduccionBalanceado = False
            actualizarProduccionProducto = False
            actualizarProduccionDevolucion = False
        Else
            Mensaje("Producción no actualizada", WinPopup1)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as IniciarProduccionPollos, but it passes the iniciarProduccionPolloProductos
    ''' flag and CODPOLLO as well as CODPOLLITO. Its failure text says the production was not
    ''' started rather than not updated.
    ''' </summary>
    Private Sub IniciarProduccionPollosProductos(ByVal m As String)
        If SentTransferencias.IniciarProduccionPollosProductos(TextBox8.Text, _
                                        TextBox5.Tag, _
                                        UsuCodigo, _
                                        EmpCodigo, _
                                        TextBox2.Tag, _
                                        TextBox9.Tag, _
                                        Fecha1.FechaCadena, _
                                        TxtMoneda1.TxtMonedaBase, _
                                        TxtMoneda2.TxtMonedaBase, _
                                        detTransferencias, _
                                        iniciarProduccionPolloProductos, _
                                        CODPOLLITO, _
                                        CODPOLLO) = True Then
            Mensaje(m, WinPopup1)

            Call AsignarDataBindsBuscar(TextBox8.Text)

            iniciarProduccion = False
            actualizarProduccion = False
            iniciarProduccionPolloProductos = False
            ActualizarEntradaInicialPollito = False
            actualizarProduccionBalanceado = False
            actualizarProduccionProducto = False
            actualizarProduccionDevolucion = False
        Else
            Mensaje("Producción no Iniciada", WinPopup1)
        End If
    End Sub

    ''' <summary>
    ''' Passes two flags, actualizarProduccionBalanceado and actualizarProduccionProducto, together,
    ''' so both modes are handled by one call.
    ''' </summary>
    Private Sub Produccion(ByVal m As String)
        If SentTransferencias.Produccion(TextBox8.Text, _
                                        TextBox5.Tag, _
                                        UsuCodigo, _
                                        EmpCodigo, _
                                        TextBox2.Tag, _
                                        TextBox9.Tag, _
                                        Fecha1.FechaCadena, _
                                        TxtMoneda1.TxtMonedaBase, _
                                        TxtMoneda2.TxtMonedaBase, _
                                        detTransferencias, _
                                        actualizarProduccionBalanceado, _
                                        actualizarProduccionProducto, _
                                        CODPOLLITO) = True Then
            Mensaje(m, WinPopup1)

            Call AsignarDataBindsBuscar(TextBox8.Text)

            iniciarProduccion = False
            actualizarProduccion = False
            iniciarProduccionPolloProductos = False
            ActualizarEntradaInicialPollito = False
            actualizarProduccionBalanceado = False
            actualizarProduccionProducto = False
            actualizarProduccionDevolucion = False
        Else
            Mensaje("Producción no actualizada", WinPopup1)
        End If
    End Sub

    ''' <summary>
    ''' Unlike Produccion, this sends TextBox1.Tag instead of TextBox2.Tag and passes TextBox9.Tag
    ''' last, so argument order differs from the sibling methods and must match the
    ''' SentTransferencias signature.
    ''' </summary>
    Private Sub ProduccionDevolucion(ByVal m As String)
        If SentTransferencias.ProduccionDevolucion(TextBox8.Text, _
                                        TextBox5.Tag, _
                                        UsuCodigo, _
                                        EmpCodigo, _
                                        TextBox1.Tag, _
                                        Fecha1.FechaCadena, _
                                        TxtMoneda1.TxtMonedaBase, _
                                        TxtMoneda2.TxtMonedaBase, _
                                        detTransferencias, _
                                        actualizarProduccionBalanceado, _
                                        actualizarProduccionProducto, _
                                        CODPOLLITO, _
                                        TextBox9.Tag) = True Then
            Mensaje(m, WinPopup1)

            Call AsignarDataBindsBuscar(TextBox8.Text)

            iniciarProduccion = False
            actualizarProduccion = False
            iniciarProduccionPolloProductos = False
            ActualizarEntradaInicialPollito = False
            actualizarProduccionBalanceado = False
            actualizarProduccionProducto = False
            actualizarProduccionDevolucion = False
        Else
            Mensaje("Producción no actualizada", WinPopup1)
        End If
    End Sub

    ''' <summary>
    ''' Sends the most control values of the production calls, both TextBox1.Tag and TextBox2.Tag
    ''' plus TextBox10.Tag and TextBox9.Tag. Only the actualizarProduccionProducto flag is passed.
    ''' </summary>
    Private Sub ActualizarProduccionFinalizada(ByVal m As String)
        If SentTransferencias.ActualizarProduccionFinalizada(TextBox8.Text, _
                                        TextBox5.Tag, _
                                        UsuCodigo, _
                                        EmpCodigo, _
                                        TextBox1.Tag, _
                                        TextBox2.Tag, _
                                        Fecha1.FechaCadena, _
                                        TxtMoneda1.TxtMonedaBase, _
                                        TxtMoneda2.TxtMonedaBase, _
                                        detTransferencias, _
                                        actualizarProduccionProducto, _
                                        CODPOLLITO, _
                                        CODPOLLO, _
                                        TextBox10.Tag, _
                                        TextBox9.Tag) = True Then
            Mensaje(m, WinPopup1)

            Call AsignarDataBindsBuscar(TextBox8.Text)

            iniciarProduccion = False
            actualizarProduccion = False
            iniciarProduccionPolloProductos = False
            ActualizarEntradaInicialPollito = False
            actualizarProduccionBalanceado = False
            actualizarProduccionProducto = False
            actualizarProduccionDevolucion = False
        Else
            Mensaje("Producción no actualizada", WinPopup1)
        End If
    End Sub

    ''' <summary>
    ''' Calls SentTransferencias.ActualizarEntradaIncialPollito, whose spelling differs from this
    ''' method's name. It passes the ActualizarEntradaInicialPollito flag with both product codes.
    ''' </summary>
    Private Sub ActualizarEntradaInicialPollitos(ByVal m As String)
        If SentTransferencias.ActualizarEntradaIncialPollito(TextBox8.Text, _
                                        TextBox5.Tag, _
                                        UsuCodigo, _
                                        EmpCodigo, _
                                        TextBox1.Tag, _
                                        TextBox2.Tag, _
                                        Fecha1.FechaCadena, _
                                        TxtMoneda1.TxtMonedaBase, _
                                        TxtMoneda2.TxtMonedaBase, _
                                        detTransferencias, _
                                        ActualizarEntradaInicialPollito, _
                                        CODPOLLITO, _
                                        CODPOLLO, _
                                        TextBox9.Tag) = True Then
            Mensaje(m, WinPopup1)

            Call AsignarDataBindsBuscar(TextBox8.Text)

            iniciarProduccion = False
            actualizarProduccion = False
            iniciarProduccionPolloProductos = False
            ActualizarEntradaInicialPollito = False
            actualizarProduccionBalanceado = False
            actualizarProduccionProducto = False
            actualizarProduccionDevolucion = False
        Else
            Mensaje("Producción no actualizada", WinPopup1)
        End If
    End Sub

    ''' <summary>
    ''' Answering No leaves the form and all state untouched. Yes clears the form, restores the
    ''' buttons and re-enables TextBox4.
    ''' </summary>
    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Transferencia de Productos") = vbYes Then
            Mensaje("Operación Cancelada", WinPopup1)
            Call Limpiar()
            Call HabilitarBotones()
            Me.TextBox4.Enabled = True
            ' Must be set before VerificarDatos, which reloads dtCodigo only while this flag is
            ' True and then resets it.
            CargarDatos = True
            Call VerificarDatos()

            Me.cmdNuevo.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Deletion passes through guards in order: loaded record, closing date, chicken production
    ''' link, slaughterhouse production link, accounting entry, then electronic status. The first
    ''' guard that fails ends the attempt.
    ''' </summary>
    Private Sub Eliminar()
        ' Val returns 0 for empty or non-numeric text, so with no transfer loaded the method exits
        ' without any message.
        If Val(Me.TextBox8.Text) = 0 Then
            Exit Sub
        Else
            Dim Dato As Object
            ' Reads the transfer date as a dd/mm/yyyy string (SQL style 103), or an empty string
            ' when the date is null. ControlFechaCierre judges that string against the closing
            ' date.
            Dato = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103),'')", "TRANFERENCIA", "CODTRANSFERENCIA", Val(TextBox8.Text), EmpCodigo)
            If Not ControlFechaCierre(Dato) Then
                Mensaje("No es posible eliminar, La fecha del Movimiento es menor a la Fecha de Cierre actual", WinPopup1)
                Exit Sub
            End If
            Dim interno As Integer
            'PARA LAS TRANSFERENCIAS PRODUCCION
            Dim Existe As Long
            Dim cont As Integer
            ' A count above zero means some chicken production detail row references this transfer
            ' code, so the transfer is blocked from deletion.
            Existe = funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "CODTRANSFERENCIA", TextBox8.Text, EmpCodigo)
            If Existe > 0 Then
                Mensaje("Esta transferencia no se puede eliminar porque forma parte de una Producción de Pollos", WinPopup1)
            Else
                ' Same test against the slaughterhouse production intake rows.
                Existe = funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONMATADERO P INNER JOIN PRODUCCIONMATADEROINGRESO PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "CODTRANSFERENCIA", TextBox8.Text, EmpCodigo)
                If Existe > 0 Then
                    Mensaje("Esta transferencia no se puede eliminar porque forma parte de una Producción de Matadero", WinPopup1)
                Else
                    'VERIFICAR SI TIENE ASIENTO
                    cont = funcion.Maximo("CODTRANSFERENCIA", "MOVIASIENTOMOVI WHERE CODTRANSFERENCIA = " & CLng(Val(TextBox8.Text)) & " ")
                    ' Maximo returns the highest CODTRANSFERENCIA among accounting movement rows
                    ' filtered to this transfer. Any value above zero therefore means an entry
                    ' exists. CLng(Val(...)) puts the code into the SQL text as a number.
                    If cont > 0 Then
                        Mensaje("No se puede eliminar. Tiene generado el asiento correspondiente", WinPopup1)
                    Else
                        ' Non-electronic receipt types go through the envase check and two
                        ' confirmations. Electronic types instead require that no signed XML has
                        ' been stored yet.
                        If sentFuncion.Validar_Tabla("ISNULL(ELECTRONICO,0)", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Me.TextBox3.Tag, EmpCodigo) <> 1 Then
                            If MsgBox("¿Desea eliminar este comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Transferencia de Productos") = vbYes Then
                                Dim BXUEnvase As String = ""
                                Dim Result, i As Integer
                                ' Collects the numbers of envases whose ENVASE row has no
                                ' CODPRODUCTO, each number listed once.
                                For i = 0 To dtEnvase.Rows.Count - 1
                                    interno = funcion.Validar_Tabla_Sin_Empresa("CODPRODUCTO", "ENVASE", "CODENVASE", dtEnvase.Rows(i).Item("CODENVASE"))
                                    'Si no tiene codproducto--> sacar de bxu
                                    If interno = 0 Then
                                        ' The search includes the leading space and trailing
                                        ' comma, so only a whole number matches. A result of -1
                                        ' means the number is not listed yet.
                                        Result = BXUEnvase.IndexOf(" " & dtEnvase.Rows(i).Item("NumEnvase").ToString.Trim() & ",")
                                        If Result < 0 Then
                                            ' Example: envase rows numbered 5, 12 and 5, none
                                            ' linked to a product, give " 5, 12,"; the second 5 is
                                            ' found by IndexOf and skipped.
                                            BXUEnvase = BXUEnvase & " " & dtEnvase.Rows(i).Item("NumEnvase").ToString.Trim() & ","
                                        End If
                                    End If
                                Next
                                ' The message is only a warning; deletion still continues after
                                ' the following confirmation. Remove drops the final comma, so "
                                ' 5, 12," is shown as " 5, 12".
                                If BXUEnvase <> "" Then
                                    Mensaje("No se actualizará el stock de los envases:" & BXUEnvase.Remove(BXUEnvase.Length - 1) & vbNewLine & "Porque NO tienen relacionado ningun producto.", WinPopup1)
                                End If

                                ' Non-electronic deletions ask the same question twice, once
                                ' before the envase warning and once after. Answering No to either
                                ' ends silently.
                                If MsgBox("¿Desea eliminar este comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Transferencia de Productos") = vbYes Then
                                    ' On success CargarDatos is set before Limpiar, LimpiarDetalle
                                    ' and VerificarDatos, so the code list is reloaded without the
                                    ' deleted transfer.
                                    If SentTransferencias.Eliminar(CODPOLLO, _
                                                                   CODPOLLITO, _
                                                                   TextBox8.Text, _
                                                                   detTransferencias, _
                                                                   TextBox1.Tag, _
                                                                   TextBox2.Tag, _
                                                                   TextBox9.Tag, _
                                                                   TextBox10.Tag, _
                                                                   UsuCodigo, _
                                                                   EmpCodigo, _
                                                                   TxtMoneda1.TxtMonedaBase, _
                                                                   TxtMoneda2.TxtMonedaBase, _
                                                                   TextBox3.Tag, _
                                                                   TextBox6.Tag, _
                                                                   Fecha1.FechaCadena, _
                                                                   TextBox4.Text, _
                                                                   TxtMoneda6.TxtMonedaBase, _
                                                                   CodTicketBal) = True Then
                                        Mensaje("Registro eliminado correctamente", WinPopup1)
                                        CargarDatos = True
                                        Call Limpiar()
                                        Call LimpiarDetalle()
                                        Call VerificarDatos()
                                    Else
                                        Mensaje("El registro no se ha eliminado", WinPopup1)
                                    End If
                                End If
                            End If
                        Else
                            ' An empty XML_FIRMADO value, or a null one turned into an empty
                            ' string by ISNULL, is the only case in which an electronic receipt
                            ' may be deleted.
                            If sentFuncion.Descripcion_Tabla("ISNULL(XML_FIRMADO,'')", "TRANFERENCIA", "CODTRANSFERENCIA", Val(TextBox8.Text), EmpCodigo) = "" Then
                                If MsgBox("¿Desea eliminar este comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Transferencia de Productos") = vbYes Then
                                    If SentTransferencias.Eliminar(CODPOLLO, CODPOLLITO, TextBox8.Text, detTransferencias, TextBox1.Tag, _
                                                                   TextBox2.Tag, _
                                                                   TextBox9.Tag, _
                                                                   TextBox10.Tag, _
                                                                   UsuCodigo, _
                                                                   EmpCodigo, _
                                                                   TxtMoneda1.TxtMonedaBase, _
                                                                   TxtMoneda2.TxtMonedaBase, _
                                                                   TextBox3.Tag, _
                                                                   TextBox6.Tag, _
                                                                   Fecha1.FechaCadena, _
                                                                   TextBox4.Text, _
                                                                   TxtMoneda6.TxtMonedaBase, CodTicketBal) = True Then
                                        Mensaje("Registro eliminado correctamente", WinPopup1)
                                        CargarDatos = True
                                        Call Limpiar()
                                        Call LimpiarDetalle()
                                        Call VerificarDatos()
                                    Else
                                        Mensaje("El registro no se ha eliminado", WinPopup1)
                                    End If
                                Else
                                    ' Exit Sub here and below skips moving focus to cmdNuevo,
                                    ' unlike the other outcomes.
                                    Mensaje("Eliminacion Cancelada", WinPopup1)
                                    Exit Sub
                                End If
                            Else
                                Mensaje("Este comprobante no puede ser eliminado", WinPopup1)
                                Exit Sub
                            End If

                        End If
                        ' Reached after every non-electronic outcome and after an electronic
                        ' deletion attempt, whether it succeeded or not.
                        Me.cmdNuevo.Focus()
                    End If
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Each navigation method sets EstadoDetalle to 0 and calls VerificarDatos before moving, so
    ''' the position applies to a freshly reloaded dtCodigo when CargarDatos was set.
    ''' AsignarDataBinds then shows the row at the new position.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0
        Call VerificarDatos()
        Me.BindingContext(dtCodigo).Position() = 0
        Call AsignarDataBinds()
    End Sub

    Public Sub Siguiente()
        EstadoDetalle = 0
        Call VerificarDatos()
        ' The CurrencyManager behind BindingContext keeps Position inside the list, so Siguiente
        ' on the last row stays there. Likewise Anterior on the first row stays on it.
        Me.BindingContext(dtCodigo).Position() += 1
        Call AsignarDataBinds()
    End Sub

    Public Sub Anterior()
        EstadoDetalle = 0
        Call VerificarDatos()
        Me.BindingContext(dtCodigo).Position() -= 1
        Call AsignarDataBinds()
    End Sub

    Public Sub Ultimo()
        EstadoDetalle = 0
        Call VerificarDatos()
        ' Count - 1 is the index of the last row; with three codes the position becomes 2.
        Me.BindingContext(dtCodigo).Position() = Me.BindingContext(dtCodigo).Count - 1
        Call AsignarDataBinds()
    End Sub

    Public Sub Buscar()
        ' Opens the search dialog over transfers joined with receipt type and origin and
        ' destination branches. The extra columns show date, origin, destination, and "Si" under
        ' Producción when any chicken production detail references the transfer.
        Call MdBuscador.Buscar_Tabla("TRANFERENCIA T INNER JOIN TIPOCOMPROBANTE TC ON T.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN SUCURSAL SO ON T.CODSUCURSAL = SO.CODSUCURSAL INNER JOIN SUCURSAL SD ON T.SUCURSALDESTINO = SD.CODSUCURSAL",
                                     "RTRIM(TC.NUMTIPOCOMPRO) + ' - ' + RTRIM(NUMTRANSFERENCIA)", "CODTRANSFERENCIA", "RTRIM(NUMTRANSFERENCIA)",
                                     "Buscar Transferencia de Productos",
                                     "T.CODEMPRESA = ",
                                     "", "", "CONVERT(VARCHAR(10), T.FECHATRANSFERENCIA,103)", "Fecha", "RTRIM(SO.NUMSUCURSAL) + ' ' + RTRIM(SO.DESSUCURSAL)", "Origen", "RTRIM(SD.NUMSUCURSAL) + ' ' + RTRIM(SD.DESSUCURSAL)", "Destino", "(CASE (SELECT COUNT(*) FROM PRODUCCIONPOLLODETALLE PD WHERE PD.CODTRANSFERENCIA = T.CODTRANSFERENCIA) WHEN 0 THEN 'No' ELSE 'Si' END)", "Producción", "", "", 0, "100")
        ' A key of 0 means no transfer was chosen, and the form is left as it was.
        If Not MdBuscador.Campo_clave_tablas = 0 Then
            TextBox8.Text = MdBuscador.Campo_clave_tablas
            ' Passes the code through Val here, while the production methods pass TextBox8.Text as
            ' text.
            Call AsignarDataBindsBuscar(Val(TextBox8.Text))
            ' Set after loading the found transfer, so the next VerificarDatos call, for example
            ' from navigation, reloads the code list.
            CargarDatos = True
        End If
    End Sub

    Public Sub VerificarDatos()
        ' Reloads only when asked, then clears the flag. Repeated navigation therefore queries the
        ' data layer just once until something sets CargarDatos again.
        If CargarDatos Then
            ' Empties the current table before dtCodigo is pointed at the newly returned one.
            dtCodigo.Rows.Clear()
            dtCodigo = SentTransferencias.DsRecorrerCodigo(EmpCodigo)
            Call AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

End Class
End Namespace
