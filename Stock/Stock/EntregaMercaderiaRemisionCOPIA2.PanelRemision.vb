Namespace Stock
''' <summary>
''' The boxes of the remission panel (PanelFE) that its files leave unjoined, as its copy
''' (EntregaMercaderiaRemisionCOPIA22) handles them: '*' searches the responsible for the cost, the
''' responsible for the remission and the condition of negotiation, Enter moves on, and leaving a box
''' (the reason of issue too) puts the row's code in its Tag, which BtnAceptar and saving require.
''' </summary>
Partial Public Class EntregaMercaderiaRemisionCOPIA2

    Private Sub TxtResponsablecosto_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtResponsablecosto.KeyPress
        BuscarDelPanel(e, TxtResponsablecosto, TxtResponsableremision, "RESPONSABLECOSTO", "Buscar Reponsable Costo")
    End Sub

    Private Sub TxtResponsableremision_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtResponsableremision.KeyPress
        BuscarDelPanel(e, TxtResponsableremision, TxtCondicionnegociacion, "RESPONSABLEREMISION", "Buscar Responsable de Remisión")
    End Sub

    Private Sub TxtCondicionnegociacion_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtCondicionnegociacion.KeyPress
        BuscarDelPanel(e, TxtCondicionnegociacion, cmb_motivoemision, "CONDICIONNEGOCIACION", "Buscar Condición de Negociación")
    End Sub

    Private Sub cmb_motivoemision_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles cmb_motivoemision.KeyPress
        If e.KeyChar = ChrW(13) Then BtnAceptar.Focus()
    End Sub

    Private Sub TxtResponsablecosto_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TxtResponsablecosto.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TxtResponsablecosto, LblResponsablecosto, "CODRESPONSABLECOSTO", "RESPONSABLECOSTO", "DESRESPONSABLECOSTO", "NUMRESPONSABLECOSTO", EmpCodigo))
    End Sub

    Private Sub TxtResponsableremision_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TxtResponsableremision.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TxtResponsableremision, LblResponsableremision, "CODRESPONSABLEREMISION", "RESPONSABLEREMISION", "DESRESPONSABLEREMISION", "NUMRESPONSABLEREMISION", EmpCodigo))
    End Sub

    Private Sub TxtCondicionnegociacion_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TxtCondicionnegociacion.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TxtCondicionnegociacion, LblCondicionnegociacion, "CODCONDICIONNEGOCIACION", "CONDICIONNEGOCIACION", "DESCONDICIONNEGOCIACION", "NUMCONDICIONNEGOCIACION", EmpCodigo))
    End Sub

    ''' <summary>The reason of issue, which saving requires of an electronic note (its Tag), by its number in MOTIVOEMISION.</summary>
    Private Sub TxtMotivoemision_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TxtMotivoemision.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TxtMotivoemision, LblMotivoemision, "CODMOTIVOEMISION", "MOTIVOEMISION", "DESMOTIVOEMISION", "NUMMOTIVOEMISION", EmpCodigo))
    End Sub

    ''' <summary>Enter goes to the next box; '*' searches the table (COD/DES/NUM + its name) and is not typed.</summary>
    Private Sub BuscarDelPanel(ByVal e As KeyPressEventArgs, ByVal caja As TextBox, ByVal siguiente As Control, ByVal tabla As String, ByVal titulo As String)
        If e.KeyChar = ChrW(13) Then siguiente.Focus()
        If e.KeyChar <> "*"c Then Exit Sub
        MdBuscador.Buscar_Tabla_Ultimo(tabla, "DES" & tabla, "COD" & tabla, "NUM" & tabla, titulo)
        If MdBuscador.Campo_clave_tablas <> 0 Then
            caja.Tag = MdBuscador.Campo_clave_tablas
            caja.Text = MdBuscador.Campo_numero_tablas
        End If
        e.Handled = True
    End Sub
End Class
End Namespace
