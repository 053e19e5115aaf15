Option Compare Text
Imports System.Data.SqlClient
Namespace stock
Partial Public Class OrdenPreparacionJefe
    Inherits System.Windows.Forms.Form

    Private Sub ArmarConsulta()

        '///////////////////////////////////////
        '// ARMA LA CONSULTA PARA EL INFORME ///
        '///////////////////////////////////////
        condiciones = ""

        'LINEAS

        If TextBox14.Text <> "0" And TextBox15.Text <> "0" Then
            condiciones = condiciones + "AND P.CODLINEA >= '" & TextBox14.Tag & "' AND P.CODLINEA <= '" & TextBox15.Tag & "' "
        End If
        If TextBox14.Text <> "0" And TextBox15.Text = "0" Then
            condiciones = condiciones + "AND P.CODLINEA >= '" & TextBox14.Tag & "' "
        End If
        If TextBox14.Text = "0" And TextBox15.Text <> "0" Then
            condiciones = condiciones + "AND P.CODLINEA <= '" & TextBox15.Tag & "' "
        End If

        'RUBRO

        If TextBox16.Text <> "0" And TextBox18.Text <> "0" Then
            condiciones = condiciones + "AND P.CODRUBRO >= '" & TextBox16.Tag & "' AND P.CODRUBRO <= '" & TextBox18.Tag & "' "
        End If
        If TextBox16.Text <> "0" And TextBox18.Text = "0" Then
            condiciones = condiciones + "AND P.CODRUBRO >= '" & TextBox16.Tag & "' "
        End If
        If TextBox16.Text = "0" And TextBox18.Text <> "0" Then
            condiciones = condiciones + "AND P.CODRUBRO <= '" & TextBox18.Tag & "' "
        End If

        'NUMERO DE VENTA
        If TextBox20.Text <> "0" And TextBox22.Text <> "0" Then
            condiciones = condiciones + "AND V.CODVENTA >= '" & TextBox20.Tag & "' AND V.CODVENTA <= '" & TextBox22.Tag & "' "
        End If
        If TextBox20.Text <> "0" And TextBox22.Text = "0" Then
            condiciones = condiciones + "AND V.CODVENTA >= '" & TextBox20.Tag & "' "
        End If
        If TextBox20.Text = "0" And TextBox22.Text <> "0" Then
            condiciones = condiciones + "AND V.CODVENTA <= '" & TextBox22.Tag & "' "
        End If

    End Sub

    Function validaciones() As Boolean

        Dim a As Double, b As Double
        If TextBox14.Text.Trim.Length <> 0 And TextBox15.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox14.Text) And IsNumeric(TextBox15.Text) = True Then
                a = Val(TextBox14.Text)
                b = Val(TextBox15.Text)

                If a > b Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox14.Focus()

                    Return False
                End If
            Else
                If TextBox14.Text > TextBox15.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox14.Focus()
                    Return False
                End If
            End If
        End If

        If TextBox16.Text.Trim.Length <> 0 And TextBox18.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox16.Text) And IsNumeric(TextBox18.Text) = True Then
                a = Val(TextBox16.Text)
                b = Val(TextBox18.Text)

                If a > b Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox16.Focus()
                    Return False
                End If
            Else
                If TextBox16.Text > TextBox18.Text Then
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

    Private Sub cmdCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        GroupBox2.Visible = False
        limpiar_informe()
    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Keyascii As Short = Asc(e.KeyChar)

        If Keyascii = 13 Then
            TextBox15.Focus()
        End If

        If Keyascii = 42 Then '42 es la tecla * que representa la busqueda
            Dim Ds As DataSet = New DataSet

            buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA")

            TextBox14.DataBindings.Clear()
            Ds.Dispose()
            Ds.Clear()
            Ds = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", Campo_clave_tablas, EmpCodigo)
            TextBox14.DataBindings.Add(New Binding("Text", Ds, "Table.NUMCODIGO"))

            TextBox14.Text = TextBox14.Text.Trim
            TextBox14.Tag = Campo_clave_tablas
            e.Handled = True
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Keyascii As Short = Asc(e.KeyChar)

        If Keyascii = 13 Then
            TextBox16.Focus()
        End If

        If Keyascii = 42 Then '42 es la tecla * que representa la busqueda
            Dim Ds As DataSet = New DataSet

            buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA")

            TextBox15.DataBindings.Clear()
            Ds.Dispose()
            Ds.Clear()
            Ds = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", Campo_clave_tablas, EmpCodigo)
            TextBox15.DataBindings.Add(New Binding("Text", Ds, "Table.NUMCODIGO"))

            TextBox15.Text = TextBox15.Text.Trim
            TextBox15.Tag = Campo_clave_tablas
            e.Handled = True
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim a As String
        If TextBox15.Text = "" Or TextBox15.Text = "0" Then
            TextBox15.Text = "0"
        Else

            cmdGrabar.Enabled = True
            a = sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox15, Label16, "CODLINEA", "LINEA", "DESLINEA", "NUMLINEA", EmpCodigo)
            Mensaje(a)
            cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim a As String
        If TextBox14.Text = "" Or TextBox14.Text = "0" Then
            TextBox14.Text = "0"
        Else

            cmdGrabar.Enabled = True
            a = sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox14, Label15, "CODLINEA", "LINEA", "DESLINEA", "NUMLINEA", EmpCodigo)
            Mensaje(a)
            cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim a As String
        If TextBox16.Text = "" Or TextBox16.Text = "0" Then
            TextBox16.Text = "0"
        Else

            cmdGrabar.Enabled = True
            a = sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox16, Label17, "CODRUBRO", "RUBRO", "DESRUBRO", "NUMRUBRO", EmpCodigo)
            Mensaje(a)
            cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim a As String
        If TextBox18.Text = "" Or TextBox18.Text = "0" Then
            TextBox18.Text = "0"
        Else

            cmdGrabar.Enabled = True
            a = sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox18, Label18, "CODRUBRO", "RUBRO", "DESRUBRO", "NUMRUBRO", EmpCodigo)
            Mensaje(a)
            cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Keyascii As Short = Asc(e.KeyChar)

        If Keyascii = 13 Then
            TextBox19.Focus()
        End If

        If Keyascii = 42 Then '42 es la tecla * que representa la busqueda
            Dim Ds As DataSet = New DataSet


            buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO")

            TextBox18.DataBindings.Clear()
            Ds.Dispose()
            Ds.Clear()
            Ds = sentFuncion.DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", Campo_clave_tablas, EmpCodigo)
            TextBox18.DataBindings.Add(New Binding("Text", Ds, "Table.NUMCODIGO"))

            TextBox18.Text = TextBox18.Text.Trim
            TextBox18.Tag = Campo_clave_tablas
            e.Handled = True
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Keyascii As Short = Asc(e.KeyChar)

        If Keyascii = 13 Then
            TextBox18.Focus()
        End If

        If Keyascii = 42 Then '42 es la tecla * que representa la busqueda
            Dim Ds As DataSet = New DataSet

            buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO")

            TextBox16.DataBindings.Clear()
            Ds.Dispose()
            Ds.Clear()
            Ds = sentFuncion.DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", Campo_clave_tablas, EmpCodigo)
            TextBox16.DataBindings.Add(New Binding("Text", Ds, "Table.NUMCODIGO"))

            TextBox16.Text = TextBox16.Text.Trim
            TextBox16.Tag = Campo_clave_tablas
            e.Handled = True
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim a As String
        If TextBox19.Text = "" Or TextBox19.Text = "0" Then
            TextBox19.Text = "0"

        Else
            cmdGrabar.Enabled = True
            a = sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox19, Label22, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo)
            Mensaje(a)
            If Not (TextBox19.Tag = 0) Then
                Label22.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox19.Text, EmpCodigo, True)
            End If
            cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim a As String
        If TextBox21.Text = "" Or TextBox21.Text = "0" Then
            TextBox21.Text = "0"
        Else
            cmdGrabar.Enabled = True
            a = sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox21, Label23, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo)
            Mensaje(a)

            If Not (TextBox21.Tag = 0) Then
                Label23.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox21.Text, EmpCodigo, True)
            End If
            cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Keyascii), vbTextCompare) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox20.Focus()
            End If
        End If

        If Keyascii = 42 Then '42 es la tecla * que representa la busqueda
            Dim Ds As DataSet = New DataSet

            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")

            TextBox19.DataBindings.Clear()
            Ds.Dispose()
            Ds.Clear()
            Ds = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(Campo_clave_tablas), EmpCodigo)
            TextBox19.DataBindings.Add(New Binding("Text", Ds, "Table.NUMCODIGO"))

            TextBox19.Text = TextBox19.Text.Trim

            e.Handled = True
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Keyascii), vbTextCompare) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                TextBox22.Focus()
            End If
        End If

        If Keyascii = 42 Then '42 es la tecla * que representa la busqueda
            Dim Ds As DataSet = New DataSet

            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")

            TextBox21.DataBindings.Clear()
            Ds.Dispose()
            Ds.Clear()
            Ds = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(Campo_clave_tablas), EmpCodigo)
            TextBox21.DataBindings.Add(New Binding("Text", Ds, "Table.NUMCODIGO"))

            TextBox21.Text = TextBox21.Text.Trim

            e.Handled = True
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

        If TextBox20.Text = "" Or TextBox20.Text = "0" Then
            TextBox20.Text = "0"
        Else
            Dim CodigoComprobante As Long

            If TextBox19.Text = "" Or TextBox19.Text = "0" Then
                Mensaje("Debe ingresar el numero de Comprobante")
                TextBox19.Focus()
            Else
                CodigoComprobante = TextBox19.Tag

                existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox20.Text, EmpCodigo & " AND CODCOMPROBANTE = " & CodigoComprobante & " ", True)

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
        If TextBox22.Text = "" Or TextBox22.Text = "0" Then
            TextBox22.Text = "0"
        Else
            Dim CodigoComprobante As Long

            If TextBox21.Text = "" Or TextBox21.Text = "0" Then
                Mensaje("Debe ingresar el numero de Comprobante")
                TextBox21.Focus()
            Else

                CodigoComprobante = TextBox21.Tag
                existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox22.Text, EmpCodigo & " AND CODCOMPROBANTE = " & CodigoComprobante & " ", True)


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
        Dim Keyascii As Short = Asc(e.KeyChar)

        If Keyascii = 13 Then
            TextBox21.Focus()
        End If

        If Keyascii = 42 Then '42 es la tecla * que representa la busqueda
            Dim Ds As DataSet = New DataSet

            buscar_tabla("VENTAS", "NUMVENTA", "CODVENTA", "NUMVENTA")

            TextBox20.DataBindings.Clear()
            Ds.Dispose()
            Ds.Clear()
            Ds = sentFuncion.DsRecorrerTabla("NUMVENTA", "VENTAS", "CODVENTA", Val(Campo_clave_tablas), EmpCodigo)
            TextBox20.DataBindings.Add(New Binding("Text", Ds, "Table.NUMCODIGO"))

            TextBox20.Text = TextBox20.Text.Trim
            TextBox20.Tag = Campo_clave_tablas
            e.Handled = True
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Keyascii As Short = Asc(e.KeyChar)

        If Keyascii = 13 Then
            Button2.Focus()
        End If

        If Keyascii = 42 Then '42 es la tecla * que representa la busqueda
            Dim Ds As DataSet = New DataSet

            buscar_tabla("VENTAS", "NUMVENTA", "CODVENTA", "NUMVENTA")

            TextBox22.DataBindings.Clear()
            Ds.Dispose()
            Ds.Clear()
            Ds = sentFuncion.DsRecorrerTabla("NUMVENTA", "VENTAS", "CODVENTA", Val(Campo_clave_tablas), EmpCodigo)
            TextBox22.DataBindings.Add(New Binding("Text", Ds, "Table.NUMCODIGO"))

            TextBox22.Text = TextBox22.Text.Trim
            TextBox22.Tag = Campo_clave_tablas
            e.Handled = True
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub dgDetVentas_MouseUp(sender As Object, e As MouseEventArgs)
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo
            hti = dg.HitTest(e.X, e.Y)
            Linea_1 = dgDetVentas.Item(hti.Row, 0)
            dgDetVentas.Select(hti.Row)
            CargarLinea1()
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try
    End Sub

    Private Sub PictureBox2_Click(sender As Object, e As EventArgs)
        GroupBox3.Visible = False
        GroupBox1.Visible = True
        RadioButton1.Visible = True
        PictureBox3.Visible = True
        Borrar2.Visible = True
        Panel2.Visible = True
        dgDetEntregas.TableStyles.Clear()
        dgDetEntregas.DataSource = Nothing
    End Sub

    Private Sub dgDetEntregas_MouseUp(sender As Object, e As MouseEventArgs)
        Try
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo
            hti = dg.HitTest(e.X, e.Y)
            Linea_2 = dgDetEntregas.Item(hti.Row, 0)
            dgDetEntregas.Select(hti.Row)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
        End Try
    End Sub

    Private Sub Borrar2_Click_1(sender As Object, e As EventArgs)

    End Sub

    Private Sub PictureBox3_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs)
        Eliminar()
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            Dim c As Integer = detPreparar.Rows.Count
            For i = 1 To c
                detPreparar.Rows(i - 1)("CantidadApreparar") = detPreparar.Rows(i - 1)("CantidadVendida") - detPreparar.Rows(i - 1)("CantidadEntregada")
            Next
        Else
            Dim c As Integer = detPreparar.Rows.Count
            For i = 1 To c
                detPreparar.Rows(i - 1)("CantidadApreparar") = 0
            Next
        End If
        TextBox9.Focus()
    End Sub
End Class
End Namespace
