Namespace stock
Partial Public Class EntregaMercaderia
    Inherits Form

    Private Sub ArmarConsulta()
        condiciones = ""
        If TextBox14.Text <> "0" And TextBox15.Text <> "0" Then
            condiciones = condiciones & "AND P.CODLINEA >= '" & TextBox14.Tag & "' AND P.CODLINEA <= '" & TextBox15.Tag & "' "
        End If
        If TextBox14.Text <> "0" And TextBox15.Text = "0" Then
            condiciones = condiciones & "AND P.CODLINEA >= '" & TextBox14.Tag & "' "
        End If
        If TextBox14.Text = "0" And TextBox15.Text <> "0" Then
            condiciones = condiciones & "AND P.CODLINEA <= '" & TextBox15.Tag & "' "
        End If
        If TextBox16.Text <> "0" And TextBox18.Text <> "0" Then
            condiciones = condiciones & "AND P.CODRUBRO >= '" & TextBox16.Tag & "' AND P.CODRUBRO <= '" & TextBox18.Tag & "' "
        End If
        If TextBox16.Text <> "0" And TextBox18.Text = "0" Then
            condiciones = condiciones & "AND P.CODRUBRO >= '" & TextBox16.Tag & "' "
        End If
        If TextBox16.Text = "0" And TextBox18.Text <> "0" Then
            condiciones = condiciones & "AND P.CODRUBRO <= '" & TextBox18.Tag & "' "
        End If
        If TextBox20.Text <> "0" And TextBox22.Text <> "0" Then
            condiciones = condiciones & "AND V.CODVENTA >= '" & TextBox20.Tag & "' AND V.CODVENTA <= '" & TextBox22.Tag & "' "
        End If
        If TextBox20.Text <> "0" And TextBox22.Text = "0" Then
            condiciones = condiciones & "AND V.CODVENTA >= '" & TextBox20.Tag & "' "
        End If
        If TextBox20.Text = "0" And TextBox22.Text <> "0" Then
            condiciones = condiciones & "AND V.CODVENTA <= '" & TextBox22.Tag & "' "
        End If
    End Sub

    Public Function validaciones() As Boolean
        If TextBox14.Text.Trim.Length <> 0 And TextBox15.Text.Trim.Length <> 0 Then
            If Not (IsNumeric(TextBox14.Text) And IsNumeric(TextBox15.Text)) Then

                If TextBox14.Text > TextBox15.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox14.Focus()
                    Return False
                End If
            Else
                If Val(TextBox14.Text) > Val(TextBox15.Text) And TextBox15.Text <> "0" Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox14.Focus()
                    Return False
                End If
            End If

        End If

        If TextBox16.Text.Trim.Length <> 0 And TextBox18.Text.Trim.Length <> 0 Then
            If Not (IsNumeric(TextBox16.Text) And IsNumeric(TextBox18.Text)) Then

                If TextBox16.Text > TextBox18.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox16.Focus()
                    Return False
                End If
            Else
                If Val(TextBox16.Text) > Val(TextBox18.Text) And TextBox18.Text <> "0" Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox16.Focus()
                    Return False
                End If
            End If

        End If


        Return True

    End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If validaciones() = True Then
            ArmarConsulta()
            Try
                InformeEntregas()
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End If
        limpiar_informe()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GroupBox2.Visible = True
        limpiar_informe()
        TextBox14.Focus()
    End Sub

    Private Sub cmdCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GroupBox2.Visible = False
        limpiar_informe()
    End Sub


    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim k As Short = Asc(e.KeyChar)
        If k = System.Windows.Forms.Keys.Enter Then
            TextBox15.Focus()
        End If
        If k = 42 Then
            Dim ds As New DataSet
            buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA")
            TextBox14.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", campo_clave_tablas, Principal.EmpCodigo)
            TextBox14.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox14.Text = TextBox14.Text.Trim
            TextBox14.Tag = campo_clave_tablas
            e.Handled = True
        End If
        If k = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim k As Short = Asc(e.KeyChar)
        If k = System.Windows.Forms.Keys.Enter Then
            TextBox16.Focus()
        End If
        If k = 42 Then
            Dim ds As New DataSet
            buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA")
            TextBox15.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", campo_clave_tablas, Principal.EmpCodigo)
            TextBox15.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox15.Text = TextBox15.Text.Trim
            TextBox15.Tag = campo_clave_tablas
            e.Handled = True
        End If
        If k = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox15.Text = "" Or TextBox15.Text = "0" Then
            TextBox15.Text = "0"
            Exit Sub
        Else
            Me.cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox15, Label16, "CODLINEA", "LINEA", "DESLINEA", "NUMLINEA", Principal.EmpCodigo))
            Me.cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox14.Text = "" Or TextBox14.Text = "0" Then
            TextBox14.Text = "0"
            Exit Sub
        Else
            Me.cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox14, Label15, "CODLINEA", "LINEA", "DESLINEA", "NUMLINEA", Principal.EmpCodigo))
            Me.cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox16.Text = "" Or TextBox16.Text = "0" Then
            TextBox16.Text = "0"
            Exit Sub
        Else
            Me.cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox16, Label17, "CODRUBRO", "RUBRO", "DESRUBRO", "NUMRUBRO", Principal.EmpCodigo))
            Me.cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox18.Text = "" Or TextBox18.Text = "0" Then
            TextBox18.Text = "0"
            Exit Sub
        Else
            Me.cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox18, Label18, "CODRUBRO", "RUBRO", "DESRUBRO", "NUMRUBRO", Principal.EmpCodigo))
            Me.cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim k As Short = Asc(e.KeyChar)
        If k = System.Windows.Forms.Keys.Enter Then
            TextBox19.Focus()
        End If
        If k = 42 Then
            Dim ds As New DataSet
            buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO")
            TextBox18.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, Principal.EmpCodigo)
            TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox18.Text = TextBox18.Text.Trim
            TextBox18.Tag = campo_clave_tablas
            e.Handled = True
        End If
        If k = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim k As Short = Asc(e.KeyChar)
        If k = System.Windows.Forms.Keys.Enter Then
            TextBox18.Focus()
        End If
        If k = 42 Then
            Dim ds As New DataSet
            buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO")
            TextBox16.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, Principal.EmpCodigo)
            TextBox16.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox16.Text = TextBox16.Text.Trim
            TextBox16.Tag = campo_clave_tablas
            e.Handled = True
        End If
        If k = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox19.Text = "" Or TextBox19.Text = "0" Then
            TextBox19.Text = "0"
            Exit Sub
        Else
            Me.cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox19, Label22, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo))
            If Not TextBox19.Tag = 0 Then Label22.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox19.Text, Principal.EmpCodigo)
            Me.cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox21.Text = "" Or TextBox21.Text = "0" Then
            TextBox21.Text = "0"
            Exit Sub
        Else
            Me.cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox21, Label23, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo))
            If Not TextBox21.Tag = 0 Then Label23.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox21.Text, Principal.EmpCodigo)
            Me.cmdGrabar.Enabled = False
        End If
    End Sub


    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim k As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(k)) = 0 Then
            k = 0
        Else
            If k = System.Windows.Forms.Keys.Enter Then
                TextBox20.Focus()
            End If
        End If

        If k = 42 Then
            Dim ds As New DataSet
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            TextBox19.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(campo_clave_tablas), Principal.EmpCodigo)
            TextBox19.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox19.Text = TextBox19.Text.Trim
            e.Handled = True
        End If
        If k = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim k As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(k)) = 0 Then
            k = 0
        Else
            If k = System.Windows.Forms.Keys.Enter Then
                TextBox22.Focus()
            End If
        End If
        If k = 42 Then
            Dim ds As New DataSet
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            TextBox21.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(campo_clave_tablas), Principal.EmpCodigo)
            TextBox21.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox21.Text = TextBox21.Text.Trim
            e.Handled = True
        End If
        If k = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim CodCompro As Long
        If TextBox20.Text = "" Or TextBox20.Text = "0" Then
            TextBox20.Text = "0"
            Exit Sub
        Else
            If TextBox19.Text = "" Or TextBox19.Text = "0" Then
                Mensaje("Debe ingresar el numero de Comprobante")
                TextBox19.Focus()
            Else
                CodCompro = TextBox19.Tag
                existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox20.Text, Principal.EmpCodigo & " AND CODCOMPROBANTE = " & CodCompro & " ")
                If existeCompro = 0 Then
                    Mensaje("Comprobante de Ventas no Existe")
                    TextBox20.Text = ""
                    TextBox19.Focus()
                Else
                    TextBox20.Tag = existeCompro
                End If
            End If
        End If
    End Sub

    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim CodCompro As Long
        If TextBox22.Text = "" Or TextBox22.Text = "0" Then
            TextBox22.Text = "0"
            Exit Sub
        Else
            If TextBox21.Text = "" Or TextBox21.Text = "0" Then
                Mensaje("Debe ingresar el numero de Comprobante")
                TextBox21.Focus()
            Else
                CodCompro = TextBox21.Tag
                existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox22.Text, Principal.EmpCodigo & " AND CODCOMPROBANTE = " & CodCompro & " ")
                If existeCompro = 0 Then
                    Mensaje("Comprobante de Ventas no Existe")
                    TextBox22.Text = ""
                    TextBox21.Focus()
                Else
                    TextBox22.Tag = existeCompro
                End If
            End If
        End If
    End Sub

    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim k As Short = Asc(e.KeyChar)
        If k = System.Windows.Forms.Keys.Enter Then
            TextBox21.Focus()
        End If
        If k = 42 Then
            Dim ds As New DataSet
            buscar_tabla("VENTAS", "NUMVENTA", "CODVENTA", "NUMVENTA")
            TextBox20.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMVENTA", "VENTAS", "CODVENTA", Val(campo_clave_tablas), Principal.EmpCodigo)
            TextBox20.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox20.Text = TextBox20.Text.Trim
            TextBox20.Tag = campo_clave_tablas
            e.Handled = True
        End If
        If k = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim k As Short = Asc(e.KeyChar)
        If k = System.Windows.Forms.Keys.Enter Then
            Button2.Focus()
        End If
        If k = 42 Then
            Dim ds As New DataSet
            buscar_tabla("VENTAS", "NUMVENTA", "CODVENTA", "NUMVENTA")
            TextBox22.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMVENTA", "VENTAS", "CODVENTA", Val(campo_clave_tablas), Principal.EmpCodigo)
            TextBox22.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox22.Text = TextBox22.Text.Trim
            TextBox22.Tag = campo_clave_tablas
            e.Handled = True
        End If
        If k = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub eliminar_det_ventas()

    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        If TextBox8.Text = "" Then
            Mensaje("Debe ingresar el numero de Comprobante")
            TextBox8.Focus()
        Else
            existeCompro = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox8.Text, Principal.EmpCodigo)
            If existeCompro = 0 Then
                Mensaje("Comprobante de Ventas no Existe")
                TextBox8.Text = ""
                TextBox8.Focus()
            End If
            detEntrega.Rows(Linea - 1).Item("Sucursal") = TextBox8.Text
        End If
    End Sub


    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        eliminar_det_ventas()
    End Sub

    Private Sub dgDetVentas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Try
            Dim MyGrid As DataGrid = CType(sender, DataGrid)
            Dim MyHitTestInfo As DataGrid.HitTestInfo = MyGrid.HitTest(e.X, e.Y)
            Linea_1 = dgDetVentas.Item(MyHitTestInfo.Row, 0)
            dgDetVentas.Select(MyHitTestInfo.Row)
            CargarLinea1()
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RadioButton1.Checked = False
        Panel2.Visible = True
        RadioButton1.Visible = True
        PictureBox3.Visible = True
        Borrar2.Visible = True
        dgDetEntregas.TableStyles.Clear()
        dgDetEntregas.DataSource = Nothing
        GroupBox3.Visible = False
    End Sub

    Private Sub dgDetEntregas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Try
            Dim MyGrid As DataGrid = CType(sender, DataGrid)
            Dim MyHitTestInfo As DataGrid.HitTestInfo = MyGrid.HitTest(e.X, e.Y)
            Linea_2 = dgDetEntregas.Item(MyHitTestInfo.Row, 0)
            dgDetEntregas.Select(MyHitTestInfo.Row)
            CargarLinea2()

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try
    End Sub

End Class
End Namespace
