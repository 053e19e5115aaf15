Option Compare Text
Imports System.Data.SqlClient
Imports Funcion.Funcion
Imports System.Data


Namespace stock
Partial Public Class PendientesMercaderias
    Inherits System.Windows.Forms.Form

    Private Sub ArmarConsulta()

        condiciones = ""

        '*-*-*-*-*-*-*-Linea-*-*-*-*-*-*-
        If TextBox14.Text <> "0" And TextBox15.Text <> "0" Then
            condiciones &= "AND P.CODLINEA >= '" & TextBox14.Tag & "' " _
                        & "AND P.CODLINEA <= '" & TextBox15.Tag & "' "
        End If
        If TextBox14.Text <> "0" And TextBox15.Text = "0" Then
            condiciones &= "AND P.CODLINEA >= '" & TextBox14.Tag & "' "
        End If
        If TextBox14.Text = "0" And TextBox15.Text <> "0" Then
            condiciones &= "AND P.CODLINEA <= '" & TextBox15.Tag & "' "
        End If
        '*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-
        
        '*-*-*-*-*-*-*-Rubro-*-*-*-*-*-*-
        If TextBox16.Text <> "0" And TextBox18.Text <> "0" Then
            condiciones &= "AND P.CODRUBRO >= '" & TextBox16.Tag & "' " _
                        & "AND P.CODRUBRO <= '" & TextBox18.Tag & "' "
        End If
        If TextBox16.Text <> "0" And TextBox18.Text = "0" Then
            condiciones &= "AND P.CODRUBRO >= '" & TextBox16.Tag & "' "
        End If
        If TextBox16.Text = "0" And TextBox18.Text <> "0" Then
            condiciones &= "AND P.CODRUBRO <= '" & TextBox18.Tag & "' "
        End If
        '*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-

        '*-*-*-*-*-*-*-Ventas-*-*-*-*-*-*-
        If TextBox20.Text <> "0" And TextBox22.Text <> "0" Then
            condiciones &= "AND V.CODVENTA >= '" & TextBox20.Tag & "' " _
                        & "AND V.CODVENTA <= '" & TextBox22.Tag & "' "
        End If
        If TextBox20.Text <> "0" And TextBox22.Text = "0" Then
            condiciones &= "AND V.CODVENTA >= '" & TextBox20.Tag & "' "
        End If
        If TextBox20.Text = "0" And TextBox22.Text <> "0" Then
            condiciones &= "AND V.CODVENTA <= '" & TextBox22.Tag & "' "
        End If
        '*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-*-

    End Sub

      Function validaciones() As Boolean


        If TextBox14.Text.Trim.Length <> 0 And TextBox15.Text.Trim.Length <> 0 And TextBox15.Text.Trim <> "0" Then
            If IsNumeric(TextBox14.Text) And IsNumeric(TextBox15.Text) Then
                If Val(TextBox14.Text) > Val(TextBox15.Text) Then
                    MENSAJE("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox14.Focus()
                    Return False
                End If
            Else
                If TextBox14.Text > TextBox15.Text Then
                    MENSAJE("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox14.Focus()
                    Return False
                End If
            End If
        End If

        If TextBox16.Text.Trim.Length <> 0 And TextBox18.Text.Trim.Length <> 0 And TextBox18.Text.Trim <> "0" Then
            If IsNumeric(TextBox16.Text) And IsNumeric(TextBox18.Text) Then
                If Val(TextBox16.Text) > Val(TextBox18.Text) Then
                    MENSAJE("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox16.Focus()
                    Return False
                End If
            Else
                If TextBox16.Text > TextBox18.Text Then
                    MENSAJE("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox16.Focus()
                    Return False
                End If
            End If
        End If

        Return True

    End Function

    Private Sub Button2_Click(sender As Object, e As EventArgs)
        If validaciones() = True Then
            ArmarConsulta()
            Try
                InformeEntregas()
            Catch exc As Exception
                MsgBox(exc.ToString)
            End Try

        End If
        limpiar_informe()
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs)
        GroupBox2.Visible = True
        limpiar_informe()
        TextBox14.Focus()
    End Sub

    Private Sub cmdCerrar_Click(sender As Object, e As EventArgs)
        GroupBox2.Visible = False
        limpiar_informe()

    End Sub

    Private Sub TextBox14_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = Keys.Enter Then
            TextBox15.Focus()
        End If
        If key = 42 Then
            Dim ds As New DataSet
            buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA")
            TextBox14.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", Campo_clave_tablas, Principal.EmpCodigo)
            TextBox14.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox14.Text = TextBox14.Text.Trim
            TextBox14.Tag = Campo_clave_tablas
            e.Handled = 1
        End If
        If key = 0 Then
            e.Handled = 1
        End If


    End Sub
    Private Sub TextBox15_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = Keys.Enter Then
            TextBox16.Focus()
        End If
        If key = 42 Then
            Dim ds As New DataSet
            buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA")
            TextBox15.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", Campo_clave_tablas, Principal.EmpCodigo)
            TextBox15.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox15.Text = TextBox15.Text.Trim
            TextBox15.Tag = Campo_clave_tablas
            e.Handled = 1
        End If
        If key = 0 Then
            e.Handled = 1
        End If
    End Sub


    Private Sub TextBox15_Validated(sender As Object, e As EventArgs) Handles TextBox15.Validated
        If TextBox15.Text = "" Or TextBox15.Text = "0" Then
            TextBox15.Text = "0"
            Exit Sub
        End If
        cmdGrabar.Enabled = True
        MENSAJE(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox15, Label16, "CODLINEA", "LINEA", "DESLINEA", "NUMLINEA", Principal.EmpCodigo))
        cmdGrabar.Enabled = False

    End Sub

    Private Sub TextBox14_Validated(sender As Object, e As EventArgs) Handles TextBox14.Validated

        If TextBox14.Text = "" Or TextBox14.Text = "0" Then
            TextBox14.Text = "0"
            Exit Sub
        End If
        cmdGrabar.Enabled = True
        MENSAJE(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox14, Label15, "CODLINEA", "LINEA", "DESLINEA", "NUMLINEA", Principal.EmpCodigo))
        cmdGrabar.Enabled = False


    End Sub

    Private Sub TextBox16_Validated(sender As Object, e As EventArgs) Handles TextBox16.Validated

        If TextBox16.Text = "" Or TextBox16.Text = "0" Then
            TextBox16.Text = "0"
            Exit Sub
        End If
        cmdGrabar.Enabled = True
        MENSAJE(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox16, Label17, "CODRUBRO", "RUBRO", "DESRUBRO", "NUMRUBRO", Principal.EmpCodigo))
        cmdGrabar.Enabled = False

    End Sub

    Private Sub TextBox18_Validated(sender As Object, e As EventArgs)

        If TextBox18.Text = "" Or TextBox18.Text = "0" Then
            TextBox18.Text = "0"
            Exit Sub
        End If
        cmdGrabar.Enabled = True
        MENSAJE(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox18, Label18, "CODRUBRO", "RUBRO", "DESRUBRO", "NUMRUBRO", Principal.EmpCodigo))
        cmdGrabar.Enabled = False

    End Sub

    Private Sub TextBox18_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim key As Short = Asc(e.KeyChar)
        If key = Keys.Enter Then
            TextBox19.Focus()
        End If
        If key = 42 Then
            Dim ds As New DataSet
            buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO")
            TextBox18.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", Campo_clave_tablas, Principal.EmpCodigo)
            TextBox18.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox18.Text = TextBox18.Text.Trim
            TextBox18.Tag = Campo_clave_tablas
            e.Handled = 1
        End If
        If key = 0 Then
            e.Handled = 1
        End If

    End Sub

    Private Sub TextBox16_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = Keys.Enter Then
            TextBox18.Focus()
        End If
        If key = 42 Then
            Dim ds As New DataSet
            buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO")
            TextBox16.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", Campo_clave_tablas, Principal.EmpCodigo)
            TextBox16.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox16.Text = TextBox16.Text.Trim
            TextBox16.Tag = Campo_clave_tablas
            e.Handled = 1
        End If
        If key = 0 Then
            e.Handled = 1
        End If
    End Sub

    Private Sub TextBox19_Validated(sender As Object, e As EventArgs)


        If TextBox19.Text = "" Or TextBox19.Text = "0" Then
            TextBox19.Text = "0"
            Exit Sub
        End If
        cmdGrabar.Enabled = True
        MENSAJE(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox19, Label22, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo))
        If TextBox19.Tag <> 0 Then
            Label22.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox19.Text, Principal.EmpCodigo, True)
        End If

        cmdGrabar.Enabled = False

    End Sub

    Private Sub TextBox21_Validated(sender As Object, e As EventArgs)

        If TextBox21.Text = "" Or TextBox21.Text = "0" Then
            TextBox21.Text = "0"
            Exit Sub
        End If
        cmdGrabar.Enabled = True
        MENSAJE(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox21, Label23, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo))
        If TextBox21.Tag <> 0 Then
            Label23.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox21.Text, Principal.EmpCodigo, True)
        End If

        cmdGrabar.Enabled = False

    End Sub

    Private Sub TextBox19_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim key As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(key), CompareMethod.Text) = 0 Then
            key = 0
        Else
            If key = Keys.Enter Then
                TextBox20.Focus()
            End If
        End If
        If key = 42 Then
            Dim ds As New DataSet
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            TextBox19.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(Campo_clave_tablas), Principal.EmpCodigo)
            TextBox19.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox19.Text = TextBox19.Text.Trim
            e.Handled = 1
        End If
        If key = 0 Then
            e.Handled = 1
        End If

    End Sub

    Private Sub TextBox21_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim key As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(key), CompareMethod.Text) = 0 Then
            key = 0
        Else
            If key = Keys.Enter Then
                TextBox22.Focus()
            End If
        End If
        If key = 42 Then
            Dim ds As New DataSet
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            TextBox21.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(Campo_clave_tablas), Principal.EmpCodigo)
            TextBox21.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox21.Text = TextBox21.Text.Trim
            e.Handled = 1
        End If
        If key = 0 Then
            e.Handled = 1
        End If
    End Sub

    Private Sub TextBox20_Validated(sender As Object, e As EventArgs)
        Dim FacTemp As Long
        If TextBox20.Text = "" Or TextBox20.Text = "0" Then
            TextBox20.Text = "0"
            Exit Sub
        End If
        If TextBox19.Text = "" Or TextBox19.Text = "0" Then
            MENSAJE("Debe ingresar el numero de Comprobante")
            TextBox19.Focus()
            Exit Sub
        End If

        FacTemp = TextBox19.Tag
        existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox20.Text, "" & Principal.EmpCodigo & " AND CODCOMPROBANTE = " & FacTemp & " ", True)

        If existeCompro = 0 Then
            MENSAJE("Comprobante de Ventas no Existe")

            TextBox20.Text = ""
            TextBox19.Focus()

        Else
            TextBox20.Tag = existeCompro
        End If

    End Sub

    Private Sub TextBox22_Validated(sender As Object, e As EventArgs)
        Dim FacTemp As Long
        If TextBox22.Text = "" Or TextBox22.Text = "0" Then
            TextBox22.Text = "0"
            Exit Sub
        End If
        If TextBox21.Text = "" Or TextBox21.Text = "0" Then
            MENSAJE("Debe ingresar el numero de Comprobante")
            TextBox21.Focus()
            Exit Sub
        End If

        FacTemp = TextBox21.Tag
        existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox22.Text, "" & Principal.EmpCodigo & " AND CODCOMPROBANTE = " & FacTemp & " ", True)

        If existeCompro = 0 Then
            MENSAJE("Comprobante de Ventas no Existe")

            TextBox22.Text = ""
            TextBox21.Focus()

        Else
            TextBox22.Tag = existeCompro
        End If

    End Sub

    Private Sub TextBox20_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim key As Short = Asc(e.KeyChar)
        If key = Keys.Enter Then
            TextBox21.Focus()
        End If
        If key = 42 Then
            Dim ds As New DataSet
            buscar_tabla("VENTAS", "NUMVENTA", "CODVENTA", "NUMVENTA")
            TextBox20.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMVENTA", "VENTAS", "CODVENTA", Val(Campo_clave_tablas), Principal.EmpCodigo)
            TextBox20.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox20.Text = TextBox20.Text.Trim
            TextBox20.Tag = Campo_clave_tablas
            e.Handled = 1
        End If
        If key = 0 Then
            e.Handled = 1
        End If

    End Sub
    Private Sub TextBox22_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim key As Short = Asc(e.KeyChar)
        If key = Keys.Enter Then
            Button2.Focus()
        End If
        If key = 42 Then
            Dim ds As New DataSet
            buscar_tabla("VENTAS", "NUMVENTA", "CODVENTA", "NUMVENTA")
            TextBox22.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMVENTA", "VENTAS", "CODVENTA", Val(Campo_clave_tablas), Principal.EmpCodigo)
            TextBox22.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox22.Text = TextBox22.Text.Trim
            TextBox22.Tag = Campo_clave_tablas
            e.Handled = 1
        End If
        If key = 0 Then
            e.Handled = 1
        End If
    End Sub

    Private Sub TextBox8_Validated(sender As Object, e As EventArgs) Handles TextBox8.Validated
        If TextBox8.Text <> "" Then
            existeCompro = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox8.Text, "" & Principal.EmpCodigo & "", True)

            If existeCompro = 0 Then
                MENSAJE("Comprobante de Ventas no Existe")

                TextBox8.Text = ""
                TextBox8.Focus()

            End If
            detEntrega.Rows(Me.Linea - 1)("Sucursal") = TextBox8.Text
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub dgDetVentas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            Dim myDataGrid As DataGrid
            myDataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo
            hti = myDataGrid.HitTest(e.X, e.Y)

            Linea_1 = dgDetVentas.Item(hti.Row, 0)
            dgDetVentas.Select(hti.Row)
            CargarLinea1()
        Catch exc As Exception
            MsgBox(exc.ToString)
        Finally
 
        End Try
    End Sub

    Private Sub PictureBox2_Click(sender As Object, e As EventArgs)
        RadioButton1.Checked = False
        Panel2.Visible = True
        RadioButton1.Visible = True
        PictureBox3.Visible = True
        Borrar2.Visible = True
        dgDetEntregas.TableStyles.Clear()
        dgDetEntregas.DataSource = Nothing
        GroupBox3.Visible = False
    End Sub


    Private Sub dgDetEntregas_MouseUp(sender As Object, e As MouseEventArgs)
        Try
            Dim myDataGrid As DataGrid
            myDataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo
            hti = myDataGrid.HitTest(e.X, e.Y)

            Linea_2 = dgDetEntregas.Item(hti.Row, 0)
            dgDetEntregas.Select(hti.Row)
            CargarLinea2()
        Catch exc As Exception
            MsgBox(exc.ToString)
        Finally

        End Try

    End Sub


End Class

End Namespace
