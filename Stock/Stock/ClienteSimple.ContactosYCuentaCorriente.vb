' Manages the client form's contacts grid, its bank-account grid and several code-entry text
' boxes. MakeTableContacto and MakeTableDatos build empty typed tables. cargadetalle and
' cargardatosctacte then clear those tables and, when the client whose key is in TextBox1.Tag has
' rows, swap in tables loaded through sentCliente before restyling the grids. The key handlers
' share one pattern: characters absent from StringCadena are swallowed, Enter moves focus along a
' fixed field order, and an asterisk opens Buscar_Tabla. Its choice comes back through the shared
' Campo_*_tablas fields into the box's Tag (key), Text (number) and a label (description).
Option Strict Off
Option Explicit On
Imports Funcion.Funcion
Imports WinPopup.WinPopup
Imports System.Data
Imports System.Windows.Forms

Namespace Stock
Partial Public Class ClienteSimple
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Contacts of the current client. It must be created by MakeTableContacto before cargadetalle
    ''' runs, because cargadetalle reads its Rows first; a successful load replaces it with the
    ''' table returned by sentCliente.CargoContacto.
    ''' </summary>
    Dim dtContacto As DataTable
    ''' <summary>
    ''' Bank-account rows of the current client. cargardatosctacte clears its rows without a null
    ''' check, so MakeTableDatos must run before that method.
    ''' </summary>
    Dim dtDatos As DataTable

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents dgcontacto As System.Windows.Forms.DataGrid
    Friend WithEvents dgdatos As System.Windows.Forms.DataGrid
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label

    ''' <summary>
    ''' Loads the contact grid for the client key held in TextBox1.Tag. Validar_Tabla counts
    ''' NOMBRECONTACTO2 rows for that client and company. Only a count above zero triggers the load
    ''' and rebinding. With a count of zero the grid keeps its previous source, whose rows were just
    ''' cleared if that source is dtContacto. MakeTableStyle runs in both branches, so the grid
    ''' layout is reapplied even when nothing is loaded.
    ''' </summary>
    Private Sub cargadetalle()
        Dim ds As New DataSet
        ' The Count test skips clearing a table that is already empty; dtContacto itself must not
        ' be Nothing at this point.
        If dtContacto.Rows.Count > 0 Then dtContacto.Rows.Clear()
        If funcion.Validar_Tabla("CODNOMBRECONTACTO2", "NOMBRECONTACTO2", "CODCLIENTE", TextBox1.Tag, EmpCodigo) > 0 Then
            dtContacto = sentCliente.CargoContacto(TextBox1.Tag, EmpCodigo)
            dgcontacto.DataSource = dtContacto
            MakeTableStyle()
        Else
            MakeTableStyle()
        End If
    End Sub

    ''' <summary>
    ''' Same flow as cargadetalle, applied to the client's bank accounts in CLIENTESCTABANCARIA and
    ''' the dgdatos grid. The rows are cleared unconditionally first, so a client without accounts
    ''' leaves the bound table empty rather than showing the previous client's rows.
    ''' </summary>
    Private Sub cargardatosctacte()
        Dim ds As New DataSet
        dtDatos.Rows.Clear()
        If funcion.Validar_Tabla("CODCLIENTE", "CLIENTESCTABANCARIA", "CODCLIENTE", TextBox1.Tag, EmpCodigo) > 0 Then
            dtDatos = sentCliente.DatosCtaCte(TextBox1.Tag, EmpCodigo)
            dgdatos.DataSource = dtDatos
            MakeTableStyleDatos()
        Else
            MakeTableStyleDatos()
        End If

    End Sub

    ''' <summary>
    ''' Builds an empty contacts table with an Int64 CODIGO column and string NOMBRE and CARGO
    ''' columns. It replaces any earlier dtContacto instance, so a grid still bound to the old
    ''' instance is not affected.
    ''' </summary>
    Private Sub MakeTableContacto()
        dtContacto = New DataTable("dtContacto")
        dtContacto.Clear()

        Dim col_codigo As DataColumn
        Dim col_nombre As DataColumn
        Dim col_cargo As DataColumn

        col_codigo = New DataColumn("CODIGO", System.Type.GetType("System.Int64"))
        col_nombre = New DataColumn("NOMBRE", System.Type.GetType("System.String"))
        col_cargo = New DataColumn("CARGO", System.Type.GetType("System.String"))

        dtContacto.Columns.Add(col_codigo)
        dtContacto.Columns.Add(col_nombre)
        dtContacto.Columns.Add(col_cargo)


    End Sub

    ''' <summary>
    ''' Builds the empty bank-account table: an Int64 CODIGO column plus string BANCO, TITULAR and
    ''' CUENTA columns. The instance is reassigned, never reused.
    ''' </summary>
    Private Sub MakeTableDatos()
        dtDatos = New DataTable("dtDatos")
        dtDatos.Clear()

        Dim col_codigo As DataColumn
        Dim col_BANCO As DataColumn
        Dim col_TITULAR As DataColumn
        Dim col_CUENTA As DataColumn


        col_codigo = New DataColumn("CODIGO", System.Type.GetType("System.Int64"))
        col_BANCO = New DataColumn("BANCO", System.Type.GetType("System.String"))
        col_TITULAR = New DataColumn("TITULAR", System.Type.GetType("System.String"))
        col_CUENTA = New DataColumn("CUENTA", System.Type.GetType("System.String"))

        dtDatos.Columns.Add(col_codigo)
        dtDatos.Columns.Add(col_BANCO)
        dtDatos.Columns.Add(col_TITULAR)
        dtDatos.Columns.Add(col_CUENTA)

    End Sub

    ''' <summary>
    ''' Replaces every table style of dgcontacto with one style of three columns whose widths total
    ''' 80 + 350 + 239 = 669 pixels, and makes the grid read-only. A DataGrid applies a table style
    ''' only to a bound list whose table name matches the style's MappingName, here "CONTACTO".
    ''' </summary>
    Private Sub MakeTableStyle()
        Dim newTableStyle As New DataGridTableStyle
        newTableStyle.MappingName = "CONTACTO"
        newTableStyle.HeaderBackColor = Color.DarkSeaGreen
        newTableStyle.HeaderForeColor = Color.White

        Dim categoryCodigo As New DataGridTextBoxColumn
        categoryCodigo.MappingName = "Codigo"
        categoryCodigo.HeaderText = "CODIGO"
        categoryCodigo.Width = 80

        Dim categoryNombre As New DataGridTextBoxColumn
        categoryNombre.MappingName = "Nombre"
        categoryNombre.HeaderText = "NOMBRE"
        categoryNombre.Width = 350

        Dim categoryCargo As New DataGridTextBoxColumn
        categoryCargo.MappingName = "Cargo"
        categoryCargo.HeaderText = "CARGO"
        categoryCargo.Width = 239

        newTableStyle.GridColumnStyles.Add(categoryCodigo)
        newTableStyle.GridColumnStyles.Add(categoryNombre)
        newTableStyle.GridColumnStyles.Add(categoryCargo)

        dgcontacto.TableStyles.Clear()
        dgcontacto.TableStyles.Add(newTableStyle)
        dgcontacto.ReadOnly = True
    End Sub

    ''' <summary>
    ''' Bank-account counterpart of MakeTableStyle. It shows BANCO, TITULAR and CUENTA at widths
    ''' totalling 150 + 280 + 239 = 669 pixels. It defines no style for the CODIGO column, and it
    ''' takes effect only for a table named "DATOS".
    ''' </summary>
    Private Sub MakeTableStyleDatos()
        Dim newTableStyle As New DataGridTableStyle
        newTableStyle.MappingName = "DATOS"
        newTableStyle.HeaderBackColor = Color.DarkSeaGreen
        newTableStyle.HeaderForeColor = Color.White

        Dim categoryBanco As New DataGridTextBoxColumn
        categoryBanco.MappingName = "BANCO"
        categoryBanco.HeaderText = "BANCO"
        categoryBanco.Width = 150

        Dim categoryTitular As New DataGridTextBoxColumn
        categoryTitular.MappingName = "TITULAR"
        categoryTitular.HeaderText = "TITULAR"
        categoryTitular.Width = 280

        Dim categoryCuenta As New DataGridTextBoxColumn
        categoryCuenta.MappingName = "CUENTA"
        categoryCuenta.HeaderText = "CUENTA"
        categoryCuenta.Width = 239

        newTableStyle.GridColumnStyles.Add(categoryBanco)
        newTableStyle.GridColumnStyles.Add(categoryTitular)
        newTableStyle.GridColumnStyles.Add(categoryCuenta)

        dgdatos.TableStyles.Clear()
        dgdatos.TableStyles.Add(newTableStyle)
        dgdatos.ReadOnly = True

    End Sub

    Private Sub TextBox23_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox23.TextChanged

    End Sub

    Private Sub TextBox18_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox18.TextChanged

    End Sub

    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint

    End Sub

    Private Sub TextBox24_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox24.TextChanged

    End Sub

    ''' <summary>
    ''' Route code entry. The key is zeroed, and so swallowed, when its character is not in
    ''' StringCadena. Enter (13) moves focus to TxtMoneda1. An asterisk (42) opens the RUTAS search
    ''' and is never typed into the box.
    ''' </summary>
    Private Sub TextBox24_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TxtMoneda1.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("RUTAS", "DESRUTA", "CODRUTA", "NUMRUTA", "Buscar Ruta")
            ' Buscar_Tabla reports its selection through shared fields; a key of 0 means nothing
            ' was chosen, so the box and Label47 are left as they were.
            If Campo_clave_tablas <> 0 Then
                TextBox24.Tag = Campo_clave_tablas
                TextBox24.Text = Campo_numero_tablas
                Label47.Text = Campo_descripcion_tablas
            End If ' FIN: If Campo_clave_tablas <> 0 Then
            KeyAscii = 0
        End If ' FIN: If KeyAscii = 42 Then
        ' Only zeroed keys are marked handled, so Enter still reaches the text box after the focus
        ' change.
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Arrow keys step between fields: Up goes to TextBox18, Down to TxtMoneda1. Marking the key
    ''' handled stops the box from also moving its caret.
    ''' </summary>
    Private Sub TextBox24_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox24.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Hands the route box, its description label and the save button to a shared validator for the
    ''' RUTAS table scoped to EmpCodigo, and shows whatever text the validator returns.
    ''' </summary>
    Private Sub TextBox24_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox24, Label47, "CODRUTA", "RUTAS", "DESRUTA", "NUMRUTA", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Same validation as TextBox24_Validated, run against the RUBROCLIENTE table with Label49 as
    ''' the description label.
    ''' </summary>
    Private Sub TextBox25_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox25.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox25, Label49, "CODRUBROCLIENTE", "RUBROCLIENTE", "DESRUBROCLIENTE", "NUMRUBROCLIENTE", EmpCodigo))
    End Sub

    Private Sub TextBox25_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        ' Enter ends this page of the form: only Panel1 stays visible and Fecha1 gets focus.
        ' KeyAscii is zeroed so the key is swallowed and the asterisk branch below cannot run.
        If KeyAscii = 13 Then Panel0.Visible = False : Panel1.Visible = True : Panel2.Visible = False : Panel3.Visible = False : Panel4.Visible = False : Fecha1.Focus() : KeyAscii = 0
        If KeyAscii = 42 Then
            Buscar_Tabla("RUBROCLIENTE", "DESRUBROCLIENTE", "CODRUBROCLIENTE", "NUMRUBROCLIENTE", "Buscar Tipo de Cliente")
            If Campo_clave_tablas <> 0 Then
                TextBox25.Tag = Campo_clave_tablas
                TextBox25.Text = Campo_numero_tablas
                ' Unlike the route box, the description is fetched again from RUBROCLIENTE by the
                ' chosen key instead of being taken from Campo_descripcion_tablas.
                Label49.Text = funcion.Descripcion_Tabla("DESRUBROCLIENTE", "RUBROCLIENTE", "CODRUBROCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If ' FIN: If Campo_clave_tablas <> 0 Then
            KeyAscii = 0
        End If ' FIN: If KeyAscii = 42 Then
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up moves to TextBox6 and Down to TextBox1, which makes TextBox25 the field between them in
    ''' arrow-key order.
    ''' </summary>
    Private Sub TextBox25_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox25.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub


    ''' <summary>
    ''' Opens the Stock.Cliente report in a maximized VerInformes window with the group tree hidden.
    ''' Both objects are stored in the shared ver and reporte fields, so each call replaces the
    ''' previous references. Show is non-modal, so this method returns while the viewer stays open.
    ''' </summary>
    Private Sub infCliente()
        ver = New VerInformes
        reporte = New Stock.Cliente


        ver.MyCrystalReportViewer1.DisplayGroupTree = False
        ver.MyCrystalReportViewer1.ReportSource = reporte
        ver.WindowState = FormWindowState.Maximized
        ver.Show()


    End Sub


    Private Sub Txtciudadset_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txtciudadset.TextChanged

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' Resolves the city box only while cmdGrabar is enabled. Blank text sets Tag to 0. Numeric
    ''' text is treated as a CIUDADDE code: for input "15", a description other than "0" moves 15
    ''' into Tag and puts "city \ district \ department" in Text, while "0" counts as not found and
    ''' clears the box. Non-numeric text is taken as a description already shown: with Tag 0 the
    ''' user is asked for a code, otherwise the text is rebuilt from Tag.
    ''' </summary>
    Private Sub Txtciudadset_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txtciudadset.Validated
        Dim r As String
        If cmdGrabar.Enabled Then
            If Txtciudadset.Text.Trim = "" Then
                Txtciudadset.Tag = 0
            Else
                If IsNumeric(Txtciudadset.Text) Then
                    ' The first argument is a column expression that joins three columns with " \
                    ' ", giving the same display format that the asterisk search builds in
                    ' Txtciudadset_KeyPress.
                    r = funcion.Descripcion_Tabla("DESCIUDADDE + ' \ ' + DESDISTRITO + ' \ ' + DESDEPARTAMENTO", "CIUDADDE", "CODCIUDADDE", Txtciudadset.Text, EmpCodigo)
                    If r <> "0" Then
                        Txtciudadset.Tag = Txtciudadset.Text
                        Txtciudadset.Text = r
                    Else
                        Mensaje("Código no existe")
                        Txtciudadset.Tag = 0
                        Txtciudadset.Text = ""
                        Txtciudadset.Focus()
                    End If
                Else
                    If Txtciudadset.Tag = 0 Then
                        Mensaje("Ingrese el código o utilice el buscador")
                        Txtciudadset.Text = ""
                        Txtciudadset.Focus()
                    Else
                        Txtciudadset.Text = funcion.Descripcion_Tabla("DESCIUDADDE + ' \ ' + DESDISTRITO + ' \ ' + DESDEPARTAMENTO", "CIUDADDE", "CODCIUDADDE", Txtciudadset.Tag, EmpCodigo)

                    End If
                End If
            End If
        End If
    End Sub

    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub

    Private Sub TXTEMAIL2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXTEMAIL2.TextChanged

    End Sub

    ''' <summary>
    ''' Enter moves to TextBox12. An asterisk opens the city search with extra district and
    ''' department columns. A chosen key goes into Tag, and Text is assembled from the returned
    ''' description plus two separate lookups, so a later Validated pass with non-numeric text and a
    ''' nonzero Tag reproduces the same string.
    ''' </summary>
    Private Sub Txtciudadset_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txtciudadset.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox12.Focus()
        If KeyAscii = 42 Then
            Buscar_Tabla("CIUDADDE", "DESCIUDADDE", "CODCIUDADDE", "CODCIUDADDE", "Buscar Ciudad SET", , , , "DESDISTRITO", "Distrito", "DESDEPARTAMENTO", "Departamento")
            If Campo_clave_tablas <> 0 Then
                Txtciudadset.Tag = Campo_clave_tablas
                Dim ciudad As String = funcion.Descripcion_Tabla("DESDISTRITO", "CIUDADDE", "CODCIUDADDE", Txtciudadset.Tag, EmpCodigo)
                Dim departamento As String = funcion.Descripcion_Tabla("DESDEPARTAMENTO", "CIUDADDE", "CODCIUDADDE", Txtciudadset.Tag, EmpCodigo)
                Txtciudadset.Text = Campo_descripcion_tablas + " \ " + ciudad + " \ " + departamento
            End If
            KeyAscii = 0
        End If ' FIN: If KeyAscii = 42 Then
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtEmailSet_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEmailSet.TextChanged

    End Sub

    ''' <summary>
    ''' Filters keys through StringCadena; Enter moves focus on to txtEmailSet.
    ''' </summary>
    Private Sub TXTEMAIL2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXTEMAIL2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then txtEmailSet.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub


    Private Sub txtNroCasa_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNroCasa.TextChanged

    End Sub

    ''' <summary>
    ''' Enter continues the field order from txtEmailSet to TextBox11; characters outside
    ''' StringCadena are swallowed.
    ''' </summary>
    Private Sub txtEmailSet_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEmailSet.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then TextBox11.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox25_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox25.TextChanged

    End Sub


    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub TextBox19_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged

    End Sub

    ''' <summary>
    ''' House-number box: keys outside StringCadena are dropped, and Enter hands focus to the city
    ''' box Txtciudadset, which then continues to TextBox12.
    ''' </summary>
    Private Sub txtNroCasa_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNroCasa.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then Txtciudadset.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

End Class
End Namespace
