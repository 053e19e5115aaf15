' Lets a user pick an existing client and give it a new client number, then saves the change
' through SentClientes.Clientes.UpdateClientes. The current client's key travels in
' txtClienteActual.Tag, which the '*' search fills. The new number is typed in txtClienteNuevo, or
' picked from a thousand-wide block search that suggests unused numbers. The button runs
' Validaciones before Cambiar, so nothing is saved unless a client is resolved and the new number
' is unused. A successful save calls limpiar, which the Load handler also runs so the form starts
' empty with a zero Tag.
Namespace Stock
Partial Public Class frmCambioZona

    Private Sub btnCambiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCambiar.Click
        If Validaciones() = True Then Cambiar()

    End Sub

    Function Validaciones() As Boolean
        If txtClienteActual.Text = "" Then
            Mensaje("Ingrese el codigo del cliente a cambiar", WinPopup1) : txtClienteActual.Focus() : Return False
        ElseIf txtClienteActual.Tag = 0 Then
            txtClienteActual.Focus() : Return False
        ElseIf txtClienteNuevo.Text = "" Then
            Mensaje("Ingrese el nuevo codigo para el cliente", WinPopup1) : Return False
        End If
        ' Searches NUMCLIENTE for the typed number within the current company. A positive result
        ' is used as the CODCLIENTE of the client already holding that number, to show who it is.
        Dim Rows As Long = funcion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", txtClienteNuevo.Text, EmpCodigo)
        If Rows > 0 Then
            MessageBox.Show("Este codigo de Cliente ya se encuentra en uso por:" & vbCrLf & funcion.Descripcion_Tabla("RTRIM(RUC) + ' - ' + RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Rows, EmpCodigo) & vbCrLf & "Favor verifique...", "Validaciones", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtClienteNuevo.Focus() : Return False
        End If

        Return True
    End Function

    Sub Cambiar()
        Dim Clien As New SentClientes.Clientes
        ' The key from the Tag identifies which client to update, and the typed text becomes its
        ' new number.
        If Not Clien.UpdateClientes(txtClienteActual.Tag, txtClienteNuevo.Text) Then
            MsgBox("No se ha podido guardar el registro", MsgBoxStyle.Exclamation, "Clientes")
        Else
            Mensaje("Codigo Cambiado Correctamente", WinPopup1)
            ' Clearing happens only after success, so a failed update leaves both entries on
            ' screen for another try.
            limpiar()
        End If
    End Sub

    Sub limpiar()
        txtClienteActual.Text = ""
        ' A zero Tag makes Validaciones reject the form until a client is picked again.
        txtClienteActual.Tag = 0
        lblClienteActual.Text = ""
        txtClienteNuevo.Text = ""
    End Sub

    Private Sub txtClienteActual_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtClienteActual.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Any character missing from NumCadena is swallowed. The Enter and '*' branches below run
        ' only if NumCadena contains those characters.
        If InStr(NumCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then txtClienteNuevo.Focus()
            If KeyAscii = 42 Then
                ' '*' opens a client search. Afterwards a nonzero Campo_clave_tablas means a row
                ' was chosen, and the shared Campo_ fields hold its number, key and description.
                Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE) ", "CODCLIENTE", "NUMCLIENTE", _
                             "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", _
                             "NUMCEDULA", "CI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
                If Campo_clave_tablas <> 0 Then
                    txtClienteActual.Text = Campo_numero_tablas : txtClienteActual.Tag = Campo_clave_tablas : lblClienteActual.Text = Campo3_clave.Trim & " - " & Campo_descripcion_tablas
                End If
                ' Zeroing the key keeps the '*' itself out of the box.
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtClienteActual_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClienteActual.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(btnCambiar, txtClienteActual, lblClienteActual, "CODCLIENTE", "CLIENTES", "RTRIM(RUC) + ' - ' + RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "NUMCLIENTE", EmpCodigo), WinPopup1)
    End Sub

    Private Sub txtClienteActual_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtClienteActual.KeyDown
        ' Up and Down both jump to the other box, so focus simply alternates between the two
        ' fields.
        Select Case e.KeyCode
            Case Keys.Up
                txtClienteNuevo.Focus()
            Case Keys.Down
                txtClienteNuevo.Focus()
        End Select
    End Sub

    Private Sub txtClienteNuevo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtClienteNuevo.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtClienteActual.Focus()
            Case Keys.Down
                txtClienteActual.Focus()
        End Select
    End Sub

    Private Sub txtClienteNuevo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtClienteNuevo.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(NumCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter moves to the button and is swallowed at once, so it never reaches the '*'
            ' check.
            If KeyAscii = 13 Then btnCambiar.Focus() : KeyAscii = 0
            If KeyAscii = 42 Then
                ' Groups clients into thousand-wide blocks. For NUMCLIENTE 2345 the key is
                ' FLOOR(2345/1000)*1000 = 2000 and the description is 2000+1000-1 = 2999, and each
                ' block shows how many clients use it.
                Buscar_Tabla("CLIENTES", "FLOOR(CAST(NUMCLIENTE AS NUMERIC) / 1000) * 1000 + 1000 -1", "FLOOR(CAST(NUMCLIENTE AS NUMERIC) / 1000) * 1000", _
                             "FLOOR(CAST(NUMCLIENTE AS NUMERIC) / 1000) * 1000", "Buscar Zona", "", " FLOOR(CAST(NUMCLIENTE AS NUMERIC) / 1000)", "", "COUNT(NUMCLIENTE)", "Cantidad Utilizada", _
                             "", "", "", "", "", "", "")
                If Campo_descripcion_tablas <> "0" Then
                    txtClienteNuevo.Text = Campo_numero_tablas : txtClienteNuevo.Tag = Campo_clave_tablas
                    ' For the block in the example, Desde is 2000 and Hasta is 2999.
                    Dim Desde As Long = CLng(Campo_clave_tablas)
                    Dim Hasta As Long = CLng(Campo_descripcion_tablas)
                    ' Row numbers over spt_values produce Desde through Desde+Hasta-1, and the
                    ' outer BETWEEN trims them to Desde..Hasta. Numbers already used as NUMCLIENTE
                    ' are dropped, so the 2000 block yields its free numbers from 2000 to 2999 in
                    ' order.
                    Dim dt As DataTable = funcion.TraerDataTable("WITH NumerosCte AS (" & vbCrLf & _
                                                                   "    SELECT DISTINCT TOP " & Hasta & " " & vbCrLf & _
                                                                   "        ROW_NUMBER() OVER (ORDER BY (SELECT NULL)) + " & Desde & " - 1  AS Numero" & vbCrLf & _
                                                                   "    FROM master.dbo.spt_values" & vbCrLf & _
                                                                   ")" & vbCrLf & _
                                                                   "SELECT Numero" & vbCrLf & _
                                                                   "FROM NumerosCte" & vbCrLf & _
                                                                   "WHERE Numero NOT IN (" & vbCrLf & _
                                                                   "    SELECT CAST(NUMCLIENTE AS NUMERIC)" & vbCrLf & _
                                                                   "    FROM CLIENTES" & vbCrLf & _
                                                                   "    WHERE CAST(NUMCLIENTE AS NUMERIC) BETWEEN " & Desde & " AND " & Hasta & " " & vbCrLf & _
                                                                   ") AND NUMERO  BETWEEN " & Desde & " AND " & Hasta & " " & vbCrLf & _
                                                                   "ORDER BY Numero;")

                    If dt.Rows.Count > 0 Then
                        ' Only the first six free numbers are listed. The smallest goes into the
                        ' box and is selected, so typing replaces it.
                        Dim dtNumerosDisponibles As DataTable = (From row As DataRow In dt.AsEnumerable Take 6).CopyToDataTable
                        Dim NumerosDisponibles As String = funcion.CrearCondicionIn(dtNumerosDisponibles, "Numero", " ", 2)
                        Mensaje("Los primeros numeros disponibles del rango elegido son " & NumerosDisponibles, WinPopup1)
                        txtClienteNuevo.Text = dtNumerosDisponibles.Rows(0)("Numero")
                        txtClienteNuevo.SelectAll()
                    Else
                        ' When every number in the block is taken, the box keeps the block start
                        ' set just above.
                        Mensaje("No existen numeros disponibles en el rango seleccionado...", Nothing)
                    End If
                End If

                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub frmCambioZona_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        limpiar()
    End Sub
End Class
End Namespace
