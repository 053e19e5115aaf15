' Reassigns a client's visible number (NUMCLIENTE) to a new value. The current client is typed, or
' picked with an asterisk-triggered search, in txtCliente. That search and the Validated handler
' store the client key in txtCliente.Tag and the client name in lblDescliente. Grabar then checks
' both numbers, rejects a new number already in use, and passes everything to
' Clientes.UpdateNumcliente. The search and the Validated handler share the Campo_*_tablas values,
' which the search fills.
Namespace Stock
Partial Public Class frmCambiarCodigoCliente

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnCambiarCodigo.Click
        Grabar()
    End Sub
    ''' <summary>
    ''' Grabar relies on txtCliente.Tag already holding the key resolved by the search or by
    ''' txtCliente_Validated.
    ''' </summary>
    Public Sub Grabar()
        If txtClienteNuevo.TextLength = 0 Then
            Mensaje("Debe cargar el codigo del cliente")
            txtClienteNuevo.Focus()
            Exit Sub
        End If
        If txtCliente.TextLength = 0 Then
            Mensaje("Debe cargar el codigo del cliente")
            txtCliente.Focus()
            Exit Sub
        End If
        ' A positive result from looking up the new number within EmpCodigo means another client
        ' already has it, so nothing is saved.
        If funcion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", txtClienteNuevo.Text, EmpCodigo) > 0 Then
            Mensaje("Este codigo pertenece a otro cliente, Verifique...")
            txtClienteNuevo.Focus()
            Exit Sub
        End If

        Dim cli As New Clientes

        ' The old number and the client name are sent along with the key, the new number, the user
        ' and the company.
        If cli.UpdateNumcliente(txtCliente.Tag, txtCliente.Text, txtClienteNuevo.Text, UsuCodigo, EmpCodigo, lblDescliente.Text) Then
            Mensaje("Cambio realizado con exito...")
            Limpiar()
        Else
            Mensaje("No se ha guardado el cambio...")

        End If
    End Sub
    ''' <summary>
    ''' Tag is reset to an empty string here, whereas txtCliente_Validated sets it to 0 when the
    ''' text is empty.
    ''' </summary>
    Public Sub Limpiar()
        txtCliente.Text = ""
        txtCliente.Tag = ""
        txtClienteNuevo.Text = ""
        lblDescliente.Text = ""
    End Sub

    Private Sub btnLimpiar_Click(sender As Object, e As EventArgs) Handles btnLimpiar.Click
        Limpiar()
    End Sub

    Private Sub frmCambiarCodigoCliente_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Limpiar()
        txtCliente.Focus()
    End Sub

    Private Sub txtCliente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCliente.KeyPress
        Dim Kascii As Short = Asc(e.KeyChar)
        ' Characters absent from StringCadena are discarded. Enter (13) moves focus on, and an
        ' asterisk (42) opens the client search.
        If InStr(StringCadena, Chr(Kascii)) = 0 Then
            Kascii = 0
        Else
            If Kascii = Keys.Enter Then
                txtClienteNuevo.Focus()
                Kascii = 0
            End If

            If Kascii = 42 Then
                Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NUMFICHA", "Nro.Ficha", "NUMCEDULA", "DNI", "RUC", "RUC", "ISNULL(CONVERT(VARCHAR, FECHANACIMIENTO, 103),'')", "Fecha de Nacimiento", "")
                ' The search leaves Campo_clave_tablas at 0 when nothing is chosen, so the current
                ' fields are kept.
                If Campo_clave_tablas <> 0 Then
                    txtCliente.Text = Campo_numero_tablas
                    txtCliente.Tag = Campo_clave_tablas
                    lblDescliente.Text = Campo_descripcion_tablas
                End If

                Kascii = 0
            End If

        End If
        ' A Kascii of 0 marks the key as consumed, so it never reaches the text box.
        If Kascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtClienteNuevo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtClienteNuevo.KeyPress
        Dim Kascii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Kascii)) = 0 Then
            Kascii = 0
        Else
            If Kascii = Keys.Enter Then
                btnCambiarCodigo.Focus()
                Kascii = 0
            End If

        End If
        If Kascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtCliente_Validated(sender As Object, e As EventArgs) Handles txtCliente.Validated
        If txtCliente.Text <> "" Then
            ' If the text still equals the number picked in the search and the Tag still holds
            ' the key set there, the lookup is skipped and that Tag is kept.
            If Campo_numero_tablas <> txtCliente.Text OrElse CStr(txtCliente.Tag) <> CStr(Campo_clave_tablas) Then

                txtCliente.Tag = funcion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", txtCliente.Text, EmpCodigo)
                ' Zero or less means no client has that number in this company, so the entry is
                ' cleared.
                If txtCliente.Tag > 0 Then
                    lblDescliente.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "NUMCLIENTE", txtCliente.Text, EmpCodigo)
                Else

                    Mensaje("Cliente no existe")
                    txtCliente.Text = ""
                    lblDescliente.Text = ""
                End If
            End If
        Else
            ' Empty text resets the key to 0 and clears the shown name.
            txtCliente.Tag = 0
            lblDescliente.Text = ""

        End If
    End Sub
End Class
End Namespace
