' Moves the clients of one seller to another. The user picks an origin and a destination seller by
' typing a code or pressing * to open a lookup, and each box is validated on leaving. After a
' confirmation dialog, the transfer is handed to the Clientes object. The seller keys live in each
' box's Tag, which Limpiar resets to an empty string, so Val reads 0 and processing stays blocked
' until both sellers are chosen again.
Imports SentClientes
Namespace Stock
Partial Public Class TraspasoDeClientes
    ''' <summary>
    ''' One Clientes instance is reused for every transfer made while the form is open.
    ''' </summary>
    Private sentCliente As New Clientes

    Private Sub TraspasoDeClientes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
    End Sub

    Private Sub txtDestino_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDestino.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        ' Characters not in StringCadena are dropped by setting tecla to 0, which marks the key as
        ' handled below.
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If (tecla = 13) Then
                btnProcesar.Focus()
            End If
            If (tecla = 42) Then
                ' After the lookup, a nonzero Campo_clave_tablas counts as a choice: its key goes
                ' to Tag, its number to the box and its description to the label. The * itself is
                ' never typed.
                Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    txtDestino.Tag = Campo_clave_tablas
                    txtDestino.Text = (Campo_numero_tablas)
                    lblDestino.Text = (Campo_descripcion_tablas)
                End If
                tecla = 0
            End If

        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtOrigen_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOrigen.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If (tecla = 13) Then
                ' Enter moves from origin to destination, and from destination to the process
                ' button.
                txtDestino.Focus()
            End If
            If (tecla = 42) Then
                Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    txtOrigen.Tag = Campo_clave_tablas
                    txtOrigen.Text = (Campo_numero_tablas)
                    lblOrigen.Text = (Campo_descripcion_tablas)
                End If
                tecla = 0
            End If

        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Limpiar()
        lblOrigen.Text = ""
        txtOrigen.Text = ""
        txtOrigen.Tag = ""
        lblDestino.Text = ""
        txtDestino.Text = ""
        txtDestino.Tag = ""
        txtOrigen.Focus()
    End Sub

    Private Sub btnProcesar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProcesar.Click
        ' Both sellers must be set and must differ; for example, origin 3 with destination 3 does
        ' nothing, not even show the confirmation.
        If Val(txtOrigen.Tag) <> 0 And Val(txtDestino.Tag) <> 0 And Val(txtOrigen.Tag) <> Val(txtDestino.Tag) Then
            Dim objFrmMensaje As New frmMensaje
            objFrmMensaje.lblMensaje.Text = "¿Seguro que desea traspasar los clientes de este vendedor?"
            objFrmMensaje.ShowDialog()
            If (objFrmMensaje.DialogResult = Windows.Forms.DialogResult.Yes) Then
                ProcesarTraspaso()
                Mensaje("Traspaso finalizado..", Nothing)
                Limpiar()
            End If
            ' The dialog is disposed whether or not the user confirmed.
            objFrmMensaje.Dispose()
        End If
    End Sub

    Private Sub ProcesarTraspaso()
        ' Passes the origin and destination keys together with the current user and company codes.
        sentCliente.TraspasarPorVendedores(CLng(txtOrigen.Tag), CLng(txtDestino.Tag), UsuCodigo, EmpCodigo)
    End Sub

    Private Sub txtOrigen_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOrigen.Validated
        ' The returned text is shown through Mensaje, and the arguments name the same seller table
        ' and columns as the * search.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(btnProcesar, txtOrigen, lblOrigen, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo), Nothing)
    End Sub

    Private Sub txtDestino_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDestino.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(btnProcesar, txtDestino, lblDestino, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo), Nothing)
    End Sub

    Private Sub TraspasoDeClientes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If Asc(e.KeyChar) = Keys.Escape Then
            Me.Close()
        End If
    End Sub
End Class
End Namespace
