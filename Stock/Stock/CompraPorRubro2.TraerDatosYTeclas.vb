Namespace Stock
Partial Public Class CompraPorRubro2
    Inherits System.Windows.Forms.Form

    Private Sub TraerDatosDeCompra(ByVal codcompra As String)
        txtNumProveedor.Text = funcion.ConsultarDatoRapido("select rtrim(p.numproveedor) from COMPRAS c join PROVEEDOR p on p.codproveedor = c.codproveedor where c.CODCOMPRA = " & _codcompra & " ")
        txtNumProveedor_Validated(Nothing, Nothing)

        txtNumComprobante.Text = funcion.ConsultarDatoRapido("select rtrim(p.numtipocompro) from COMPRAS c join TIPOCOMPROBANTE p on p.codcomprobante = c.codcomprobante where c.CODCOMPRA = " & _codcompra & " ")
        txtNumComprobante_Validated(Nothing, Nothing)

        Fecha1.Text = funcion.ConsultarDatoRapido("select fechacompra from COMPRAS where CODCOMPRA = " & _codcompra & " ")

        txtNumRubro.Text = funcion.ConsultarDatoRapido("select rtrim(p.NUMTIPOGASTODET) from COMPRAS c join TIPOGASTODET p on p.codTIPOGASTODET = c.CODTIPOGASTODET where c.CODCOMPRA = " & _codcompra & " ")
        txtNumRubro_Validated(Nothing, Nothing)

        txtNumZona.Text = funcion.ConsultarDatoRapido("select rtrim(p.numciudad) from COMPRAS c join CIUDAD p on p.codCIUDAD = c.codCIUDAD where c.CODCOMPRA = " & _codcompra & " ")
        txtNumZona_Validated(Nothing, Nothing)

        Dim ti As String = funcion.ConsultarDatoRapido("select tipoimpuesto from COMPRAS where CODCOMPRA = " & _codcompra & " ")
        Select Case ti
            Case "0"
                rdbExentas.Checked = True
            Case "1"
                rdbDesglozado.Checked = True
            Case "2"
                rdbIncluido.Checked = True
        End Select


        Dim ftp As String = funcion.ConsultarDatoRapido("select count(codtipopago) from COMPRASFORMAPAGO where CODCOMPRA = " & _codcompra & " ")
        Select Case ftp
            Case "2"
                rdbAmbos.Checked = True
                GoTo siguiente
        End Select

        ftp = funcion.ConsultarDatoRapido("select codtipopago from COMPRASFORMAPAGO where CODCOMPRA = " & _codcompra & " ")
        Select Case ftp
            Case "1"
                rdbEfectivo.Checked = True
            Case "2"
                rdbCheques.Checked = True
            Case "4"
                rdbTransf.Checked = True

        End Select
siguiente:
        txtEfeExenta.Text = ""
        txtEfeGravada5.Text = ""
        txtEfeGravada10.Text = ""
        txtEfeIVA5.Text = ""
        txtEfeIVA10.Text = ""
        txtCheExenta.Text = ""
        txtCheGravada5.Text = ""
        txtCheGravada10.Text = ""
        txtCheIVA5.Text = ""
        txtCheIVA10.Text = ""

        If pEfectivo.Visible Then
            txtEfeExenta.Text = PonerPuntos(Val(funcion.ConsultarDatoRapido("SELECT CAST(COSTOUNITARIO AS NUMERIC) FROM COMPRASDETALLE CD JOIN COMPRAS C ON C.CODCOMPRA = CD.CODCOMPRA WHERE C.CODCOMPRA = " & _codcompra & " AND CD.CODPRODUCTO = 39")).ToString)
            txtEfeGravada5.Text = PonerPuntos(Val(funcion.ConsultarDatoRapido("SELECT CAST(COSTOUNITARIO AS NUMERIC) FROM COMPRASDETALLE CD JOIN COMPRAS C ON C.CODCOMPRA = CD.CODCOMPRA WHERE C.CODCOMPRA = " & _codcompra & " AND CD.CODPRODUCTO = 40")).ToString)
            txtEfeGravada10.Text = PonerPuntos(Val(funcion.ConsultarDatoRapido("SELECT CAST(COSTOUNITARIO AS NUMERIC) FROM COMPRASDETALLE CD JOIN COMPRAS C ON C.CODCOMPRA = CD.CODCOMPRA WHERE C.CODCOMPRA = " & _codcompra & " AND CD.CODPRODUCTO = 41")).ToString)

            If ti = "2" Then
                txtEfeGravada5.Text = Math.Round(CDbl(txtEfeGravada5.Text) * 1.05, 0)
                txtEfeGravada10.Text = Math.Round(CDbl(txtEfeGravada10.Text) * 1.1, 0)
            End If

            txtEfeGravada5_Validated(Nothing, Nothing)
            txtEfeGravada10_Validated(Nothing, Nothing)
        End If

        If pCheque.Visible Then
            txtNroCheque.Text = funcion.ConsultarDatoRapido("SELECT ISNULL(RTRIM(NUMBOLETA), '') FROM DEBITOS D " &
                " JOIN COMPRASCHEQUESEMITIDOS C ON C.CODDEBITO = D.CODDEBITO " &
                " WHERE C.CODCOMPRA = " & _codcompra)
            txtNumBanco.Text = funcion.ConsultarDatoRapido("SELECT ISNULL(RTRIM(B.NUMBANCO), '') FROM DEBITOS D " &
                " JOIN COMPRASCHEQUESEMITIDOS C ON C.CODDEBITO = D.CODDEBITO " &
                " JOIN BANCO B ON B.CODBANCO = D.CODBANCO WHERE C.CODCOMPRA = " & _codcompra)
            txtCheExenta.Text = PonerPuntos(Val(funcion.ConsultarDatoRapido("SELECT CAST(COSTOUNITARIO AS NUMERIC) FROM COMPRASDETALLE CD JOIN COMPRAS C ON C.CODCOMPRA = CD.CODCOMPRA WHERE C.CODCOMPRA = " & _codcompra & " AND CD.CODPRODUCTO = 42")).ToString)
            txtCheGravada5.Text = PonerPuntos(Val(funcion.ConsultarDatoRapido("SELECT CAST(COSTOUNITARIO AS NUMERIC) FROM COMPRASDETALLE CD JOIN COMPRAS C ON C.CODCOMPRA = CD.CODCOMPRA WHERE C.CODCOMPRA = " & _codcompra & " AND CD.CODPRODUCTO = 43")).ToString)
            txtCheGravada10.Text = PonerPuntos(Val(funcion.ConsultarDatoRapido("SELECT CAST(COSTOUNITARIO AS NUMERIC) FROM COMPRASDETALLE CD JOIN COMPRAS C ON C.CODCOMPRA = CD.CODCOMPRA WHERE C.CODCOMPRA = " & _codcompra & " AND CD.CODPRODUCTO = 44")).ToString)


            If ti = "2" Then
                txtCheGravada5.Text = Math.Round(CDbl(txtCheGravada5.Text) * 1.05, 0)
                txtCheGravada10.Text = Math.Round(CDbl(txtCheGravada10.Text) * 1.1, 0)
            End If


            txtNumBanco_Validated(Nothing, Nothing)

            txtCheGravada5_Validated(Nothing, Nothing)
            txtCheGravada10_Validated(Nothing, Nothing)
        End If
        txtTimbradoProveedor.Text = funcion.ConsultarDatoRapido("SELECT NROTIMBRADO FROM COMPRAS WHERE 
CODCOMPRA =" & codcompra)
    End Sub
    Private Sub txtNumBanco_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumBanco.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Or KeyAscii = 42 Then
            If txtNumBanco.Text.Trim = "0" Or txtNumBanco.Text.Trim = "" Then
                Call MdBuscador.Buscar_Tabla("BANCO", "DESBANCO", "CODBANCO", "NUMBANCO", "Buscar Banco", "", "", "", "", "", "", "", "", "", "", "", "")

                If Campo_clave_tablas = 0 Then
                Else
                    txtNumBanco.Tag = Campo_clave_tablas.Trim
                    txtNumBanco.Text = Campo_numero_tablas.Trim
                    lblDesBanco.Text = Campo_descripcion_tablas.Trim
                End If
                e.Handled = True
            Else
                If txtCheExenta.Visible Then
                    txtCheExenta.Focus()
                Else
                    txtCheGravada5.Focus()
                End If
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub txtNumBanco_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumBanco.Validated
        If txtNumBanco.Text.Trim <> "" Then
            txtNumBanco.Tag = funcion.ConsultarDatoRapido("select CODBANCO from BANCO where NUMBANCO = '" & txtNumBanco.Text.Replace("'", "''") & "' ")
            lblDesBanco.Text = funcion.ConsultarDatoRapido("select isnull(rtrim(DESBANCO), '') from BANCO where NUMBANCO = '" & txtNumBanco.Text.Replace("'", "''") & "' ")
        End If
    End Sub

    Private Sub txtNumBanco_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumBanco.KeyDown
        If e.KeyValue = Keys.F1 Then
            Call mPrimero_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F2 Then
            Call mAnterior_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F3 Then
            Call mSiguiente_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F4 Then
            Call mUltimo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F5 Then
            Call mNuevo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F6 Then
            Call mModificar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F7 Then
            Call mBuscar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F8 Then
            Call mGuardar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F9 Then
            Call mBorrar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F10 Then
            Call mSalir_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.Escape Then
            Call mSalir_Click(Nothing, Nothing)
        End If
        If e.KeyValue = Keys.Up Then
            txtNroCheque.Focus()
        ElseIf e.KeyValue = Keys.Down Then
            If txtCheExenta.Visible Then
                txtCheExenta.Focus()
            Else
                txtCheGravada5.Focus()
            End If
        ElseIf e.KeyValue = Keys.Left Then
            Exit Sub
        ElseIf e.KeyValue = Keys.Right Then
            Exit Sub
        End If
    End Sub

    Private Sub CompraPorRubro_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyValue = Keys.F1 Then
            Call mPrimero_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F2 Then
            Call mAnterior_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F3 Then
            Call mSiguiente_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F4 Then
            Call mUltimo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F5 Then
            Call mNuevo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F6 Then
            Call mModificar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F7 Then
            Call mBuscar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F8 Then
            Call mGuardar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F9 Then
            Call mBorrar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F10 Then
            Call mSalir_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.Escape Then
            Call mSalir_Click(Nothing, Nothing)
        End If
    End Sub

    Private Function PonerPuntos(ByVal _cifra As String) As String
        Dim _cat As Integer = 1
        Dim _fin As Integer
        _cifra = _cifra.Replace(".", "")
        If _cifra.Length < 4 Then Return _cifra

        _fin = _cifra.Length
        If _cifra.Contains(",") Then
            For i As Integer = _cifra.Length To 2 Step -1
                If _cifra.Substring(i - 2, 1) = "," Then
                    _fin = i - 2
                    Exit For
                End If
            Next
        End If

        For i As Integer = _fin To 2 Step -1
            If _cat = 3 Then
                If _cifra.Substring(i - 2, 1) = " " Or _cifra.Substring(i - 2, 1) = "-" Then Return _cifra
                _cifra = _cifra.Substring(0, i - 1) + "." + _cifra.Substring(i - 1, _cifra.Length - (i - 1))
                _cat = 1
            Else
                _cat = _cat + 1
            End If
        Next

        Return _cifra
    End Function

    Private Sub txtEfeExenta_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEfeExenta.Validated
        txtEfeExenta.Text = PonerPuntos(txtEfeExenta.Text)
    End Sub

    Private Sub txtCheExenta_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCheExenta.Validated
        txtCheExenta.Text = PonerPuntos(txtCheExenta.Text)
    End Sub

    Private Sub txtRucProveedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRucProveedor.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If txtDesproveedor.Text.Trim <> "" And txtNumProveedor.Tag <> "" And txtRucProveedor.Text.Trim = "" Then
                Principal.Mensaje("Ingreseel RUC del proveedor..", Nothing)
                Exit Sub
            ElseIf txtDesproveedor.Text.Trim <> "" And txtNumProveedor.Tag <> "" And txtRucProveedor.Text.Trim <> "" Then
                If txtRucProveedor.Text.Trim <> _RUC Then
                    If MessageBox.Show("¿Desea modificar el RUC del proveedor?", "Atención", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                        If funcion.EjecutarConsultaRapida("update proveedor set ruc = '" & txtRucProveedor.Text.Replace("'", "''") & "' where codproveedor = " & txtNumProveedor.Tag & " ") > 0 Then
                            _RUC = txtRucProveedor.Text.Trim
                            Principal.Mensaje("Ruc modificado correctamente..", Nothing)
                        Else
                            Principal.Mensaje("No se pudo modificar el Ruc del proveedor, verifique..", Nothing)
                        End If
                    End If

                End If
            End If

            txtTimbradoProveedor.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub rdbIncluido_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles rdbIncluido.PreviewKeyDown
        If e.KeyCode = Keys.Up Then
            txtNumZona.Focus()
        End If
    End Sub

    Private Sub rdbExentas_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles rdbExentas.PreviewKeyDown
        If e.KeyCode = Keys.Up Then
            txtNumZona.Focus()
        End If
    End Sub

    Private Sub rdbEfectivo_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles rdbEfectivo.PreviewKeyDown
        If e.KeyCode = Keys.Up Then
            If Not rdbExentas.Checked And Not rdbDesglozado.Checked And Not rdbIncluido.Checked Then
                rdbExentas.Focus()
            ElseIf rdbExentas.Checked Then
                rdbDesglozado.Focus()
            ElseIf rdbDesglozado.Checked Then
                rdbIncluido.Focus()
            ElseIf rdbIncluido.Checked Then
                rdbExentas.Focus()
            End If

        End If
    End Sub

    Private Sub rdbAmbos_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles rdbAmbos.PreviewKeyDown
        If e.KeyCode = Keys.Up Then
            If Not rdbExentas.Checked And Not rdbDesglozado.Checked And Not rdbIncluido.Checked Then
                rdbExentas.Focus()
            ElseIf rdbExentas.Checked Then
                rdbDesglozado.Focus()
            ElseIf rdbDesglozado.Checked Then
                rdbIncluido.Focus()
            ElseIf rdbIncluido.Checked Then
                rdbExentas.Focus()
            End If

        End If
    End Sub

    Private Sub rdbExentas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbExentas.Click

    End Sub

    Private Sub rdbCheques_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbCheques.Click

    End Sub

    Private Sub txtTimbradoProveedor_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtTimbradoProveedor.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If txtDesproveedor.Text.Trim <> "" And txtNumProveedor.Tag <> "" And txtTimbradoProveedor.Text.Trim = "" Then
                Principal.Mensaje("Ingrese el timbrado del proveedor..", Nothing)
                Exit Sub
            ElseIf txtDesproveedor.Text.Trim <> "" And txtNumProveedor.Tag <> "" And txtTimbradoProveedor.Text.Trim <> "" Then
                If txtTimbradoProveedor.Text.Trim <> _TIMBRADO Then
                    If MessageBox.Show("¿Desea modificar el TIMBRADO del proveedor?", "Atención", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                        If funcion.EjecutarConsultaRapida("update proveedor set NROTIMBRADO = '" & txtTimbradoProveedor.Text.Replace("'", "''") & "' where codproveedor = " & txtNumProveedor.Tag & " ") > 0 Then
                            _TIMBRADO = txtTimbradoProveedor.Text.Trim
                            Principal.Mensaje("Timbrado modificado correctamente..", Nothing)
                        Else
                            Principal.Mensaje("No se pudo modificar el Timbrado del proveedor, verifique..", Nothing)
                        End If
                    End If

                End If
            End If

            Fecha3.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If txtDesproveedor.Text.Trim <> "" And txtNumProveedor.Tag <> "" And Fecha2.Text <> "" And System.DateTime.Now.ToShortDateString > Fecha2.FechaDate Then
                Fecha2.Focus()
                Principal.Mensaje("La fecha de validez del timbrado ha expirado!" + Environment.NewLine + "Por favor, modifique el timbrado y la fecha de validez..", Nothing)
                Exit Sub
            ElseIf txtDesproveedor.Text.Trim <> "" And txtNumProveedor.Tag <> "" And Fecha2.Text <> "" Then
                If Fecha2.Text <> _VHASTA Then
                    If MessageBox.Show("¿Desea modificar la FECHA DE VALIDEZ 'HASTA' del timbrado del proveedor?", "Atención", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                        If funcion.EjecutarConsultaRapida("update proveedor set VALIDEZ = '" & Fecha2.Text.Replace("'", "''") & "' where codproveedor = " & txtNumProveedor.Tag & " ") > 0 Then
                            _VHASTA = Fecha2.Text.Trim
                            Principal.Mensaje("FECHA DE VALIDEZ 'HASTA' modificado correctamente..", Nothing)
                        Else
                            Principal.Mensaje("No se pudo modificar la FECHA DE VALIDEZ 'HASTA' del timbrado del proveedor, verifique..", Nothing)
                        End If
                    End If

                End If
            End If

            txtNroComprobante.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        If e.KeyValue = Keys.F1 Then
            Call mPrimero_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F2 Then
            Call mAnterior_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F3 Then
            Call mSiguiente_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F4 Then
            Call mUltimo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F5 Then
            Call mNuevo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F6 Then
            Call mModificar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F7 Then
            Call mBuscar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F8 Then
            Call mGuardar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F9 Then
            Call mBorrar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F10 Then
            Call mSalir_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.Escape Then
            Call mSalir_Click(Nothing, Nothing)
        End If
        If e.KeyValue = Keys.Up Then
            Fecha3.Focus()
        ElseIf e.KeyValue = Keys.Down Then
            txtNroComprobante.Focus()
        ElseIf e.KeyValue = Keys.Left Then
            Exit Sub
        ElseIf e.KeyValue = Keys.Right Then
            Exit Sub
        End If
    End Sub

    Private Sub txtRucProveedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRucProveedor.KeyDown
        If e.KeyValue = Keys.F1 Then
            Call mPrimero_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F2 Then
            Call mAnterior_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F3 Then
            Call mSiguiente_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F4 Then
            Call mUltimo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F5 Then
            Call mNuevo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F6 Then
            Call mModificar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F7 Then
            Call mBuscar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F8 Then
            Call mGuardar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F9 Then
            Call mBorrar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F10 Then
            Call mSalir_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.Escape Then
            Call mSalir_Click(Nothing, Nothing)
        End If
        If e.KeyValue = Keys.Up Then
            txtNumComprobante.Focus()
        ElseIf e.KeyValue = Keys.Down Then
            txtTimbradoProveedor.Focus()
        ElseIf e.KeyValue = Keys.Left Then
            Exit Sub
        ElseIf e.KeyValue = Keys.Right Then
            Exit Sub
        End If
    End Sub
    Private Sub txtTimbradoProveedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTimbradoProveedor.KeyDown
        If e.KeyValue = Keys.F1 Then
            Call mPrimero_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F2 Then
            Call mAnterior_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F3 Then
            Call mSiguiente_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F4 Then
            Call mUltimo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F5 Then
            Call mNuevo_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F6 Then
            Call mModificar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F7 Then
            Call mBuscar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F8 Then
            Call mGuardar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F9 Then
            Call mBorrar_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.F10 Then
            Call mSalir_Click(Nothing, Nothing)
        ElseIf e.KeyValue = Keys.Escape Then
            Call mSalir_Click(Nothing, Nothing)
        End If
        If e.KeyValue = Keys.Up Then
            txtRucProveedor.Focus()
        ElseIf e.KeyValue = Keys.Down Then
            Fecha3.Focus()
        ElseIf e.KeyValue = Keys.Left Then
            Exit Sub
        ElseIf e.KeyValue = Keys.Right Then
            Exit Sub
        End If
    End Sub

    Private Sub rdbCheques_PreviewKeyDown(ByVal sender As Object, ByVal e As PreviewKeyDownEventArgs) Handles rdbCheques.PreviewKeyDown
        If e.KeyCode = Keys.Up Then
            If Not rdbExentas.Checked And Not rdbDesglozado.Checked And Not rdbIncluido.Checked Then
                rdbExentas.Focus()
            ElseIf rdbExentas.Checked Then
                rdbDesglozado.Focus()
            ElseIf rdbDesglozado.Checked Then
                rdbIncluido.Focus()
            ElseIf rdbIncluido.Checked Then
                rdbExentas.Focus()
            End If

        End If
    End Sub

    Private Sub rdbDesglozado_PreviewKeyDown(ByVal sender As Object, ByVal e As PreviewKeyDownEventArgs) Handles rdbDesglozado.PreviewKeyDown
        If e.KeyCode = Keys.Up Then
            txtNumZona.Focus()
        End If
    End Sub
End Class
End Namespace
