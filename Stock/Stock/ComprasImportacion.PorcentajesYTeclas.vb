Namespace stock
''' <summary>
''' The handlers of the import purchase screen that its files leave unjoined, as its copy CompraCOPIA
''' handles them: the panel of prices and percentages (Panel5) opened on a new line, accepted into
''' the prices or cancelled, the other panels enabled again; its client type searched with '*'; the
''' boxes of the amounts stepped through with Enter and the arrows; the colours or size changed repaint it.
''' </summary>
Partial Public Class ComprasImportacion

    Private Sub cmdCargarPorcentajePrecio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCargarPorcentajePrecio.Click
        DeshabilitarPaneles()
        Panel5.Visible = True
        AgregarNuevoPorcentaje()
    End Sub

    Private Sub cmdAceptarPorcentaje_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarPorcentaje.Click
        HabilitarPaneles()
        Panel5.Visible = False
        Cargarprecio()
    End Sub

    Private Sub cmdCancelarPorcentaje_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelarPorcentaje.Click
        If Not cmdGrabar.Text = "" Then LimpiarPorcentajePrecio()
        HabilitarPaneles()
        Panel5.Visible = False
    End Sub

    ''' <summary>Enter on an empty client type leaves the line for Aceptar; '*' searches the client types.</summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox18.KeyPress
        If InStr(Principal.StringCadena, e.KeyChar, CompareMethod.Text) = 0 Then
            e.Handled = True
        ElseIf e.KeyChar = ChrW(13) Then
            If TextBox18.Text = "" Then cmdAceptarPorcentaje.Focus() Else TxtMoneda22.Focus()
        ElseIf e.KeyChar = "*"c Then
            Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo Cliente")
            TextBox18.Tag = Campo_clave_tablas
            TextBox18.Text = If(Val(Campo_clave_tablas) = 0, "", sentFuncion.Descripcion_Tabla("NUMTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", Campo_clave_tablas, EmpCodigo))
            Label48.Text = If(Val(Campo_clave_tablas) = 0, "", sentFuncion.Descripcion_Tabla("DESTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", Campo_clave_tablas, EmpCodigo))
            e.Handled = True
        End If
    End Sub

    ''' <summary>Enter goes on: the rate to Grabar, the expense's amounts to the next (only the amount's keys are taken).</summary>
    Private Sub Importes_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtMoneda11.KeyPress, TxtMoneda18.KeyPress, TxtMoneda19.KeyPress
        If sender IsNot TxtMoneda11 AndAlso InStr(Principal.StringCadena, e.KeyChar, CompareMethod.Text) = 0 Then
            e.Handled = True
        ElseIf e.KeyChar = ChrW(13) Then
            If sender Is TxtMoneda11 Then cmdGrabar.Focus() Else If sender Is TxtMoneda18 Then TxtMoneda19.Focus() Else TxtMoneda21.Focus()
        End If
    End Sub

    ''' <summary>The arrows move to the box above and below.</summary>
    Private Sub Flechas_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox18.KeyDown, TxtMoneda10.KeyDown, TxtMoneda11.KeyDown, TxtMoneda18.KeyDown, TxtMoneda19.KeyDown, TxtMoneda21.KeyDown, TxtMoneda22.KeyDown
        Dim vecinos As New Dictionary(Of Object, Control()) From {{TextBox18, {TxtMoneda22, TxtMoneda22}}, {TxtMoneda10, {TextBox9, TxtMoneda11}}, {TxtMoneda11, {TxtMoneda10, TextBox2}},
            {TxtMoneda18, {TextBox17, TxtMoneda19}}, {TxtMoneda19, {TxtMoneda18, TxtMoneda21}}, {TxtMoneda21, {TxtMoneda19, TextBox16}}, {TxtMoneda22, {TextBox18, TextBox18}}}
        If e.KeyCode = Keys.Up Then vecinos(sender)(0).Focus()
        If e.KeyCode = Keys.Down Then vecinos(sender)(1).Focus()
    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub
End Class
End Namespace
