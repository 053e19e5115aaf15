' Handles keyboard entry for the filter boxes of a purchase-valued stock form: which characters
' each box accepts, where Enter and the arrow keys move focus, and how an asterisk opens a table
' lookup. KeyPress handlers check each character against the shared StringCadena set. On '*' they
' call Buscar_Tabla, which reports back through the shared Campo_clave_tablas, Campo_numero_tablas
' and Campo_descripcion_tablas fields; a nonzero key is copied into the box's Tag and Text and
' into a companion label. KeyDown handlers link the boxes into one Up/Down chain. Validated
' handlers pass each box, its label, the table columns and EmpCodigo to funcion.descripcion_rango
' and show the result through Mensaje.
Imports System.Data.SqlClient
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Shared
Imports MetroFramework

Namespace Stock
Partial Public Class StockValorizadoCompras
    Inherits MetroFramework.Forms.MetroForm

    ''' <summary>
    ''' Brand box, paired with TextBox17, which is validated against the same MARCA table. Every
    ''' filtered KeyPress handler here follows one pattern: reject characters outside StringCadena,
    ''' move on with Enter, open a lookup with '*', and swallow the key when KeyAscii ends at zero.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' InStr returns 0 when the typed character is not in StringCadena. Zeroing KeyAscii marks
        ' the key for rejection, and the last line of the handler then drops it.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter (13) keeps its value, so it is never marked handled here; it only moves focus
            ' to the next box in entry order.
            If KeyAscii = 13 Then
                TextBox11.Focus()
            End If
        End If
        ' The asterisk (42) opens a lookup instead of being typed. This test runs after the
        ' filter, so a '*' that StringCadena does not contain has already become 0, and no lookup
        ' opens.
        If KeyAscii = 42 Then
            ' Arguments are the table, description column, key column, number column and window
            ' title; the remaining slots stay empty for this simple table.
            Call Buscar_Tabla("MARCA", "DESMARCA", "CODMARCA", "NUMMARCA", "Buscar Marca", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of zero means nothing was chosen, so the box and label keep their previous
            ' values. Otherwise the internal key goes to Tag, the visible number to Text and the
            ' description to the label.
            If Not Campo_clave_tablas = 0 Then
                TextBox18.Tag = Campo_clave_tablas
                TextBox18.Text = Campo_numero_tablas
                Label44.Text = Campo_descripcion_tablas
            End If
            ' Zeroing after the lookup keeps the asterisk itself out of the text.
            KeyAscii = 0
        End If
        ' Setting Handled stops the TextBox from inserting the character. Both rejected characters
        ' and the '*' trigger are suppressed this way. For example, a letter missing from
        ' StringCadena reaches this line as 0 and never appears.
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' First of two unit-of-measure boxes looked up in UNIDADMEDIDA; Enter moves to TextBox12.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox12.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("UNIDADMEDIDA", "DESMEDIDA", "CODMEDIDA", "NUMMEDIDA", "Buscar Unidad de Medida", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label22.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Second unit-of-measure box, using the same lookup as TextBox11; Enter leaves the pair for
    ''' the first account box, TxtConta1.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtConta1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("UNIDADMEDIDA", "DESMEDIDA", "CODMEDIDA", "NUMMEDIDA", "Buscar Unidad de Medida", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label24.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' First product box. Enter moves to TextBox2, and '*' opens a product search whose choice
    ''' fills TextBox1 and Label2.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' The source joins PRODUCTOS to LINEA and MARCA so the shown description can append
            ' the brand; ISNULL gives an empty brand when no MARCA row matches. The filter keeps
            ' active products and ends at an equals sign with no value written here. The later
            ' arguments alternate a column expression and a caption: original code, entry date in
            ' SQL Server style 103 (dd/mm/yyyy), brand and line.
            Call Buscar_Tabla("PRODUCTOS P LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN MARCA M ON M.CODMARCA = P.CODMARCA", "RTRIM(DESPRODUCTO) +' '+ ISNULL(DESMARCA, '')",
                                "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND P.CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original",
                                "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "DESMARCA", "MARCA", "DESLINEA", "LINEA", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Second product box, using the same search as TextBox1. Enter leaves the product pair for the
    ''' purchase date field txtFechaCompraDesde.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                txtFechaCompraDesde.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("PRODUCTOS P LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN MARCA M ON M.CODMARCA = P.CODMARCA", "RTRIM(DESPRODUCTO) +' '+ ISNULL(DESMARCA, '')",
                                "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND P.CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original",
                                 "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "DESMARCA", "MARCA", "DESLINEA", "LINEA", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Enter moves focus to the currency box TextBox19. No characters are filtered or swallowed
    ''' here.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox19.Focus()
        End If
        If KeyAscii = 42 Then
        End If
    End Sub

    ''' <summary>
    ''' Currency box, looked up in MONEDA on '*'. Enter moves to TxtMoneda1.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox19.Tag = Campo_clave_tablas
                TextBox19.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' No character filter is applied. Only Enter is acted on, and it sends focus to the cmdMostrar
    ''' button.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' First account box. The lookup lists PLANCUENTAS rows filtered by ASENTABLE = 1 and a
    ''' CODEMPRESA comparison. Here the '*' test sits inside the Else branch, with the same outcome
    ''' as the other handlers, because a rejected character has already been zeroed.
    ''' </summary>
    Private Sub TxtConta1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtConta2.Focus()
            End If
            If KeyAscii = 42 Then
                Call Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TxtConta1.Tag = Campo_clave_tablas
                    ' The chosen number is written through SetText on this control rather than by
                    ' assigning Text.
                    TxtConta1.SetText(Campo_numero_tablas)
                    Label26.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Second account box, using the same lookup as TxtConta1. Enter moves on to the first product
    ''' box, TextBox1.
    ''' </summary>
    Private Sub TxtConta2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox1.Focus()
            End If
            If KeyAscii = 42 Then
                Call Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TxtConta2.Tag = Campo_clave_tablas
                    TxtConta2.SetText(Campo_numero_tablas)
                    Label28.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and Down walk one chain: TextBox19, TxtMoneda1, TextBox9, TextBox10, TextBox3 through
    ''' TextBox8, TextBox13 through TextBox18, TextBox11, TextBox12, TxtConta1, TxtConta2, TextBox1,
    ''' TextBox2. Each KeyDown handler names only its two neighbours, so adding a box to the chain
    ''' means editing the handlers on both sides of it.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TxtMoneda1.Focus()
                ' Setting Handled marks the arrow key as consumed by this navigation.
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down leaves the branch pair (TextBox9 and TextBox10, both validated against SUCURSAL) for
    ''' the family pair that starts at TextBox3.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox13.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down moves from the category pair (TextBox13, TextBox14) into the subcategory pair at
    ''' TextBox15.
    ''' </summary>
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox14.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox13.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox15.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox14.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox16.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox15.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox17.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' The Handles clause wires this handler to TextBox17, so its name, unlike the others, has no
    ''' underscore and that has no effect.
    ''' </summary>
    Private Sub TextBox17KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox16.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox18.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down continues from the brand pair into the unit-of-measure boxes, the same step that Enter
    ''' takes in TextBox18_KeyPress.
    ''' </summary>
    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox17.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox11.Focus()
                e.Handled = True

        End Select
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox18.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox12.Focus()
                e.Handled = True

        End Select
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox11.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TxtConta1.Focus()
                e.Handled = True

        End Select
    End Sub

    ''' <summary>
    ''' Up goes back to TxtConta2, the same box from which Enter reaches TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TxtConta2.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' TextBox2 is the bottom of the arrow chain.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                ' Down is swallowed with no focus change, so focus stays in TextBox2.
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up goes to TextBox2 and Down to TextBox19, so this box sits between the product pair and the
    ''' currency box.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox19.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' TextBox19 is the top of the arrow chain.
    ''' </summary>
    Private Sub Textbox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                ' Up is swallowed with no focus change, so focus stays here.
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down continues from currency into the branch pair at TextBox9. Enter in TxtMoneda1 goes to
    ''' cmdMostrar instead.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox19.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtConta1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox12.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TxtConta2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtConta2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta2.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TxtConta1.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' These run on Validated, so a value typed by hand is passed to descripcion_rango in the same
    ''' way as one chosen through '*'. Each call receives the box, its label, the number column, the
    ''' table, the description column and EmpCodigo, and its result goes to Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' Products are matched on CODIGOBARRA, the same column the product lookup returns as the
        ' visible number.
        Mensaje(funcion.descripcion_rango(TextBox1, Label2, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' Family pair, TextBox3 and TextBox4, matched on NUMFAMILIA and described in Label6 and
    ''' Label8.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.descripcion_rango(TextBox3, Label6, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label8, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' Line pair, TextBox5 and TextBox6, matched on NUMLINEA in LINEA.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label10, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label12, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' RUBRO pair, TextBox7 and TextBox8, matched on NUMRUBRO.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.descripcion_rango(TextBox7, Label14, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label16, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' Branch pair, TextBox9 and TextBox10, matched on NUMSUCURSAL.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' NUMMEDIDA is the same column the unit-of-measure lookup returns, so typed and looked-up
    ''' values are checked against one column.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(funcion.descripcion_rango(TextBox11, Label22, "NUMMEDIDA", "UNIDADMEDIDA", "DESMEDIDA", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(funcion.descripcion_rango(TextBox12, Label24, "NUMMEDIDA", "UNIDADMEDIDA", "DESMEDIDA", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' Category pair, TextBox13 and TextBox14, described in Label36 and Label37.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Mensaje(funcion.descripcion_rango(TextBox13, Label36, "NUMCATEGORIA", "CATEGORIAPRODUCTO", "DESCATEGORIA", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Mensaje(funcion.descripcion_rango(TextBox14, Label37, "NUMCATEGORIA", "CATEGORIAPRODUCTO", "DESCATEGORIA", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' Subcategory pair, TextBox15 and TextBox16, matched on NUMSUBCATEGORIA.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        Mensaje(funcion.descripcion_rango(TextBox15, Label40, "NUMSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        Mensaje(funcion.descripcion_rango(TextBox16, Label42, "NUMSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' TextBox17 is checked against MARCA, the same table that the '*' lookup in TextBox18
    ''' searches.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        Mensaje(funcion.descripcion_rango(TextBox17, Label43, "NUMMARCA", "MARCA", "DESMARCA", EmpCodigo), Nothing)
    End Sub

End Class
End Namespace
