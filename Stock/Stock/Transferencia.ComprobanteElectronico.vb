' Handles keyboard navigation, code lookups and checks for the city, department and kilometre
' fields of the form, and starts electronic document processing for a saved record. Enter and the
' arrow keys move focus along TextBox16, TextBox17, TxtMoneda7 and txtFocus. Typing '*' while
' cmdGrabar is enabled opens a MdBuscador search and binds the chosen code into the box. Each
' Validated handler checks the typed code against its table, stores the returned key in the box's
' Tag and shows the description in a label. EnviarComprobanteElectronico reads TextBox3.Tag as the
' voucher type and runs the processing on a background task.
Namespace stock
Partial Public Class Transferencia
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter (13) moves to TextBox17. '*' (42) works only while cmdGrabar is enabled: it opens the
    ''' city search, then binds Text to the NUMCODIGO column of the row fetched for the key left in
    ''' MdBuscador.Campo_clave_tablas.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim codigoascii As Short
        codigoascii = Asc(e.KeyChar)
        If (codigoascii = 13) Then
            TextBox17.Focus()
        End If
        If (codigoascii = 42 And cmdGrabar.Enabled = True) Then
            Dim dts As New DataSet
            MdBuscador.Buscar_Tabla("CIUDAD", "DESCIUDAD", "CODCIUDAD", "NUMCIUDAD", "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' Existing bindings are removed first because WinForms throws when a second binding is
            ' added to the same Text property.
            TextBox16.DataBindings.Clear()
            dts.Dispose()
            dts.Clear()
            dts = sentFuncion.DsRecorrerTabla(
                    "NUMCIUDAD", "CIUDAD", "CODCIUDAD", Val(MdBuscador.Campo_clave_tablas), Principal.EmpCodigo)
            TextBox16.DataBindings.Add(New Binding("Text", dts, "Table.NUMCODIGO"))
            TextBox16.Text = TextBox16.Text.Trim
            ' Marking the key handled keeps the '*' out of the box's text.
            e.Handled = True
        End If
        ' A key character whose code is 0 is swallowed rather than inserted.
        If (codigoascii = 0) Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' The text is upper-cased before lookup, so "asu" is checked as "ASU". Tag receives the key
    ''' returned by Validar_Tabla, and 0 means no match. On a match the description goes into
    ''' Label25. On no match focus returns to the box so the user must correct it.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        TextBox16.Text = TextBox16.Text.ToUpper()
        Label25.Text = ""
        Dim D As Long
        D = sentFuncion.Validar_Tabla("CODCIUDAD", "CIUDAD", "NUMCIUDAD", TextBox16.Text, Principal.EmpCodigo)
        TextBox16.Tag = D
        If D = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox16.Focus()
            Exit Sub
        Else
            Dim n As String = sentFuncion.Descripcion_Tabla("DESCIUDAD", "CIUDAD", "NUMCIUDAD", TextBox16.Text, Principal.EmpCodigo)
            Label25.Text = n
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Up goes back to TextBox16 and Down goes on to TxtMoneda7, matching the Enter order.
    ''' </summary>
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
            Case Keys.Down
                TxtMoneda7.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Follows the same pattern as TextBox16_KeyPress but searches the department table. Enter
    ''' moves on to TxtMoneda7.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim codigoascii As Short
        codigoascii = Asc(e.KeyChar)
        If (codigoascii = 13) Then
            TxtMoneda7.Focus()
        End If
        If (codigoascii = 42 And cmdGrabar.Enabled = True) Then
            Dim dts As New DataSet
            MdBuscador.Buscar_Tabla("DEPARTAMENTO", "DESDEPARTAMENTO", "CODDEPARTAMENTO", "NUMDEPARTAMENTO", "", "", "", "", "", "", "", "", "", "", "", "", "")
            TextBox17.DataBindings.Clear()
            dts.Dispose()
            dts.Clear()
            dts = sentFuncion.DsRecorrerTabla(
                    "NUMDEPARTAMENTO", "DEPARTAMENTO", "CODDEPARTAMENTO", Val(MdBuscador.Campo_clave_tablas), Principal.EmpCodigo)
            TextBox17.DataBindings.Add(New Binding("Text", dts, "Table.NUMCODIGO"))
            TextBox17.Text = TextBox17.Text.Trim
            e.Handled = True
        End If
        If (codigoascii = 0) Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Follows the same check as TextBox16_Validated against the department table. It fills Label26
    ''' and sets TextBox17.Tag, with 0 when the code is not found.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        TextBox17.Text = TextBox17.Text.ToUpper()
        Label26.Text = ""
        Dim L As Long
        L = sentFuncion.Validar_Tabla("CODDEPARTAMENTO", "DEPARTAMENTO", "NUMDEPARTAMENTO", TextBox17.Text, Principal.EmpCodigo)
        TextBox17.Tag = L
        If L = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox17.Focus()
            Exit Sub
        Else
            Dim n As String = sentFuncion.Descripcion_Tabla("DESDEPARTAMENTO", "DEPARTAMENTO", "NUMDEPARTAMENTO", TextBox17.Text, Principal.EmpCodigo)
            Label26.Text = n
            Exit Sub
        End If
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged

    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

    End Sub

    ''' <summary>
    ''' Up returns to TextBox17 and Down moves to txtFocus.
    ''' </summary>
    Private Sub TxtMoneda7_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                txtFocus.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' This field has no '*' search, only Enter navigation and swallowing of a zero key character.
    ''' </summary>
    Private Sub TxtMoneda7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda7.KeyPress
        Dim codigoascii As Short
        codigoascii = Asc(e.KeyChar)
        If (codigoascii = 13) Then
            txtFocus.Focus()
        End If
        If (codigoascii = 0) Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged

    End Sub

    ''' <summary>
    ''' Returns True only when the ELECTRONICO column of the voucher type in TextBox3.Tag equals
    ''' "1". The work runs on a started Task, so True means processing was launched, not that it
    ''' succeeded.
    ''' </summary>
    Private Function EnviarComprobanteElectronico(codigo As Long, CodSucursal As Short) As Boolean
        If sentFuncion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, Principal.EmpCodigo) = "1" Then
            'proceso comprobante electronico 
            Dim DE As FacturacionElectronica.IDocumentoElectronico = New FacturacionElectronica.NotaRemisionDE(Principal.EmpCodigo, False)
            ' When a document is reported received, the transfer identified by codigo is printed
            ' to Principal.nomImpresora. The cdc argument passed to the handler is not used.
            AddHandler DE.ProcesarDE.DocumentoElectronicoRecibido, Sub(cdc As String) ImpRemElectronico(codigo, Principal.nomImpresora)
            If FacturacionElectronica.Configuracion.config.Asincrono = FacturacionElectronica.EnvioAsincrono.SiAsincrono Then
                ' The asynchronous path takes a one-row table whose CODTRANSFERENCIA column holds
                ' codigo.
                Dim dt As DataTable = FnFE.FuncionFE.makeDataTable({"CODTRANSFERENCIA"})
                dt.Rows.Add(codigo)
                ' Substring needs TextBox4 to hold at least three characters, or it throws
                ' ArgumentOutOfRangeException.
                Dim sCdc As String = TextBox4.Text.Substring(0, 3)
                Dim hilo As New Threading.Tasks.Task(Sub() DE.ProcesarDocumentoElectronicoAsincrono(dt, sCdc, TextBox3.Tag, FacturacionElectronica.Ws.TipoProcesado.Normal))
                hilo.Start()
            Else
                Dim hilo As New Threading.Tasks.Task(Sub() DE.ProcesarDocumentoElectronicoSincrono(codigo, False))
                hilo.Start()
            End If
            Return True
        End If
        Return False
    End Function

    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged

    End Sub

    Private Sub TxtMoneda7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda7.TextChanged

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub lblDatoComprobanteDE_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblDatoComprobanteDE.LinkClicked

        ' Val gives 0 when TextBox1 is empty or not numeric, so the dialog then opens for code 0.
        ' The dialog is disposed after it closes.
        Dim dat As New FacturacionElectronica.DatosComprobanteDE(Val(TextBox1.Text.Trim), FacturacionElectronica.NotaRemisionDE.getDatosTabla(False), UsuCodigo, Principal.EmpCodigo, NumSistemas)
        dat.ShowDialog()
        dat.Dispose()
    End Sub

    Private Sub TxtMoneda7_Validated(sender As Object, e As EventArgs) Handles TxtMoneda7.Validated

        ' The kilometre check runs only while cmdGrabar is enabled.
        If cmdGrabar.Enabled = True Then
            ' The value must be 1 to 999 with no leading zero. For example, "120" passes, while
            ' "0", "07" and "1000" fail. A failing value clears the box and returns focus to it.
            If Not System.Text.RegularExpressions.Regex.IsMatch(TxtMoneda7.Text.Trim, "^[1-9]\d{0,2}$") Then
                Mensaje("Los km a recorrer deben contener tres dígitos o menos")
                TxtMoneda7.Text = ""
                TxtMoneda7.Focus()
            End If
        End If

    End Sub

    Private Sub TextBox12_Validated(sender As Object, e As EventArgs) Handles TextBox12.Validated
    End Sub
End Class
End Namespace
