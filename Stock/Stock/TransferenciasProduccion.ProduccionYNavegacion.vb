' Drives the production steps, deletion and record navigation of the product transfer form. Each
' production routine sends the transfer code in TextBox8, several control Tags, the user and
' company codes, the date, two currency amounts and the detail table detTransferencias to a
' matching SentTransferenciasProduccion call. On success it shows the caller's message, reloads
' the transfer with AsignarDataBindsBuscar and clears the seven production mode flags. On failure
' it shows a fixed message and leaves the flags as they were. Navigation moves the BindingContext
' position over dtCodigo, which VerificarDatos reloads only while CargarDatos is True, so code
' that needs a fresh list sets CargarDatos before calling VerificarDatos.
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class TransferenciasProduccion
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' m is the message shown on success. This routine passes the iniciarProduccion flag and both
    ''' CODPOLLITO and CODPOLLO. A failed call leaves every flag unchanged, so the form stays in the
    ''' same production mode.
    ''' </summary>
    Private Sub IniciarProduccionGallina(ByVal m As String)
        If SentTransferenciasProduccion.IniciarProduccionGallina(TextBox8.Text, TextBox5.Tag, UsuCodigo, EmpCodigo, TextBox2.Tag, TextBox9.Tag, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, detTransferencias, iniciarProduccion, CODPOLLITO, CODPOLLO) Then
            Mensaje(m, WinPopup1)
            AsignarDataBindsBuscar(TextBox8.Text)
            ' After the saved transfer is reloaded, all seven flags are reset so that no
            ' production mode stays set. Every success branch in this file clears the same seven
            ' flags.
            Me.iniciarProduccion = False
            Me.actualizarProduccion = False
            Me.iniciarProduccionPolloProductos = False
            Me.ActualizarEntradaInicialPollito = False
            Me.actualizarProduccionBalanceado = False
            Me.actualizarProduccionProducto = False
            Me.actualizarProduccionDevolucion = False
        Else
            Dim men As String = "Producción no actualizada"
            Mensaje(men, WinPopup1)
        End If

    End Sub

    ''' <summary>
    ''' Passes the iniciarProduccionPolloProductos flag with the same argument layout as
    ''' IniciarProduccionGallina.
    ''' </summary>
    Private Sub IniciarProduccionPollosProductos(ByVal m As String)

        If SentTransferenciasProduccion.IniciarProduccionPollosProductos(TextBox8.Text, TextBox5.Tag, UsuCodigo, EmpCodigo, TextBox2.Tag, TextBox9.Tag, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, detTransferencias, iniciarProduccionPolloProductos, CODPOLLITO, CODPOLLO) Then
            Mensaje(m, WinPopup1)
            AsignarDataBindsBuscar(TextBox8.Text)
            Me.iniciarProduccion = False
            Me.actualizarProduccion = False
            Me.iniciarProduccionPolloProductos = False
            Me.ActualizarEntradaInicialPollito = False
            Me.actualizarProduccionBalanceado = False
            Me.actualizarProduccionProducto = False
            Me.actualizarProduccionDevolucion = False
        Else
            Dim men As String = "Producción no Iniciada"
            Mensaje(men, WinPopup1)
        End If

    End Sub

    ''' <summary>
    ''' Uses the same arguments and the same iniciarProduccionPolloProductos flag as
    ''' IniciarProduccionPollosProductos. Only the SentTransferenciasProduccion method that is
    ''' called differs.
    ''' </summary>
    Private Sub IniciarProduccionGallinaProductos(ByVal m As String)

        If SentTransferenciasProduccion.IniciarProduccionGallinaProductos(TextBox8.Text, TextBox5.Tag, UsuCodigo, EmpCodigo, TextBox2.Tag, TextBox9.Tag, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, detTransferencias, iniciarProduccionPolloProductos, CODPOLLITO, CODPOLLO) Then
            Mensaje(m, WinPopup1)
            AsignarDataBindsBuscar(TextBox8.Text)
            Me.iniciarProduccion = False
            Me.actualizarProduccion = False
            Me.iniciarProduccionPolloProductos = False
            Me.ActualizarEntradaInicialPollito = False
            Me.actualizarProduccionBalanceado = False
            Me.actualizarProduccionProducto = False
            Me.actualizarProduccionDevolucion = False
        Else
            Dim men As String = "Producción no Iniciada"
            Mensaje(men, WinPopup1)
        End If

    End Sub

    ''' <summary>
    ''' Passes two flags, actualizarProduccionBalanceado and actualizarProduccionProducto. Only
    ''' CODPOLLITO is sent here, not CODPOLLO.
    ''' </summary>
    Private Sub Produccion(ByVal m As String)
        If SentTransferenciasProduccion.Produccion(TextBox8.Text, TextBox5.Tag, UsuCodigo, EmpCodigo, TextBox2.Tag, TextBox9.Tag, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, detTransferencias, actualizarProduccionBalanceado, actualizarProduccionProducto, CODPOLLITO) Then
            Mensaje(m, WinPopup1)
            AsignarDataBindsBuscar(TextBox8.Text)
            Me.iniciarProduccion = False
            Me.actualizarProduccion = False
            Me.iniciarProduccionPolloProductos = False
            Me.ActualizarEntradaInicialPollito = False
            Me.actualizarProduccionBalanceado = False
            Me.actualizarProduccionProducto = False
            Me.actualizarProduccionDevolucion = False
        Else
            Dim men As String = "Producción no actualizada"
            Mensaje(men, WinPopup1)
        End If
    End Sub

    ''' <summary>
    ''' Same as Produccion but also sends CODPOLLO, and on failure shows a message that names
    ''' Gallina.
    ''' </summary>
    Private Sub ProduccionGallina(ByVal m As String)
        If SentTransferenciasProduccion.ProduccionGallina(TextBox8.Text, TextBox5.Tag, UsuCodigo, EmpCodigo, TextBox2.Tag, TextBox9.Tag, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, detTransferencias, actualizarProduccionBalanceado, actualizarProduccionProducto, CODPOLLITO, CODPOLLO) Then
            Mensaje(m, WinPopup1)
            AsignarDataBindsBuscar(TextBox8.Text)
            Me.iniciarProduccion = False
            Me.actualizarProduccion = False
            Me.iniciarProduccionPolloProductos = False
            Me.ActualizarEntradaInicialPollito = False
            Me.actualizarProduccionBalanceado = False
            Me.actualizarProduccionProducto = False
            Me.actualizarProduccionDevolucion = False
        Else
            Dim men As String = "Producción Gallina no actualizada"
            Mensaje(men, WinPopup1)
        End If
    End Sub

    ''' <summary>
    ''' The devolucion variants send TextBox1.Tag where the other routines send TextBox2.Tag, and
    ''' TextBox9.Tag goes last. The actualizarProduccionDevolucion flag is not passed, although it
    ''' is cleared on success.
    ''' </summary>
    Private Sub ProduccionDevolucion(ByVal m As String)
        If SentTransferenciasProduccion.ProduccionDevolucion(TextBox8.Text, TextBox5.Tag, UsuCodigo, EmpCodigo, TextBox1.Tag, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, detTransferencias, actualizarProduccionBalanceado, actualizarProduccionProducto, CODPOLLITO, TextBox9.Tag) Then
            Mensaje(m, WinPopup1)
            AsignarDataBindsBuscar(TextBox8.Text)
            Me.iniciarProduccion = False
            Me.actualizarProduccion = False
            Me.iniciarProduccionPolloProductos = False
            Me.ActualizarEntradaInicialPollito = False
            Me.actualizarProduccionBalanceado = False
            Me.actualizarProduccionProducto = False
            Me.actualizarProduccionDevolucion = False
        Else
            Dim men As String = "Producción no actualizada"
            Mensaje(men, WinPopup1)
        End If
    End Sub

    ''' <summary>
    ''' Same argument order as ProduccionDevolucion, with CODPOLLO added before TextBox9.Tag.
    ''' </summary>
    Private Sub ProduccionGallinaDevolucion(ByVal m As String)
        If SentTransferenciasProduccion.ProduccionGallinaDevolucion(TextBox8.Text, TextBox5.Tag, UsuCodigo, EmpCodigo, TextBox1.Tag, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, detTransferencias, actualizarProduccionBalanceado, actualizarProduccionProducto, CODPOLLITO, CODPOLLO, TextBox9.Tag) Then
            Mensaje(m, WinPopup1)
            AsignarDataBindsBuscar(TextBox8.Text)
            Me.iniciarProduccion = False
            Me.actualizarProduccion = False
            Me.iniciarProduccionPolloProductos = False
            Me.ActualizarEntradaInicialPollito = False
            Me.actualizarProduccionBalanceado = False
            Me.actualizarProduccionProducto = False
            Me.actualizarProduccionDevolucion = False
        Else
            Dim men As String = "Producción Gallina no actualizada"
            Mensaje(men, WinPopup1)
        End If
    End Sub

    ''' <summary>
    ''' The finalizada routines send both TextBox1.Tag and TextBox2.Tag, plus TextBox10.Tag and
    ''' TextBox9.Tag at the end. Of the flags, only actualizarProduccionProducto is passed.
    ''' </summary>
    Private Sub ActualizarProduccionFinalizada(ByVal m As String)
        If SentTransferenciasProduccion.ActualizarProduccionFinalizada(TextBox8.Text, TextBox5.Tag, UsuCodigo, EmpCodigo, TextBox1.Tag, TextBox2.Tag, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, detTransferencias, actualizarProduccionProducto, CODPOLLITO, CODPOLLO, TextBox10.Tag, TextBox9.Tag) Then
            Mensaje(m, WinPopup1)
            AsignarDataBindsBuscar(TextBox8.Text)
            Me.iniciarProduccion = False
            Me.actualizarProduccion = False
            Me.iniciarProduccionPolloProductos = False
            Me.ActualizarEntradaInicialPollito = False
            Me.actualizarProduccionBalanceado = False
            Me.actualizarProduccionProducto = False
            Me.actualizarProduccionDevolucion = False
        Else
            Dim men As String = "Producción no actualizada"
            Mensaje(men, WinPopup1)
        End If

    End Sub

    ''' <summary>
    ''' Gallina counterpart of ActualizarProduccionFinalizada, with an identical argument list.
    ''' </summary>
    Private Sub ActualizarProduccionGallinaFinalizada(ByVal m As String)
        If SentTransferenciasProduccion.ActualizarProduccionGallinaFinalizada(TextBox8.Text, TextBox5.Tag, UsuCodigo, EmpCodigo, TextBox1.Tag, TextBox2.Tag, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, detTransferencias, actualizarProduccionProducto, CODPOLLITO, CODPOLLO, TextBox10.Tag, TextBox9.Tag) Then
            Mensaje(m, WinPopup1)
            AsignarDataBindsBuscar(TextBox8.Text)
            Me.iniciarProduccion = False
            Me.actualizarProduccion = False
            Me.iniciarProduccionPolloProductos = False
            Me.ActualizarEntradaInicialPollito = False
            Me.actualizarProduccionBalanceado = False
            Me.actualizarProduccionProducto = False
            Me.actualizarProduccionDevolucion = False
        Else
            Dim men As String = "Producción no actualizada"
            Mensaje(men, WinPopup1)
        End If
    End Sub

    ''' <summary>
    ''' Calls ActualizarEntradaIncialPollito, spelled as the data layer spells it, and passes the
    ''' ActualizarEntradaInicialPollito flag.
    ''' </summary>
    Private Sub ActualizarEntradaInicialPollitos(ByVal m As String)
        If SentTransferenciasProduccion.ActualizarEntradaIncialPollito(TextBox8.Text, TextBox5.Tag, UsuCodigo, EmpCodigo, TextBox1.Tag, TextBox2.Tag, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, detTransferencias, ActualizarEntradaInicialPollito, CODPOLLITO, CODPOLLO, TextBox9.Tag) Then
            Mensaje(m, WinPopup1)
            AsignarDataBindsBuscar(TextBox8.Text)
            Me.iniciarProduccion = False
            Me.actualizarProduccion = False
            Me.iniciarProduccionPolloProductos = False
            Me.ActualizarEntradaInicialPollito = False
            Me.actualizarProduccionBalanceado = False
            Me.actualizarProduccionProducto = False
            Me.actualizarProduccionDevolucion = False
        Else
            Dim men As String = "Producción no actualizada"
            Mensaje(men, WinPopup1)
        End If
    End Sub

    ''' <summary>
    ''' The Gallina version also receives the ActualizarEntradaInicialPollito flag. There is no
    ''' separate flag for it.
    ''' </summary>
    Private Sub ActualizarEntradaInicialGallina(ByVal m As String)
        If SentTransferenciasProduccion.ActualizarEntradaIncialGallina(TextBox8.Text, TextBox5.Tag, UsuCodigo, EmpCodigo, TextBox1.Tag, TextBox2.Tag, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, detTransferencias, ActualizarEntradaInicialPollito, CODPOLLITO, CODPOLLO, TextBox9.Tag) Then
            Mensaje(m, WinPopup1)
            AsignarDataBindsBuscar(TextBox8.Text)
            Me.iniciarProduccion = False
            Me.actualizarProduccion = False
            Me.iniciarProduccionPolloProductos = False
            Me.ActualizarEntradaInicialPollito = False
            Me.actualizarProduccionBalanceado = False
            Me.actualizarProduccionProducto = False
            Me.actualizarProduccionDevolucion = False
        Else
            Dim men As String = "Producción no actualizada"
            Mensaje(men, WinPopup1)
        End If
    End Sub

    ''' <summary>
    ''' Nothing changes unless the user answers Yes.
    ''' </summary>
    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Transferencia de Productos") = MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada", WinPopup1)
            Limpiar()
            HabilitarBotones()
            ' VerificarDatos reloads dtCodigo only when CargarDatos is True, so the flag has to be
            ' set first. Without it, navigation after a cancel would use the stale code list.
            CargarDatos = True
            VerificarDatos()
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Runs a chain of guards. Any guard that fails shows its reason and exits before the
    ''' confirmation prompt, and also skips the final focus call.
    ''' </summary>
    Private Sub Eliminar()
        ' An empty code is passed as "0", so EsElectronico always receives a value. The 4 is
        ' passed as it stands.
        If funcion.EsElectronico(If(TextBox8.Text.Trim.Length > 0, TextBox8.Text.Trim, "0"), 4) Then
            Mensaje("No se puede eliminar un comprobante electronico", WinPopup1)
            Exit Sub
        End If
        ' Val returns 0 for empty or non-numeric text, so a form with no loaded transfer does
        ' nothing.
        If Val(TextBox8.Text) = 0 Then Exit Sub
        ' Style 103 returns the transfer date as a dd/mm/yyyy string, and ISNULL turns a missing
        ' date into an empty string. ControlFechaCierre then decides whether the date is still
        ' open.
        Dim FechaMovimiento = funcion.Descripcion_Tabla("ISNULL(CONVERT(VARCHAR(10),FECHATRANSFERENCIA,103),'')", "TRANFERENCIA", "CODTRANSFERENCIA", Val(TextBox8.Text), EmpCodigo)
        If Not ControlFechaCierre(FechaMovimiento) Then
            Mensaje("No es posible eliminar, La fecha del Movimiento es menor a la Fecha de Cierre actual", WinPopup1)
            Exit Sub
        End If
        ' This check and the next two refuse deletion when a pollo, matadero or gallina production
        ' detail references this transfer code. A count above 0 means at least one reference
        ' exists.
        If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONPOLLO P INNER JOIN PRODUCCIONPOLLODETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "CODTRANSFERENCIA", TextBox8.Text, EmpCodigo) > 0 Then
            Mensaje("Esta transferencia no se puede eliminar porque forma parte de una Producción de Pollos", WinPopup1)
            Exit Sub
        End If
        If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONMATADERO P INNER JOIN PRODUCCIONMATADEROINGRESO PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "CODTRANSFERENCIA", TextBox8.Text, EmpCodigo) > 0 Then
            Mensaje("Esta transferencia no se puede eliminar porque forma parte de una Producción de Matadero", WinPopup1)
            Exit Sub
        End If
        If funcion.Validar_Tabla("P.CODPRODUCCION", "PRODUCCIONGALLINA P INNER JOIN PRODUCCIONGALLINADETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION", "CODTRANSFERENCIA", TextBox8.Text, EmpCodigo) > 0 Then
            Mensaje("Esta transferencia no se puede eliminar porque forma parte de una Producción de Gallos y Gallinas", WinPopup1)
            Exit Sub
        End If
        ' A positive maximum in MOVIASIENTOMOVI means an accounting entry already exists for this
        ' transfer. CLng(Val()) puts a plain number into the SQL text.
        If funcion.Maximo("CODTRANSFERENCIA", "MOVIASIENTOMOVI WHERE CODTRANSFERENCIA = " & CLng(Val(TextBox8.Text.Trim)) & " ") > 0 Then
            Mensaje("No se puede eliminar. Tiene generado el asiento correspondiente", WinPopup1)
            Exit Sub
        End If
        If MsgBox("¿Desea eliminar este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Transferencia de Productos") = MsgBoxResult.Yes Then
            Dim i As Integer, iEnvase As Long, msgEnv As String = ""
            ' Collects the NumEnvase of each envase row whose ENVASE record has no CODPRODUCTO.
            ' The lookup returns 0 for these. The result is only a warning and does not stop the
            ' deletion. For example, rows A1, A1 and B2 without products build " A1, B2,".
            For i = 0 To dtEnvase.Rows.Count - 1
                iEnvase = funcion.Validar_Tabla_Sin_Empresa("CODPRODUCTO", "ENVASE", "CODENVASE", dtEnvase.Rows(i)("CODENVASE"))
                If iEnvase = 0 Then
                    ' Every entry is written with a leading space and a trailing comma, so the
                    ' search looks for the whole entry. The test only skips names that are already listed.
                    If msgEnv.IndexOf(" " & dtEnvase.Rows(i)("NumEnvase").ToString.Trim & ",") < 0 Then msgEnv = msgEnv & " " & dtEnvase.Rows(i)("NumEnvase").ToString.Trim & ","
                End If
            Next
            ' Remove drops the trailing comma, so the example reads " A1, B2". The warning uses
            ' WinPopup2, and the deletion goes on.
            If msgEnv <> "" Then Mensaje("No se actualizará el stock de los envases:" & msgEnv.Remove(msgEnv.Length - 1) & vbNewLine & "Porque NO tienen relacionado ningun producto.", WinPopup2)

            ' On success, CargarDatos is set before VerificarDatos so that the deleted code
            ' disappears from dtCodigo. LimpiarDetalle also empties the detail grid, which
            ' Cancelar does not do.
            If SentTransferenciasProduccion.Eliminar(CODPOLLO, CODPOLLITO, TextBox8.Text, detTransferencias, TextBox1.Tag, TextBox2.Tag, TextBox9.Tag, TextBox10.Tag, UsuCodigo, EmpCodigo, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox3.Tag, TextBox6.Tag, Fecha1.FechaCadena, TextBox4.Text, TxtMoneda6.TxtMonedaBase, CodTicketBal) Then
                Mensaje("Registro eliminado correctamente", WinPopup1)
                CargarDatos = True
                Limpiar()
                LimpiarDetalle()
                VerificarDatos()
            Else
                Mensaje("El registro no se ha eliminado", WinPopup1)
            End If
        End If
        ' Reached after either answer to the prompt. Only the guard exits above skip it.
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Each navigation method resets EstadoDetalle to 0 and calls VerificarDatos before it moves
    ''' the position, so a pending reload happens first. AsignarDataBinds then loads the record at
    ''' the new position.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        ' The CurrencyManager clamps Position to the valid range, so Siguiente on the last row and
        ' Anterior on the first row stay where they are.
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        ' Count - 1 is the last index. With three codes the position becomes 2.
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' The search lists each transfer with its comprobante number, date, origin and destination
    ''' branches, and a Producción column. That column shows Si when any PRODUCCIONPOLLODETALLE row
    ''' references the transfer and No otherwise.
    ''' </summary>
    Public Sub Buscar()
        MdBuscador.Buscar_Tabla("TRANFERENCIA T INNER JOIN TIPOCOMPROBANTE TC ON T.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN SUCURSAL SO ON T.CODSUCURSAL = SO.CODSUCURSAL INNER JOIN SUCURSAL SD ON T.SUCURSALDESTINO = SD.CODSUCURSAL", "RTRIM(TC.NUMTIPOCOMPRO) + ' - ' + RTRIM(NUMTRANSFERENCIA)", "CODTRANSFERENCIA", "RTRIM(NUMTRANSFERENCIA)", "Buscar Transferencia de Productos", "T.CODEMPRESA = ", , , "CONVERT(VARCHAR(10), T.FECHATRANSFERENCIA,103)", "Fecha", "RTRIM(SO.NUMSUCURSAL) + ' ' + RTRIM(SO.DESSUCURSAL)", "Origen", "RTRIM(SD.NUMSUCURSAL) + ' ' + RTRIM(SD.DESSUCURSAL)", "Destino", "(CASE (SELECT COUNT(*) FROM PRODUCCIONPOLLODETALLE PD WHERE PD.CODTRANSFERENCIA = T.CODTRANSFERENCIA) WHEN 0 THEN 'No' ELSE 'Si' END)", "Producción")
        ' A key of 0 means nothing was chosen, and the form is left unchanged.
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox8.Text = MdBuscador.Campo_clave_tablas
            ' Here the value is passed through Val. The production routines pass the raw text
            ' instead.
            AsignarDataBindsBuscar(Val(TextBox8.Text))
            ' Setting the flag makes the next navigation call reload dtCodigo, so the list and the
            ' loaded transfer stay in step.
            CargarDatos = True
        End If
    End Sub

    ''' <summary>
    ''' Queries the database only when CargarDatos is True, then clears the flag. Repeated
    ''' navigation therefore reuses the list already loaded for the company.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            ' DsRecorrerCodigo replaces the whole table for EmpCodigo, and AsignarDataBinds
            ' rebinds the controls to the new table.
            dtCodigo = SentTransferenciasProduccion.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

End Class
End Namespace
