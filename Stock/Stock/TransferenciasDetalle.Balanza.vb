' Handles the lot, driver, vehicle and seal fields of the transfer detail form, and looks up the
' stamp number for the chosen voucher type. The lot boxes TextBox9 and TextBox10 are checked
' against SUCURSAL rows of TIPO 2 and against PRODUCCIONPOLLO end dates. A failed check sets the
' four shared production flags to False. Driver and vehicle boxes turn a typed name or plate into
' a code kept in Tag, and '*' opens a search dialog whose choice comes back through
' Campo_clave_tablas and related shared fields. Plate and seal values are copied into the shared
' datosBalanza object by cargarDatosBalanza, shown read-only by mostrarDatosBalanza and dropped by
' limpiarDatosBalanza, so taking a new copy needs a clear first.
Option Strict Off
Option Explicit On
Imports SentTransferencias

Namespace Stock
Partial Public Class TransferenciasDetalle
    Inherits System.Windows.Forms.Form

#Region "balanceado"

#End Region

#Region "Aves"
#End Region

#Region "Eventos TextBox"

    ''' <summary>
    ''' Validates the lot in TextBox9 in three stages. The generic code lookup fills Tag and
    ''' Label23, then the row must have TIPO 2, then the lot must not belong to a PRODUCCIONPOLLO
    ''' row for TextBox2's branch whose end date is later than the date in Fecha1.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox9, Label23, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        If TextBox9.Text.Trim <> "" Then
            Dim sOperacion As String = Principal.funcion.Descripcion_Tabla("TIPO", "SUCURSAL", "CODSUCURSAL", TextBox9.Tag, EmpCodigo)
            ' With Option Strict Off the string result is compared numerically with 2. Any other
            ' type clears the text, Tag and label, but execution goes on, so the later checks run
            ' with an empty text and Tag 0.
            If sOperacion <> 2 Then
                Mensaje("Codigo no Válido", WinPopup1)
                TextBox9.Text = ""
                TextBox9.Tag = 0
                Label23.Text = ""
                TextBox9.Focus()
            End If
            ' Only one of the two lot boxes may hold a value. When TextBox10 is already filled,
            ' the method stops here before the production check and keeps the current text.
            If TextBox10.Text.Trim <> "" Then
                If TextBox9.Text.Trim <> "" Then
                    Mensaje("El origen ya Tiene lote. Verifique!", WinPopup1)
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If
            ' The key-column argument carries an extra AND condition, so the end date is read for
            ' this lot together with the branch in TextBox2.Tag, not by lot alone.
            fechaFin = Principal.funcion.Descripcion_Tabla("FECHAFIN", "PRODUCCIONPOLLO", "CODSUCLOTE = " & TextBox9.Tag & " AND CODSUCURSAL",
                                                           TextBox2.Tag, EmpCodigo)
            ' A result of "0" counts as no end date and lets the transfer through. Otherwise both
            ' values go through CDate, so fechaFin and Fecha1.Text must be text that parses as a
            ' date.
            If fechaFin <> "0" Then
                ' Only an end date strictly after the date in Fecha1 blocks the lot. An end date
                ' on or before it falls into the empty Else branch and is accepted.
                If CDate(fechaFin) > CDate(Fecha1.Text) Then
                    Mensaje("La sucursal pertenece a una Producción Finalizada, verifique!", WinPopup1)
                    ' All four flags are cleared together, and focus goes back to the branch box
                    ' TextBox2 rather than to the lot box.
                    iniciarProduccion = False
                    actualizarProduccion = False
                    actualizarProduccionBalanceado = False
                    actualizarProduccionProducto = False
                    TextBox2.Focus()

                Else
                    'permite modificar
                End If
            Else
                'permite tranferir
            End If

        Else

        End If

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox1.Focus()
            Case Keys.Down : TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter (13) jumps to TextBox2. '*' (42) opens the lot search, limited to SUCURSAL rows with
    ''' TIPO 2 for the company, and is marked handled so the asterisk is never typed into the box.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles TextBox10.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Lote", "TIPO = 2 AND CODEMPRESA=", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            ' A returned key of "0" is treated as no selection, so the box keeps its previous lot,
            ' text and label.
            If Not Campo_clave_tablas = "0" Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label25.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    ''' <summary>
    ''' Works like TextBox9_Validated for TextBox10, but the production check uses TextBox1's branch
    ''' and also reads the stock of product CODPOLLO held for this lot.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox10, Label25, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        If TextBox10.Text.Trim <> "" Then
            Dim sOperacion As String = Principal.funcion.Descripcion_Tabla("TIPO", "SUCURSAL", "CODSUCURSAL", TextBox10.Tag, EmpCodigo)
            ' A row whose TIPO is not 2 clears the box, Tag and label. The production lookups
            ' below still run afterwards with Tag 0.
            If sOperacion <> 2 Then
                Mensaje("Codigo no Válido", WinPopup1)
                TextBox10.Text = ""
                TextBox10.Tag = 0
                Label25.Text = ""
                TextBox10.Focus()
            End If
        End If
        ' Unlike the TextBox9 check, these lookups sit outside the non-empty test, so they run
        ' even when the box is blank, using whatever Tag holds.
        fechaFin = Principal.funcion.Descripcion_Tabla("FECHAFIN", "PRODUCCIONPOLLO", "CODSUCLOTE = " & TextBox10.Tag & " AND CODSUCURSAL",
                                                       TextBox1.Tag, EmpCodigo)
        cantPOLLOSaTransferir = Principal.funcion.Validar_Tabla_Especial("CANTIDAD", "PRODUCTOSUCURSAL",
                                                            "CODSUCLOTE = " & TextBox10.Tag & " AND CODPRODUCTO =" & CODPOLLO & " AND CODSUCURSAL",
                                                            TextBox1.Tag)
        ' Blocking needs both a finished production and zero stock. A finished lot with 150 units
        ' left in PRODUCTOSUCURSAL passes, and a finished lot with 0 units is rejected. A "0" end
        ' date passes whatever the stock. No date comparison is made here, and And evaluates both
        ' sides.
        If fechaFin <> "0" And cantPOLLOSaTransferir = 0 Then
            Mensaje("La sucursal pertenece a una Producción Finalizada, verifique!", WinPopup1)
            iniciarProduccion = False
            actualizarProduccion = False
            actualizarProduccionBalanceado = False
            actualizarProduccionProducto = False
            TextBox10.Focus()
        Else
            'permite tranferir
        End If
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    Private Sub TxtMoneda8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda8.TextChanged

    End Sub

    Private Sub Volcar1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar1.Click

    End Sub

    Private Sub TextBox4_TabStopChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TabStopChanged

    End Sub

    Private Sub TxtMoneda33_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda33.TextChanged

    End Sub

    Private Sub TextBox6_StyleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.StyleChanged

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TxtMoneda34_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda34.TextChanged

    End Sub

    Private Sub TextBox14_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged

    End Sub

    ''' <summary>
    ''' Resolves a driver typed by name. On a DESCHOFER match the code goes into Tag, the text is
    ''' replaced by the stored name, and TextBox12 gets NUMCEDULA. Validar_Tabla runs twice for the
    ''' same match.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        If funcion.Validar_Tabla("CODCHOFER", "CHOFERES", "DESCHOFER", TextBox11.Text.Trim, EmpCodigo) > 0 Then
            TextBox11.Tag = funcion.Validar_Tabla("CODCHOFER", "CHOFERES", "DESCHOFER", TextBox11.Text.Trim, EmpCodigo)
            TextBox11.Text = funcion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", TextBox11.Tag, EmpCodigo)
            TextBox12.Text = funcion.Descripcion_Tabla("NUMCEDULA", "CHOFERES", "CODCHOFER", TextBox11.Tag, EmpCodigo)
        Else
            ' An unknown driver is rejected only when TextBox3 holds voucher number "315" or "75".
            ' For any other type the typed text stays and Tag keeps its earlier value.
            If TextBox3.Text.Trim = "315" Or TextBox3.Text.Trim = "75" Then
                Mensaje("Verifique los datos del CHOFER", WinPopup1)
                TextBox11.Text = ""
                TextBox12.Text = ""
                TextBox11.Focus()
            Else
                'PERMITIO CONTINUAR
            End If
        End If

    End Sub

    ''' <summary>
    ''' Resolves a plate. The vehicle code goes into TextBox14.Tag, and the driver linked to that
    ''' vehicle in VEHICULOS fills TextBox11, its Tag and TextBox12, replacing any driver picked
    ''' before.
    ''' </summary>
    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        If funcion.Validar_Tabla("CODVEHICULO", "VEHICULOS", "CHAPANRO", TextBox14.Text.Trim, EmpCodigo) > 0 Then
            TextBox14.Tag = funcion.Validar_Tabla("CODVEHICULO", "VEHICULOS", "CHAPANRO", TextBox14.Text.Trim, EmpCodigo)
            TextBox11.Tag = funcion.Validar_Tabla("CODCHOFER", "VEHICULOS", "CODVEHICULO", TextBox14.Tag, EmpCodigo)
            TextBox11.Text = funcion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", TextBox11.Tag, EmpCodigo)
            TextBox12.Text = funcion.Descripcion_Tabla("NUMCEDULA", "CHOFERES", "CODCHOFER", TextBox11.Tag, EmpCodigo)
        Else
            ' An unknown plate always wipes the vehicle and driver fields and both Tags. Focus is
            ' forced back only for voucher "315"; with "75" the user may move on, unlike the
            ' driver check.
            TextBox14.Tag = 0
            TextBox11.Tag = 0
            TextBox11.Text = ""
            TextBox12.Text = ""
            TextBox14.Text = ""
            If TextBox3.Text = "315" Then
                TextBox14.Focus()
            Else
                'PERMITIO CONTINUAR
            End If
        End If

    End Sub

    ''' <summary>
    ''' Enter moves to TextBox6. '*' opens the driver search with NUMCEDULA as an extra "Cedula"
    ''' column; the chosen ID comes back in Campo1_clave, and an empty ID is shown as "Vacio".
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles TextBox11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox6.Focus()
        End If
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 42 Then
                Buscar_Tabla("CHOFERES", "DESCHOFER", "CODCHOFER", "NUMCHOFER", "Buscar Chofer", "", "", "", "isnull(NUMCEDULA,'')", "Cedula", "", "", "", "", "", "", "", "", 0, "100")
                If Not Campo_clave_tablas = 0 Then
                    TextBox11.Tag = Campo_clave_tablas
                    TextBox11.Text = Campo_descripcion_tablas
                    TextBox12.Text = Campo1_clave
                    If TextBox12.Text = "" Then
                        TextBox12.Text = "Vacio"
                    End If
                End If
                ' Focus moves to TextBox6 even when the search returns no selection.
                TextBox6.Focus()
            End If
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Enter resolves the plate at once, using the same lookups as TextBox14_Validated. For voucher
    ''' "315" or "75", an unknown plate clears the fields and exits with focus kept here; otherwise
    ''' focus moves on to the driver box.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles TextBox14.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            If funcion.Validar_Tabla("CODVEHICULO", "VEHICULOS", "CHAPANRO", TextBox14.Text, EmpCodigo) > 0 Then
                TextBox14.Tag = funcion.Validar_Tabla("CODVEHICULO", "VEHICULOS", "CHAPANRO", TextBox14.Text, EmpCodigo)
                TextBox11.Tag = funcion.Validar_Tabla("CODCHOFER", "VEHICULOS", "CODVEHICULO", TextBox14.Tag, EmpCodigo)
                TextBox11.Text = funcion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", TextBox11.Tag, EmpCodigo)
                TextBox12.Text = funcion.Descripcion_Tabla("NUMCEDULA", "CHOFERES", "CODCHOFER", TextBox11.Tag, EmpCodigo)
            Else
                If TextBox3.Text.Trim = "315" Or TextBox3.Text.Trim = "75" Then
                    Mensaje("Verifique los datos del VEHICULO", WinPopup1)
                    TextBox11.Text = ""
                    TextBox12.Text = ""
                    TextBox14.Text = ""
                    TextBox14.Focus()

                    Exit Sub
                Else
                    'permitio continuar
                End If
            End If
            TextBox11.Focus()
        End If
        ' A character not found in StringCadena sets KeyAscii to 0, and the last check turns that
        ' into e.Handled, so the character never reaches the box.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 42 Then
            ' The search joins VEHICULOS to CHOFERES so each plate is listed with its driver name.
            ' Only the plate and vehicle code are copied back; the driver fields are filled by
            ' TextBox14_Validated when focus leaves the box.
            Buscar_Tabla("VEHICULOS V INNER JOIN CHOFERES C ON V.CODCHOFER = C.CODCHOFER", "V.CHAPANRO", "V.CODVEHICULO", "C.CODCHOFER", "Buscar Vehiculos",
                         "V.CODEMPRESA = ", "", "", "C.DESCHOFER", "Chofer", "", "", "", "", "", "", "", "", 0, "100")
            If Not Campo_clave_tablas = 0 Then
                TextBox14.Tag = Campo_clave_tablas
                TextBox14.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

#End Region


    ''' <summary>
    ''' Creates the datosBalanza copy only when none exists. Later edits to the boxes are not picked
    ''' up until limpiarDatosBalanza sets it back to Nothing. Plate and seals are trimmed, while
    ''' driver name and ID are copied as shown.
    ''' </summary>
    Private Sub cargarDatosBalanza()
        If datosBalanza Is Nothing Then
            datosBalanza = New DatosBalanza("00")
            datosBalanza.chapaVehiculo = TextBox14.Text.Trim
            datosBalanza.desChofer = TextBox11.Text
            datosBalanza.ciChofer = TextBox12.Text
            ' This index mapping must match mostrarDatosBalanza exactly: indexes 0 to 5 for top
            ' seals, 0 to 7 for side seals and 0 to 1 for extra seals. Box order does not follow
            ' box numbers; for example, index 4 is TextBox24 and index 5 is TextBox23.
            datosBalanza.precintasArriba(0) = TextBox15.Text.Trim
            datosBalanza.precintasArriba(1) = TextBox16.Text.Trim
            datosBalanza.precintasArriba(2) = TextBox17.Text.Trim
            datosBalanza.precintasArriba(3) = TextBox18.Text.Trim
            datosBalanza.precintasArriba(4) = TextBox24.Text.Trim
            datosBalanza.precintasArriba(5) = TextBox23.Text.Trim
            datosBalanza.precintasLaterales(0) = TextBox22.Text.Trim
            datosBalanza.precintasLaterales(1) = TextBox21.Text.Trim
            datosBalanza.precintasLaterales(2) = TextBox28.Text.Trim
            datosBalanza.precintasLaterales(3) = TextBox27.Text.Trim
            datosBalanza.precintasLaterales(4) = TextBox26.Text.Trim
            datosBalanza.precintasLaterales(5) = TextBox25.Text.Trim
            datosBalanza.precintasLaterales(6) = TextBox32.Text.Trim
            datosBalanza.precintasLaterales(7) = TextBox31.Text.Trim
            datosBalanza.precintasAux(0) = TextBox30.Text.Trim
            datosBalanza.precintasAux(1) = TextBox29.Text.Trim
        End If
    End Sub

    ''' <summary>
    ''' Writes the stored copy back into the boxes and makes the plate and seal boxes read-only,
    ''' while the driver name and ID boxes stay editable. Nothing happens while datosBalanza is
    ''' Nothing.
    ''' </summary>
    Private Sub mostrarDatosBalanza()
        If datosBalanza IsNot Nothing Then
            TextBox11.Text = datosBalanza.desChofer
            TextBox12.Text = datosBalanza.ciChofer
            TextBox14.Text = datosBalanza.chapaVehiculo
            TextBox15.Text = datosBalanza.precintasArriba(0)
            TextBox16.Text = datosBalanza.precintasArriba(1)
            TextBox17.Text = datosBalanza.precintasArriba(2)
            TextBox18.Text = datosBalanza.precintasArriba(3)
            TextBox24.Text = datosBalanza.precintasArriba(4)
            TextBox23.Text = datosBalanza.precintasArriba(5)
            TextBox22.Text = datosBalanza.precintasLaterales(0)
            TextBox21.Text = datosBalanza.precintasLaterales(1)
            TextBox28.Text = datosBalanza.precintasLaterales(2)
            TextBox27.Text = datosBalanza.precintasLaterales(3)
            TextBox26.Text = datosBalanza.precintasLaterales(4)
            TextBox25.Text = datosBalanza.precintasLaterales(5)
            TextBox32.Text = datosBalanza.precintasLaterales(6)
            TextBox31.Text = datosBalanza.precintasLaterales(7)
            TextBox30.Text = datosBalanza.precintasAux(0)
            TextBox29.Text = datosBalanza.precintasAux(1)
            TextBox14.ReadOnly = True
            TextBox15.ReadOnly = True
            TextBox16.ReadOnly = True
            TextBox17.ReadOnly = True
            TextBox18.ReadOnly = True
            TextBox24.ReadOnly = True
            TextBox23.ReadOnly = True
            TextBox22.ReadOnly = True
            TextBox21.ReadOnly = True
            TextBox28.ReadOnly = True
            TextBox27.ReadOnly = True
            TextBox26.ReadOnly = True
            TextBox25.ReadOnly = True
            TextBox32.ReadOnly = True
            TextBox31.ReadOnly = True
            TextBox30.ReadOnly = True
            TextBox29.ReadOnly = True
        End If
    End Sub

    ''' <summary>
    ''' Drops the stored copy and empties every box it covers. The ReadOnly settings made by
    ''' mostrarDatosBalanza are left as they are.
    ''' </summary>
    Private Sub limpiarDatosBalanza()
        datosBalanza = Nothing
        TextBox11.Clear()
        TextBox12.Clear()
        TextBox14.Clear()
        TextBox15.Clear()
        TextBox16.Clear()
        TextBox17.Clear()
        TextBox18.Clear()
        TextBox24.Clear()
        TextBox23.Clear()
        TextBox22.Clear()
        TextBox21.Clear()
        TextBox28.Clear()
        TextBox27.Clear()
        TextBox26.Clear()
        TextBox25.Clear()
        TextBox32.Clear()
        TextBox31.Clear()
        TextBox30.Clear()
        TextBox29.Clear()
    End Sub

#Region "TIMBRADO"

    ''' <summary>
    ''' Fills TextBox20 with NROTIMBRADO from DETPC only for the voucher types whose NUMTIPOCOMPRO
    ''' is "75" or "315". Every other type leaves the box blank.
    ''' </summary>
    Private Sub cargarTimbrado()
        If TextBox3.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "75", EmpCodigo) Then
            ' usarDestino chooses between the DETPC row of the destination branch and the row of
            ' this form's own branch. The row is also matched on voucher code and, through the
            ' trailing " AND IP" key column, on IpMaquina.
            If usarDestino Then
                TextBox20.Text = Principal.funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC",
                                                                     "CODSUCURSAL = " & codSucursalPerteneceDestino & " AND CODCOMPROBANTE = " & TextBox3.Tag &
                                                                     " AND IP" & "", IpMaquina,
                                                                     EmpCodigo)
                ' A "0" result is shown as an empty box rather than as a stamp number.
                If TextBox20.Text = "0" Then
                    TextBox20.Text = ""
                End If
            Else
                TextBox20.Text = Principal.funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC",
                                                                     "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag &
                                                                     " AND IP" & "", IpMaquina,
                                                                     EmpCodigo)
                If TextBox20.Text = "0" Then
                    TextBox20.Text = ""
                End If
            End If
        Else
            ' Reached only when the type is not "75", so the voucher code table is queried a
            ' second time, this time for "315".
            If TextBox3.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "315", EmpCodigo) Then
                If usarDestino Then
                    TextBox20.Text = Principal.funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC",
                                                                         "CODSUCURSAL = " & codSucursalPerteneceDestino & " AND CODCOMPROBANTE = " & TextBox3.Tag &
                                                                         " AND IP" & "", IpMaquina,
                                                                         EmpCodigo)
                    If TextBox20.Text = "0" Then
                        TextBox20.Text = ""
                    End If
                Else
                    TextBox20.Text = Principal.funcion.Descripcion_Tabla("NROTIMBRADO", "DETPC",
                                                                         "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag &
                                                                         " AND IP" & "", IpMaquina,
                                                                         EmpCodigo)
                    If TextBox20.Text = "0" Then
                        TextBox20.Text = ""
                    End If
                End If

            Else
                TextBox20.Text = ""
            End If
        End If

    End Sub

#End Region


    Private Sub Label5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub


    Private Sub TextBox1_SystemColorsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.SystemColorsChanged

    End Sub

    ''' <summary>
    ''' Resending is allowed only when the voucher type in TextBox3.Tag has ELECTRONICO equal to 1,
    ''' and the document number in TextBox8 is then passed to reenviartransf. Any other value only
    ''' shows a message pointing to the voucher range settings.
    ''' </summary>
    Private Sub btn_ReenvioVenta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ReenvioVenta.Click
        Dim validar As Short
        validar = sentFuncion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo)
        If validar = 1 Then
            reenviartransf(TextBox8.Text)
        Else
            Mensaje("No corresponde a un comprobante Electronico" + vbCrLf + "Verifique en RANGO COMPROBANTE ", WinPopup1)
            Exit Sub
        End If
    End Sub

    Private Sub Label25_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label25.Click

    End Sub

    Private Sub TxtMoneda28_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda28.TextChanged

    End Sub

    Private Sub TxtMoneda7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

End Class
End Namespace
