' Drives a report filter panel on the OrdenPreparacion form, where pairs of from/to text boxes
' bound LINEA, RUBRO and VENTAS codes. KeyPress handlers move focus along the boxes on Enter.
' Pressing '*' opens a lookup, binds the box to the chosen row and keeps that row's key in Tag.
' Validated handlers turn an empty box into "0", meaning no bound, and check typed codes against
' their tables. On the report button, validaciones checks the range order, ArmarConsulta turns the
' Tag keys into AND fragments in the shared condiciones field, and InformeEntregas is called.
' Option Compare Text makes every string comparison here case-insensitive.
Option Compare Text

Imports MetroFramework
Imports Funcion.Fecha
Imports Funcion.Cadena
Imports Funcion.Sistema
Imports Funcion.Cargar
Imports System.Data.OleDb
Imports System.IO
Imports TxtConta

Namespace stock
Partial Public Class OrdenPreparacion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Gets the application path from AppPath(False) and, if it ends in "bin" in any letter case,
    ''' cuts four characters to remove that folder and its separator. For example, "C:\App\bin" (10
    ''' characters) keeps Substring(0, 6), giving "C:\App".
    ''' </summary>
    Public Sub InformeEntregas()
        Dim Path As String
        Dim User As New Funcion.Sistema
        Dim rptinfor As New SentInformes.Informes
        Dim sPathVisor As New VerInformes
        Path = User.AppPath(False)
        Dim sEndonde As String
        sEndonde = Path.Substring(Path.Length - 3, 3)
        If sEndonde = "bin" Then
            Path = Path.Substring(0, Path.Length - 4)
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds condiciones from scratch on every call, so conditions from a previous report never
    ''' carry over. Each fragment starts with "AND " and ends with a space, so the caller can append
    ''' them after its own WHERE clause. A box whose Text is "0" sets no bound. The value written
    ''' into the SQL is the box's Tag key, not its visible Text.
    ''' </summary>
    Private Sub ArmarConsulta()
        condiciones = ""

        ' When both bounds are set, both are written. For example, TextBox14.Tag = 12 and
        ' TextBox15.Tag = 30 give "AND P.CODLINEA >= '12' AND P.CODLINEA <= '30' ". With only the
        ' from box set, only the >= half is written. With both boxes at "0", nothing is added.
        If TextBox14.Text <> "0" And TextBox15.Text <> "0" Then
            condiciones = condiciones & "AND P.CODLINEA >= '" & TextBox14.Tag & "' AND P.CODLINEA <= '" & TextBox15.Tag & "' "
        End If

        If TextBox14.Text <> "0" And TextBox15.Text = "0" Then
            condiciones = condiciones & "AND P.CODLINEA >= '" & TextBox14.Tag & "' "
        End If

        If TextBox14.Text = "0" And TextBox15.Text <> "0" Then
            condiciones = condiciones & "AND P.CODLINEA <= '" & TextBox15.Tag & "' "
        End If

        ' Same three cases for the RUBRO range, using the keys left in Tag by the RUBRO lookups or
        ' validations.
        If TextBox16.Text <> "0" And TextBox18.Text <> "0" Then
            condiciones = condiciones & "AND P.CODRUBRO >= '" & TextBox16.Tag & "' AND P.CODRUBRO <= '" & TextBox18.Tag & "' "
        End If

        If TextBox16.Text <> "0" And TextBox18.Text = "0" Then
            condiciones = condiciones & "AND P.CODRUBRO >= '" & TextBox16.Tag & "' "
        End If

        If TextBox16.Text = "0" And TextBox18.Text <> "0" Then
            condiciones = condiciones & "AND P.CODRUBRO <= '" & TextBox18.Tag & "' "
        End If

        ' The VENTAS range uses TextBox20/TextBox22.Tag, which hold either the key from a '*'
        ' lookup or the existeCompro value found when the number was validated.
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
    ''' <summary>
    ''' Checks only the LINEA and RUBRO ranges; the VENTAS range is not compared here. On the first
    ''' out-of-order pair it shows a message, focuses the from box and returns False. Empty boxes
    ''' skip the check.
    ''' </summary>
    Public Function validaciones() As Boolean
        If TextBox14.Text.Trim.Length <> 0 And TextBox15.Text.Trim.Length <> 0 Then
            ' Numeric pairs are compared by value, so "9" to "10" passes. A plain text comparison
            ' would have put "10" before "9".
            If IsNumeric(TextBox14.Text) = True And IsNumeric(TextBox15.Text) = True Then
                If Val(TextBox14.Text) > Val(TextBox15.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox14.Focus()
                    Return False
                End If
            Else
                ' When either side is not numeric, the comparison is a case-insensitive text
                ' comparison because of Option Compare Text.
                If TextBox14.Text > TextBox15.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox14.Focus()
                    Return False
                End If
            End If
        End If

        ' Same rule for the RUBRO pair, with focus returned to TextBox16 on failure.
        If TextBox16.Text.Trim.Length <> 0 And TextBox18.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox16.Text) = True And IsNumeric(TextBox18.Text) = True Then
                If Val(TextBox16.Text) > Val(TextBox18.Text) Then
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
    ''' <summary>
    ''' Runs the report only when validaciones passes. ArmarConsulta must come before
    ''' InformeEntregas, because it fills the condiciones field the report step reads. Any exception
    ''' from the report step is shown in full in a message box.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If validaciones() = True Then
            ArmarConsulta()
            Try
                InformeEntregas()
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End If
        ' The panel is cleared whether or not validation passed.
        limpiar_informe()
    End Sub
    ''' <summary>
    ''' Opens the filter panel empty, with the cursor in the first LINEA box.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        GroupBox2.Visible = True
        limpiar_informe()
        TextBox14.Focus()
    End Sub


    Private Sub cmdCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GroupBox2.Visible = False
        limpiar_informe()
    End Sub

    ''' <summary>
    ''' Enter (13) moves to the LINEA "to" box. Asterisk (42) runs the LINEA lookup.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox15.Focus()
        End If
        If KeyAscii = 42 Then
            Dim consulta As New DataSet
            ' buscar_tabla runs first, because the key it leaves in Campo_clave_tablas is read
            ' right after to load the chosen row and to fill Tag.
            buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA")
            ' Existing bindings are cleared first, because WinForms rejects a second binding on
            ' the same Text property.
            TextBox14.DataBindings.Clear()
            consulta.Dispose()
            consulta.Clear()
            consulta = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", Campo_clave_tablas, EmpCodigo)
            ' Binds Text to NUMCODIGO of the first table in the returned DataSet, so the box shows
            ' the chosen row's number.
            TextBox14.DataBindings.Add(New System.Windows.Forms.Binding("Text", consulta, "Table.NUMCODIGO"))
            TextBox14.Text = TextBox14.Text.Trim
            ' The key stored here is what ArmarConsulta writes into the condition, not the text
            ' shown.
            TextBox14.Tag = Campo_clave_tablas
            ' Marking the key handled stops the '*' from being typed into the box.
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same lookup pattern for the LINEA "to" box. Enter moves on to the first RUBRO box.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox16.Focus()
        End If
        If KeyAscii = 42 Then
            Dim consulta As New DataSet
            buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA")
            TextBox15.DataBindings.Clear()
            consulta.Dispose()
            consulta.Clear()
            consulta = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", Campo_clave_tablas, EmpCodigo)
            TextBox15.DataBindings.Add(New System.Windows.Forms.Binding("Text", consulta, "Table.NUMCODIGO"))
            TextBox15.Text = TextBox15.Text.Trim
            TextBox15.Tag = Campo_clave_tablas
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' An empty box becomes "0", which ArmarConsulta reads as "no upper bound". Any other text is
    ''' checked against LINEA, and the result message is shown through Mensaje.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox15.Text = "" Or TextBox15.Text = "0" Then
            TextBox15.Text = "0"
        Else
            ' cmdGrabar is passed to the validation call and is enabled only for that call. It is
            ' left disabled afterwards.
            cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox15, Label16, "CODLINEA", "LINEA", "DESLINEA", "NUMLINEA", EmpCodigo))
            cmdGrabar.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same as the LINEA "to" box, but the lookup description goes to Label15.
    ''' </summary>
    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox14.Text = "" Or TextBox14.Text = "0" Then
            TextBox14.Text = "0"
        Else
            cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox14, Label15, "CODLINEA", "LINEA", "DESLINEA", "NUMLINEA", EmpCodigo))
            cmdGrabar.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' RUBRO from box: the same empty-to-"0" rule, with the code checked against RUBRO and the
    ''' description shown in Label17.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox16.Text = "" Or TextBox16.Text = "0" Then
            TextBox16.Text = "0"
        Else
            cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox16, Label17, "CODRUBRO", "RUBRO", "DESRUBRO", "NUMRUBRO", EmpCodigo))
            cmdGrabar.Enabled = False
        End If
    End Sub

    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox18.Text = "" Or TextBox18.Text = "0" Then
            TextBox18.Text = "0"
        Else
            cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox18, Label18, "CODRUBRO", "RUBRO", "DESRUBRO", "NUMRUBRO", EmpCodigo))
            cmdGrabar.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Enter moves from the RUBRO "to" box to the first document-type box (TextBox19).
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox19.Focus()
        End If
        If KeyAscii = 42 Then
            Dim consulta As New DataSet
            buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO")
            TextBox18.DataBindings.Clear()
            consulta.Dispose()
            consulta.Clear()
            consulta = sentFuncion.DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", Campo_clave_tablas, EmpCodigo)
            TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", consulta, "Table.NUMCODIGO"))
            TextBox18.Text = TextBox18.Text.Trim
            TextBox18.Tag = Campo_clave_tablas
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter moves to TextBox18, the RUBRO "to" box; TextBox17 is not part of the chain.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox18.Focus()
        End If
        If KeyAscii = 42 Then
            Dim consulta As New DataSet
            buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO")
            TextBox16.DataBindings.Clear()
            consulta.Dispose()
            consulta.Clear()
            consulta = sentFuncion.DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", Campo_clave_tablas, EmpCodigo)
            TextBox16.DataBindings.Add(New System.Windows.Forms.Binding("Text", consulta, "Table.NUMCODIGO"))
            TextBox16.Text = TextBox16.Text.Trim
            TextBox16.Tag = Campo_clave_tablas
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Document-type box for the VENTAS "from" number. Its Tag is later read by TextBox20_Validated
    ''' to limit the sales lookup to this type.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox19.Text = "" Or TextBox19.Text = "0" Then
            TextBox19.Text = "0"
        Else
            cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox19, Label22, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
            ' The description is fetched only when Tag holds a nonzero key after validation.
            If Not TextBox19.Tag = 0 Then
                Label22.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox19.Text, EmpCodigo, True)
            End If
            cmdGrabar.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same checks for the document type of the VENTAS "to" number, with the description in
    ''' Label23.
    ''' </summary>
    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If TextBox21.Text = "" Or TextBox21.Text = "0" Then
            TextBox21.Text = "0"
        Else
            cmdGrabar.Enabled = True
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox21, Label23, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
            If Not TextBox21.Tag = 0 Then
                Label23.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox21.Text, EmpCodigo, True)
            End If
            cmdGrabar.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Keys not found in StringCadena are set to 0 and then swallowed by the last line, so only
    ''' listed characters reach the box.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim DsComprobante As DataSet
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox20.Focus()
            End If
        End If
        ' The '*' lookup runs only if '*' is one of the allowed characters in StringCadena. Unlike
        ' the other lookups, this handler does not write Tag itself.
        If KeyAscii = 42 Then
            DsComprobante = New DataSet
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            TextBox19.DataBindings.Clear()
            DsComprobante.Dispose()
            DsComprobante.Clear()
            ' Campo_clave_tablas is passed through Val here, so the row key is handed over as a
            ' number.
            DsComprobante = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(Campo_clave_tablas), EmpCodigo)
            TextBox19.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsComprobante, "Table.NUMCODIGO"))
            TextBox19.Text = TextBox19.Text.Trim
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same filtering and lookup for the second document-type box. Enter moves to the VENTAS "to"
    ''' number.
    ''' </summary>
    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim DsComprobante As DataSet
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox22.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            DsComprobante = New DataSet
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            TextBox21.DataBindings.Clear()
            DsComprobante.Dispose()
            DsComprobante.Clear()
            DsComprobante = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(Campo_clave_tablas), EmpCodigo)
            TextBox21.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsComprobante, "Table.NUMCODIGO"))
            TextBox21.Text = TextBox21.Text.Trim
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' A sales number is looked up only together with its document type. An empty box becomes "0"
    ''' (no lower bound). A number without a type sends focus back to TextBox19.
    ''' </summary>
    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Int64
        If TextBox20.Text = "" Or TextBox20.Text = "0" Then
            TextBox20.Text = "0"
        Else
            If TextBox19.Text = "" Or TextBox19.Text = "0" Then
                Mensaje("Debe ingresar el numero de Comprobante")
                TextBox19.Focus()
            Else
                ' The document-type key is taken from TextBox19.Tag and converted to Int64, so
                ' that box must have been validated first.
                i = TextBox19.Tag
                ' The type filter is added to the company filter string, so the search runs as
                ' "<EmpCodigo> AND CODCOMPROBANTE = <i>".
                existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox20.Text, EmpCodigo & " AND CODCOMPROBANTE = " & i & " ", True)
                ' A result of 0 means no match. The number is cleared and focus returns to the
                ' type box, so the user must pick again.
                If existeCompro = 0 Then
                    Mensaje("Comprobante de Ventas no Existe")
                    TextBox20.Text = ""
                    TextBox19.Focus()
                Else
                    ' The found CODVENTA key becomes the bound that ArmarConsulta writes for
                    ' V.CODVENTA.
                    TextBox20.Tag = existeCompro
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of TextBox20_Validated for the upper VENTAS bound, using TextBox21's type key.
    ''' </summary>
    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Int64
        If TextBox22.Text = "" Or TextBox22.Text = "0" Then
            TextBox22.Text = "0"
        Else
            If TextBox21.Text = "" Or TextBox21.Text = "0" Then
                Mensaje("Debe ingresar el numero de Comprobante")
                TextBox21.Focus()
            Else
                i = TextBox21.Tag
                existeCompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox22.Text, EmpCodigo & " AND CODCOMPROBANTE = " & i & " ", True)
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

    ''' <summary>
    ''' The '*' lookup here lists VENTAS rows without filtering by document type. It stores the
    ''' chosen key in Tag directly.
    ''' </summary>
    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox21.Focus()
        End If
        If KeyAscii = 42 Then
            Dim consulta As New DataSet
            buscar_tabla("VENTAS", "NUMVENTA", "CODVENTA", "NUMVENTA")
            TextBox20.DataBindings.Clear()
            consulta.Dispose()
            consulta.Clear()
            consulta = sentFuncion.DsRecorrerTabla("NUMVENTA", "VENTAS", "CODVENTA", Val(Campo_clave_tablas), EmpCodigo)
            TextBox20.DataBindings.Add(New System.Windows.Forms.Binding("Text", consulta, "Table.NUMCODIGO"))
            TextBox20.Text = TextBox20.Text.Trim
            TextBox20.Tag = Campo_clave_tablas
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter on the last filter box moves focus to the report button.
    ''' </summary>
    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Button2.Focus()
        End If
        If KeyAscii = 42 Then
            Dim consulta As New DataSet
            buscar_tabla("VENTAS", "NUMVENTA", "CODVENTA", "NUMVENTA")
            TextBox22.DataBindings.Clear()
            consulta.Dispose()
            consulta.Clear()
            consulta = sentFuncion.DsRecorrerTabla("NUMVENTA", "VENTAS", "CODVENTA", Val(Campo_clave_tablas), EmpCodigo)
            TextBox22.DataBindings.Add(New System.Windows.Forms.Binding("Text", consulta, "Table.NUMCODIGO"))
            TextBox22.Text = TextBox22.Text.Trim
            TextBox22.Tag = Campo_clave_tablas
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Finds the row under the mouse, keeps its first-column value in Linea_1, highlights that row
    ''' and loads it with CargarLinea1. Any exception along the way is shown in a message box rather
    ''' than raised.
    ''' </summary>
    Private Sub dgDetVentas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            Dim oGrid As DataGrid
            Dim oHTI As DataGrid.HitTestInfo
            ' Get reference to the DataGrid.
            oGrid = CType(sender, DataGrid)

            ' Get reference to the HitTestInfo.
            oHTI = oGrid.HitTest(e.X, e.Y)
            Linea_1 = dgDetVentas.Item(oHTI.Row, 0)
            dgDetVentas.Select(oHTI.Row)
            CargarLinea1()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the GroupBox3 view and brings back the main controls. The dgDetEntregas grid is
    ''' emptied by removing its table styles and its data source.
    ''' </summary>
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GroupBox3.Visible = False
        GroupBox1.Visible = True
        RadioButton1.Visible = True
        PictureBox3.Visible = True
        Borrar2.Visible = True
        Panel2.Visible = True
        dgDetEntregas.TableStyles.Clear()
        dgDetEntregas.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' Same hit-test pattern for the dgDetEntregas grid, filling Linea_2 and calling CargarLinea2.
    ''' </summary>
    Private Sub dgDetEntregas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            Dim oGrid As DataGrid
            Dim oHTI As DataGrid.HitTestInfo
            ' Get reference to the DataGrid.
            oGrid = CType(sender, DataGrid)

            ' Get reference to the HitTestInfo.
            oHTI = oGrid.HitTest(e.X, e.Y)
            Linea_2 = dgDetEntregas.Item(oHTI.Row, 0)
            dgDetEntregas.Select(oHTI.Row)
            CargarLinea2()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub


    Private Sub Borrar2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' CheckedChanged fires both when the button is checked and when it is unchecked, so Eliminar
    ''' runs on either change.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Eliminar()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then

        End If
    End Sub

End Class
End Namespace
