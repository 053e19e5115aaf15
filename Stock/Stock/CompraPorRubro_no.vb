' Runs a purchase-entry form driven by the Enter key. On load every box and option is emptied and
' focus goes to the supplier number. Each Enter then moves focus along a fixed chain: supplier,
' voucher type, voucher number, date, category, zone, the six option buttons, the cash amounts,
' the cheque number and the cheque amounts. The code boxes (supplier, voucher type, category,
' zone) open a Buscar_Tabla lookup when left blank or "0". They then read the shared
' Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas values, so the lookup must
' set these before returning. The visibility of pEfectivo and of single boxes picks the next stop,
' and the last box only shows a message.
Namespace Stock
Partial Public Class CompraPorRubro_no

    Private Sub CompraPorRubro_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Clearing on load ensures the Enter chain starts from an empty form with focus on its
        ' first box.
        LimpiarTodo()
    End Sub

    ''' <summary>
    ''' Empties every text box and unchecks every option button, so none of the six options is
    ''' selected afterwards. Focus then goes to the supplier number, where the Enter chain begins.
    ''' </summary>
    Private Sub LimpiarTodo()
        Me.txtNumProveedor.Text = ""
        Me.txtDesproveedor.Text = ""
        Me.txtRucProveedor.Text = ""
        Me.txtNumComprobante.Text = ""
        Me.txtDescomprobante.Text = ""
        Me.txtNroComprobante.Text = ""
        Me.txtFecha.Text = ""
        Me.txtNumRubro.Text = ""
        Me.txtDesrubro.Text = ""
        Me.txtNumZona.Text = ""
        Me.txtDeszona.Text = ""
        Me.rdbExentas.Checked = False
        Me.rdbDesglozado.Checked = False
        Me.rdbIncluido.Checked = False
        Me.rdbEfectivo.Checked = False
        Me.rdbCheques.Checked = False
        Me.rdbAmbos.Checked = False
        Me.txtEfeExenta.Text = ""
        Me.txtEfeGravada5.Text = ""
        Me.txtEfeIVA5.Text = ""
        Me.txtEfeGravada10.Text = ""
        Me.txtEfeIVA10.Text = ""
        Me.txtNroCheque.Text = ""
        Me.txtCheExenta.Text = ""
        Me.txtCheGravada5.Text = ""
        Me.txtCheIVA5.Text = ""
        Me.txtCheGravada10.Text = ""
        Me.txtCheIVA10.Text = ""
        Me.txtNumProveedor.Focus()
    End Sub

    Private Sub txtNumProveedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumProveedor.KeyPress
        ' Asc gives the character code of the key, and 13 is Enter. Every other key falls through
        ' and is typed into the box as usual.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            ' A blank entry or "0" asks for a lookup, and any other text advances without being
            ' checked. For example, " 0 " trims to "0" and opens the lookup, while "12" moves
            ' focus to the voucher type.
            If Me.txtNumProveedor.Text.Trim = "0" Or Me.txtNumProveedor.Text.Trim = "" Then
                ' Passes the supplier table, its description, key and number columns, a dialog
                ' caption and three more column/caption pairs for the lookup grid.
                Buscar_Tabla("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "", "", "")


                ' A key of 0 counts as no selection, which leaves the supplier boxes as they were.
                If Not Campo_clave_tablas = 0 Then
                    ' The key goes to Tag and the visible number to Text, so later queries such as
                    ' the RUC lookup below use the key rather than the typed number.
                    Me.txtNumProveedor.Tag = Campo_clave_tablas.Trim
                    Me.txtNumProveedor.Text = Campo_numero_tablas.Trim
                    Me.txtDesproveedor.Text = Campo_descripcion_tablas.Trim
                    ' Reads RUC for the chosen key in the current company, with null turned into
                    ' an empty string and spaces trimmed in SQL.
                    Me.txtRucProveedor.Text = Principal.funcion.Descripcion_Tabla("LTRIM(RTRIM(isnull(RUC, '')))", "PROVEEDOR", "CODPROVEEDOR", Me.txtNumProveedor.Tag, Principal.EmpCodigo)
                End If
                ' Swallowing Enter keeps focus on this box. A second Enter, now with a non-zero
                ' number, takes the Else branch and advances.
                e.Handled = True
            Else
                Me.txtNumComprobante.Focus()
            End If
        End If
        ' KeyAscii is never changed above, so this only suppresses a NUL character.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same lookup-then-advance pattern as the supplier box, over the voucher type table and with
    ''' no extra grid columns.
    ''' </summary>
    Private Sub txtNumComprobante_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumComprobante.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            If Me.txtNumComprobante.Text.Trim = "0" Or Me.txtNumComprobante.Text.Trim = "" Then
                Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")


                If Not Campo_clave_tablas = 0 Then
                    Me.txtNumComprobante.Tag = Campo_clave_tablas.Trim
                    Me.txtNumComprobante.Text = Campo_numero_tablas.Trim
                    Me.txtDescomprobante.Text = Campo_descripcion_tablas.Trim
                End If
                e.Handled = True
            Else
                Me.txtNroComprobante.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The voucher number is free text with no lookup, and Enter just advances to the date.
    ''' </summary>
    Private Sub txtNroComprobante_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNroComprobante.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.txtFecha.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The date is not parsed or checked here, and Enter moves on to the category.
    ''' </summary>
    Private Sub txtFecha_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFecha.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.txtNumRubro.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Category lookup, same pattern. Once a number is filled in, Enter goes on to the zone.
    ''' </summary>
    Private Sub txtNumRubro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumRubro.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            If Me.txtNumRubro.Text.Trim = "0" Or Me.txtNumRubro.Text.Trim = "" Then
                Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar Rubro", "", "", "", "", "", "", "", "", "", "", "", "")


                If Not Campo_clave_tablas = 0 Then
                    Me.txtNumRubro.Tag = Campo_clave_tablas.Trim
                    Me.txtNumRubro.Text = Campo_numero_tablas.Trim
                    Me.txtDesrubro.Text = Campo_descripcion_tablas.Trim
                End If
                e.Handled = True
            Else
                Me.txtNumZona.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The zone box looks up the city table and stores its key, number and description the same way
    ''' as the other code boxes.
    ''' </summary>
    Private Sub txtNumZona_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumZona.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            If Me.txtNumZona.Text.Trim = "0" Or Me.txtNumZona.Text.Trim = "" Then
                Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "Buscar Zona", "", "", "", "", "", "", "", "", "", "", "", "")


                If Not Campo_clave_tablas = 0 Then
                    Me.txtNumZona.Tag = Campo_clave_tablas.Trim
                    Me.txtNumZona.Text = Campo_numero_tablas.Trim
                    Me.txtDeszona.Text = Campo_descripcion_tablas.Trim
                End If
                e.Handled = True
            Else
                ' A non-empty zone ends the code boxes and hands focus to the first option button.
                Me.rdbExentas.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Enter on the option buttons only moves focus through them in the order Exentas, Desglozado,
    ''' Incluido, Efectivo, Cheques, Ambos. The handlers set no check state themselves.
    ''' </summary>
    Private Sub rdbExentas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rdbExentas.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.rdbDesglozado.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub rdbDesglozado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rdbDesglozado.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.rdbIncluido.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub rdbIncluido_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rdbIncluido.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.rdbEfectivo.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub rdbEfectivo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rdbEfectivo.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.rdbCheques.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub rdbCheques_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rdbCheques.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.rdbAmbos.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Leaving the last option picks the cash panel when pEfectivo is shown, otherwise the cheque
    ''' number.
    ''' </summary>
    Private Sub rdbAmbos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rdbAmbos.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            If Me.pEfectivo.Visible Then
                ' Focus on a box that cannot take focus does nothing. If the exempt box can't,
                ' Gravada5 keeps focus; otherwise focus ends on the exempt box.
                Me.txtEfeGravada5.Focus()
                Me.txtEfeExenta.Focus()
            Else
                Me.txtNroCheque.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtEfeExenta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEfeExenta.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            ' When the 5% cash box is hidden, the cash amounts are skipped and focus jumps to the
            ' cheque number.
            If Me.txtEfeGravada5.Visible Then
                Me.txtEfeGravada5.Focus()
            Else
                Me.txtNroCheque.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The IVA boxes are never given focus by the chain: 5% taxed goes straight to 10% taxed.
    ''' </summary>
    Private Sub txtEfeGravada5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEfeGravada5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.txtEfeGravada10.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The 10% cash box is the last cash stop, and Enter moves to the cheque number.
    ''' </summary>
    Private Sub txtEfeGravada10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEfeGravada10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.txtNroCheque.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtNroCheque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNroCheque.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            ' The cheque exempt box is visited only while it is visible, otherwise focus goes
            ' straight to the 5% cheque box.
            If Me.txtCheExenta.Visible = True Then
                Me.txtCheExenta.Focus()
            Else
                Me.txtCheGravada5.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtCheExenta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCheExenta.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            ' If the 5% cheque box is hidden, Enter here leaves focus where it is.
            If Me.txtCheGravada5.Visible = True Then
                Me.txtCheGravada5.Focus()
            Else
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtCheGravada5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCheGravada5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.txtCheGravada10.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' End of the Enter chain. It only shows a message, and no values are read or stored here.
    ''' </summary>
    Private Sub txtCheGravada10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCheGravada10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            MessageBox.Show("Momento de guardar..")
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
End Namespace
