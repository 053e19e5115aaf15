' Handles the detail lines of a fabrication order form: header fields for line, model, color, size
' and quantities, plus a grid of entered lines bound to detAjustes. Each field moves focus on
' Enter, and most fields open a lookup on '*' that fills the field from the shared Campo_* values.
' Fields are also checked when focus leaves them. Pressing Enter in TxtMoneda5 writes "linea" into
' txtFocus and focuses it; txtFocus_GotFocus then calls agregarDetalle. agregarDetalle validates
' the line, refuses duplicates and rebinds dgDetalle. Clicking a grid row sets Linea for
' CargarLinea and EliminarDetalle, and deleting renumbers the lines and refreshes the total in
' TxtMoneda12.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Math
Namespace Stock
Partial Public Class Ordenfabricacion
    Inherits System.Windows.Forms.Form

    Private cantidad As Decimal

    ''' <summary>
    ''' Label2 and Label7 receive lookup descriptions, TxtMoneda7 receives the Actual minus
    ''' Utilizado difference, and TxtMoneda12 receives the summed Cantidad of all detail rows.
    ''' </summary>
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    Friend WithEvents Label7 As System.Windows.Forms.Label


    Public Sub agregarDetalle()
        ' Each guard below shows a popup, puts focus back on the offending field and leaves before
        ' detAjustes or the grid is touched.
        If TextBox9.Text.Length = 0 Then
            Mensaje("Ingrese un Producto", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If

        ' Verificar si la cantidad es numérica y válida
        If IsNumeric(TxtMoneda3.Text) = False Then
            ' The "nolimpia" marker tells txtFocus_GotFocus, which called this method, to stop
            ' after the call, so focus stays on the quantity field.
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        Else
            ' A numeric quantity that parses to zero, such as "0" or "0,00", is refused the same
            ' way as a non-numeric one.
            If CDec(TxtMoneda3.Text) = 0 Then
                Mensaje("Ingrese la cantidad", WinPopup1)
                txtFocus.Text = "nolimpia"
                TxtMoneda3.Focus()
                Exit Sub
            End If
        End If

        ' Rows are walked with a 1-based counter to match the Lin numbering, so i - 1 is the row
        ' index.
        Dim cantidad As Long = detAjustes.Rows.Count
        For i As Long = 1 To cantidad
            ' With EstadoDetalle 2 the row at position Linea is skipped, so a line being edited
            ' may keep its own Descripcion. Any other row with the same text is still a duplicate.
            If EstadoDetalle = 2 And i <> Linea Then
                'Coloco acá EstadoDetalle =2 porque hay que controlar que el ajuste
                'de precio no se pueda insertar repetido. Algo que si puede pasar en la
                'devolución de cliente ya que un Ítem (Producto y Lote) pueden estar en
                'diferente depósito y puedo tener dos registros del mismo producto y lote
                'pero en diferente depósito.
                If detAjustes.Rows(CInt(i - 1))("Descripcion") = TextBox9.Text Then
                    Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                    TextBox9.Focus()
                    Exit Sub
                End If
            Else
                ' With EstadoDetalle 0 every row is compared against TextBox9. For any other state
                ' value no duplicate check is made.
                If EstadoDetalle = 0 Then
                    If detAjustes.Rows(CInt(i - 1))("Descripcion") = TextBox9.Text Then
                        Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If
            End If
        Next

        ' This runs only once every check has passed; the entry fields are cleared afterwards with
        ' limpiarDetalle.
        MakeDataSet()
        MakeDataStyle()
        limpiarDetalle()

        ' Modificar la propiedad DataSource del DataGrid
        If detAjustes.Rows.Count <= 0 Then 'si no hay registros
            ' With no rows, the table styles are cleared and the grid is unbound so it shows
            ' nothing.
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        Else 'hay registros
            dgDetalle.DataSource = detAjustes
            ' Ubicar el currentcell en la última linea
            Dim i As Int32 = detAjustes.Rows.Count - 1
            Dim aCurrentCell As New DataGridCell(i, 0)
            dgDetalle.CurrentCell = aCurrentCell
        End If

    End Sub
    Private Sub EliminarDetalle()
        ' Linea is the 1-based number of the selected line, and 0 means nothing is selected. In
        ' that case the prompt and delete are skipped, but the grid is still rebound below.
        If Linea <> 0 Then
            If MsgBox("¿Desea eliminar este detalle?", vbQuestion + vbYesNo, "Ajuste") = vbYes Then
                Dim dtsItems As New DataSet
                Dim i As Int32
                ' Linea is reset before the delete, so the selection is cleared even when the
                ' delete throws.
                i = Linea - 1
                Linea = 0
                Try
                    ' A failed delete is caught and only reported, so the renumbering and totals
                    ' below still run.
                    detAjustes.Rows(i).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try

                Dim r As Int32 = detAjustes.Rows.Count - 1
                For i = 0 To r
                    detAjustes.Rows(i).Item("Lin") = i + 1
                Next
                ' Returning to state 0 makes the next agregarDetalle treat its entry as a new line
                ' in the duplicate check.
                EstadoDetalle = 0
                MakeTotales()
            Else
                ' When the user declines, the row is unselected and input returns to the product
                ' field.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()
        End If
        ' Rebinding mirrors the end of agregarDetalle: the current cell goes to the last row, or
        ' the grid is unbound when it is empty.
        If detAjustes.Rows.Count <> 0 Then
            dgDetalle.DataSource = detAjustes
            ' Ubicar el currentcell en la última linea
            Dim i As Int32 = detAjustes.Rows.Count - 1
            Dim aCurrentCell As New DataGridCell(i, 0)
            dgDetalle.CurrentCell = aCurrentCell

        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        TextBox9.Focus()
    End Sub
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        'sino esta habilitado el boton grabar es porque es la consulta
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If

        Dim hti As DataGrid.HitTestInfo

        ' The row under the pointer supplies Linea from column 0, and then CargarLinea runs. A
        ' click off the data rows fails inside the Try and leaves Linea and the selection as they
        ' were.
        Try
            Dim HitTestDetalle As DataGrid = CType(sender, DataGrid)
            hti = HitTestDetalle.HitTest(e.X, e.Y)
            Me.Linea = CInt(dgDetalle(hti.Row, 0))
            dgDetalle.Select(hti.Row)
            CargarLinea()

        Catch
            'this will fire when someone clicks outside the last cell with data
        Finally
        End Try

    End Sub

    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        'sino esta habilitado el boton grabar es porque es la consulta
        If cmdGrabar.Enabled = True Then
            TextBox9.Focus()
            Exit Sub
        Else
            cmdNuevo.Focus()
        End If
    End Sub
    Private Sub MakeTotales()
        Dim Acumulador As Decimal
        Dim Totalacumulador As Decimal
        Dim Cantidad As Integer
        Dim i As Int32
        ' Sums the Cantidad column of every row with Decimal arithmetic; rows of 2 and 3.5 give
        ' 5.5, and zero rows give 0.
        Cantidad = detAjustes.Rows.Count

        For i = 1 To Cantidad
            Acumulador = CDec(detAjustes.Rows(i - 1)("Cantidad"))
            Totalacumulador = System.Decimal.Add(Totalacumulador, Acumulador)
        Next
        ' The total is shown in TxtMoneda12 and that same text is then handed to the control's
        ' TextoSQL.
        TxtMoneda12.Text = CStr(Totalacumulador)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

    End Sub

    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        ' txtFocus.Text acts as a command. "linea" is swapped for "agregarNuevoDetalle()" before
        ' agregarDetalle runs, so if that call leaves the text untouched, the next If also runs
        ' agregarNuevoDetalle. If it set "nolimpia", this handler stops here.
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If
        ' This step also runs alone whenever txtFocus gains focus while still holding this text.
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        ' A pending "nolimpia" marker simply sends focus back to the product field.
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If
    End Sub

    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Key code 120 is F9. It opens the product search over PRODUCTOS, with extra columns for
        ' the original code and the entry date shown through SQL Server style 103 (dd/mm/yyyy).
        If e.KeyCode = 120 Then
            Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'')", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1)
        End If
    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    Private Sub Borrar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar1.Click

    End Sub

    Private Sub TxtMoneda18_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda18.TextChanged

    End Sub

    Private Sub Volcar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar1.Click

    End Sub

    Private Sub TxtMoneda12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda12.TextChanged

    End Sub

    Private Sub Label18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label18.Click

    End Sub

    Private Sub WinPopup1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WinPopup1.Load

    End Sub

    Private Sub Label8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label8.Click

    End Sub

    Private Sub Label10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label10.Click

    End Sub

    Private Sub Label11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label11.Click

    End Sub

    Private Sub Label13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label13.Click

    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    Private Sub TxtMoneda15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda15.TextChanged

    End Sub

    Private Sub TxtMoneda4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    Private Sub TxtMoneda6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda6.TextChanged

    End Sub

    Private Sub TxtMoneda19_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda19.TextChanged

    End Sub

    Private Sub TxtMoneda2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda2.TextChanged

    End Sub

    Private Sub txtFocus_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFocus.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label15.Click

    End Sub

    Private Sub TxtMoneda7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda7.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress


        ' The key character is turned into its code: 13 is Enter, 42 is '*' and 0 is a null
        ' character.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If

        If KeyAscii = 42 Then ' * = buscar en tablas
            Call Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' Buscar_Tabla leaves its choice in the shared Campo_* fields, and "0" means nothing
            ' was picked. Tag keeps the key, Text the number and Label2 the description.
            If Campo_clave_tablas <> "0" Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            ' Marking the '*' as handled keeps it from being typed into the field.
            e.Handled = True
        End If

        ' A null character is swallowed instead of being inserted.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated

        If TextBox2.Text <> "" Then
            ' The number is padded to two digits, so "5" becomes "05"; text that Val cannot read
            ' becomes "00".
            TextBox2.Text = Format(Val(TextBox2.Text), "00")
        End If
        ' The validation result is shown as a popup. A Tag whose Val is 0 then counts as no valid
        ' line, and focus is held in the field.
        Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label2, "CODLINEA", "LINEA", "DESLINEA", "NUMLINEA", CStr(EmpCodigo)), WinPopup1)

        If Val(TextBox2.Tag) = 0 Then
            Mensaje("Tejido no válido", WinPopup1)
            TextBox2.Focus()
        Else
        End If
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        ' Key codes 38 and 40 are the Up and Down arrows.
        Select Case e.KeyCode
            Case 38 'key up
                TextBox2.Focus()
            Case 40 'key down
                TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Label15.KeyPress

    End Sub


    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Enter moves to the garment quantity; '*' opens the MODELO lookup.
        If KeyAscii = 13 Then TxtMoneda1.Focus()

        If KeyAscii = 42 Then ' * = buscar en tablas
            ' A chosen model writes its description into Label7.
            Buscar_Tabla("MODELO", "DESMODELO", "CODMODELO", "NUMMODELO", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case 38 'key up
                TextBox2.Focus()
            Case 40 'key down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Enter moves on to TextBox7 and is consumed, so no character is inserted.
        If KeyAscii = 13 Then ' se presiona ENTER
            TextBox7.Focus()
            e.Handled = True
            Exit Sub
        Else
            ' Only digits, control keys such as Backspace, and a single "/" get through. With
            ' "12/" already typed, a second "/" is refused.
            If Char.IsDigit(e.KeyChar) = False And
            Char.IsControl(e.KeyChar) = False And
            e.KeyChar <> "/" Then e.Handled = True
            ' solo dígitos o de control (incluido el BackSpace)
            ' y que no sea "/"

            If e.KeyChar = "/" AndAlso Me.TextBox1.Text.Contains("/") Then e.Handled = True
            ' no permite más de un "/" en el textbox
        End If
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TxtMoneda1_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Only letters and Backspace (8) may be typed. Enter is marked handled as well, but focus
        ' still moves to TxtMoneda1.
        If Char.IsLetter(e.KeyChar) = True Or Asc(e.KeyChar) = 8 Then
            e.Handled = False
        Else
            e.Handled = True
        End If

        If KeyAscii = 13 Then TxtMoneda1.Focus()

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        ' No dejar escribir letras
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Only digits 0-9 (48-57), Backspace and Enter pass. Enter jumps to TextBox4 and is
        ' consumed.
        If Not (KeyAscii >= 48 And KeyAscii <= 57) And KeyAscii <> 8 And KeyAscii <> 13 Then
            e.Handled = True
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' A blank model keeps focus here after the warning, so the user cannot leave the field
        ' empty.
        If TextBox3.Text.Trim = "" Then
            MsgBox("Debe ingresar el MODELO", MsgBoxStyle.Exclamation, "Atención")
            TextBox3.Focus()
        Else
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter moves to the color field.
        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
#Region "Cálculo Actual/Utilizado"

    ' Funcion privada que calcula el actual menos la cantidad utilizada
    Private Sub CalcularActualUtilizado()

        ' TryParse leaves a field at 0 when it is blank or unreadable, so a missing value counts
        ' as zero.
        Dim totalActual As Decimal = Decimal.Zero
        Dim totalUtilizado As Decimal = Decimal.Zero

        ' Obtener el valor total del campo "Actual" y "Utilizado"
        Decimal.TryParse(TxtMoneda3.Text, totalActual)
        ' For example, Actual 1500 and Utilizado 250 give 1250. With comma grouping, N0 shows it
        ' as "1,250", with no decimals.
        Decimal.TryParse(TxtMoneda19.Text, totalUtilizado)

        ' Calcular el total de Actual menos Utilizado
        Dim totalResultado As Decimal = totalActual - totalUtilizado

        ' Mostrar el total de Actual menos Utilizado en el campo correspondiente
        TxtMoneda7.Text = totalResultado.ToString("N0")

    End Sub

#End Region

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TxtMoneda5_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        ' A blank color number keeps focus here after the warning.
        If TextBox5.Text.Trim = "" Then
            MsgBox("Debe ingresar el N° de Color", MsgBoxStyle.Exclamation)
            TextBox5.Focus()
        Else
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then ' se presiona ENTER
            TxtMoneda3.Focus() ' se lleva el foco al campo de la cantidad
        End If

        If KeyAscii = 42 Then 'buscador
            ' The COLOR lookup stores the color number and writes the description into TextBox9.
            ' TextBox9 is the field agregarDetalle requires and compares for duplicates.
            Buscar_Tabla("COLOR", "DESCOLOR", "NUMCOLOR", "NUMCOLOR", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                TextBox9.Text = Campo_descripcion_tablas

            End If

            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub


    Private Sub TxtMoneda19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda19.Validated
        ' A blank value stops here, before the numeric conversion.
        If TxtMoneda19.Text.Trim = "" Then
            MsgBox("Debe ingresar el valor UTILIZADO", MsgBoxStyle.Exclamation)
            TxtMoneda19.Focus()
            Exit Sub
        End If
        Dim utilizado As Decimal = CDec(TxtMoneda19.Text)
        Dim actual As Decimal = Decimal.Zero
        ' An unreadable Actual counts as 0, so any positive Utilizado then exceeds it.
        Decimal.TryParse(TxtMoneda3.Text, actual)

        ' Utilizado above Actual is reported and focus returns to the field. The difference is
        ' recomputed whether or not the check passed.
        If utilizado > actual Then
            Dim mensaje = "Catidad ultilizada no puede ser mayor a la cantidad actual"
            Principal.Mensaje(mensaje, Nothing)
            TxtMoneda19.Focus()
        End If

        CalcularActualUtilizado()
    End Sub

    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        ' Only a non-blank Actual refreshes the difference in TxtMoneda7.
        If TxtMoneda3.Text.Trim() = "" Then
            MsgBox("Por favor, ingrese el valor correspondiente a 'Tela Actual'.", MsgBoxStyle.Exclamation)
            TxtMoneda3.Focus()
        Else
            CalcularActualUtilizado()
        End If
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub TxtMoneda7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter moves to the size field.
        If KeyAscii = 13 Then ' se presiona ENTER
            TextBox8.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated

    End Sub

    Private Sub TxtMoneda5_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda5.TextChanged

    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress


        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then ' se presiona ENTER
            TxtMoneda5.Focus()
        End If

        If KeyAscii = 42 Then 'buscador
            ' The TALLE lookup stores the size number and writes the description into TextBox11.
            Buscar_Tabla("TALLE", "DESTALLE", "NUMTALLE", "NUMTALLE", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                TextBox11.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter here arms txtFocus with "linea" and focuses it. Its GotFocus handler then adds the
        ' line through agregarDetalle.
        If KeyAscii = 13 Then ' se presiona ENTER

            txtFocus.Text = "linea"
            txtFocus.Focus()

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub dgDetalle_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Validated

    End Sub

    Private Sub TxtMoneda12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda12.Validated


    End Sub

    Private Sub TxtMoneda1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.Validated
        ' A blank garment quantity keeps focus here after the warning.
        If TxtMoneda1.Text.Trim = "" Then
            MsgBox("Debe ingresar la cantidad de Prendas solicitada", MsgBoxStyle.Exclamation)
            TxtMoneda1.Focus()
        Else
        End If
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated


        ' A blank field is left alone, and no year is appended.
        If TextBox1.Text.Trim = "" Then Exit Sub

        Dim fechaValida As Date
        ' The year comes from Fecha1, not from this field; an unreadable date sends focus to
        ' Fecha1.
        If Date.TryParse(Fecha1.Text, fechaValida) = False Then
            MsgBox("Fecha inválida")
            Fecha1.Focus()
        Else
            ' The last two digits of the year are appended. TextBox1 "15" with a date in 2024
            ' becomes "15/24", and text that already holds "/" is kept as is.
            Dim aa As String = fechaValida.Year.ToString.Substring(2, 2)

            ' Comprobar si el TextBox1 ya contiene una barra
            If TextBox1.Text.Contains("/") Then
                ' La fecha ya está formateada, no se realiza ninguna acción
                Exit Sub
            End If

            TextBox1.Text = TextBox1.Text & "/" & aa
        End If
    End Sub

    Private Sub TxtMoneda5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.Validated
        ' A blank quantity keeps focus here after the warning, which also blocks the Enter path
        ' that adds the line.
        If TxtMoneda5.Text.Trim = "" Then
            MsgBox("Se requiere completar la cantidad de prendas solicitadas para continuar.", MsgBoxStyle.Exclamation)
            TxtMoneda5.Focus()
        Else
        End If
    End Sub

End Class
End Namespace
