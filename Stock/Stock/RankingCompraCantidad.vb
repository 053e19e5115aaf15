' Collects the filters for a purchase ranking by quantity: from/to code ranges for branch, family,
' line, rubro, product barcode, category, subcategory, brand and unit of measure, plus a currency
' with its exchange rate and a date range. Up and Down arrows move focus through a fixed cycle of
' fields, and leaving a code field looks up its description into the paired label through funcion.
' The currency field drives the decimal settings and today's exchange rate, and falls back to the
' highest-priority currency when left blank. The show button checks that every filled range is in
' order, then calls ArmarCondicion and infRankingVenta in that order.
Option Explicit On
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class RankingCompraCantidad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Decimal count for amounts in the chosen currency, set by DecimalMoneda: 0 when the
    ''' currency's DECIMALES column reads "0", otherwise CANDECIMALESIMPORTE as an integer.
    ''' </summary>
    Dim canDecimales As Integer

    ''' <summary>
    ''' Date range pickers; Validaciones checks them only when both FechaCadena values are
    ''' non-empty, and compares them through FechaDate.
    ''' </summary>
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents Fecha1 As Fecha.Fecha


    ''' <summary>
    ''' Handles typed characters in the upper unit-of-measure box; the arrow-key moves for the same
    ''' box are in TextBox13_KeyDown.
    ''' </summary>
    Private Sub TextBox13_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim TeclaPrecionada As Short = Asc(e.KeyChar)
        ' Asc of the Enter character is 13, the same value as Keys.Enter, so this comparison works
        ' on KeyPress characters as well as key codes.
        If TeclaPrecionada = Keys.Enter Then
            NumericUpDown1.Focus()
        End If
        ' Character code 42 is the asterisk, used here to open the unit-of-measure lookup instead
        ' of typing the character.
        If TeclaPrecionada = 42 Then
            Buscar_Tabla("UNIDADMEDIDA", "DESMEDIDA", "CODMEDIDA", "NUMMEDIDA", "Buscar Unidad", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of "0" leaves the box and label unchanged; otherwise the key goes to Tag, the
            ' visible number to Text and the description to Label29.
            If Campo_clave_tablas <> "0" Then
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If
            ' Marks the asterisk as handled so it is never inserted into the box, whatever the
            ' lookup returned.
            e.Handled = True
        End If
        ' A null character is swallowed.
        If TeclaPrecionada = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Enter in the first numeric box moves focus to the second; other keys pass through unchanged.
    ''' </summary>
    Private Sub NumericUpDown1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        Dim TeclaPrecionada As Short = Asc(e.KeyChar)
        If TeclaPrecionada = Keys.Enter Then
            NumericUpDown2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The arrow handlers form one cycle: TextBox1 through TextBox8, then TextBox14 through
    ''' TextBox19, then TextBox9 and TextBox10; TextBox11, TxtMoneda1, Fecha1, Fecha2, TextBox12 and
    ''' TextBox13 form the rest, and Down on TextBox13 wraps back to TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox2.Focus()
            Case Keys.Up
                TextBox13.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox3.Focus()
            Case Keys.Up
                TextBox1.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox4.Focus()
            Case Keys.Up
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox5.Focus()
            Case Keys.Up
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox6.Focus()
            Case Keys.Up
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox7.Focus()
            Case Keys.Up
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox8.Focus()
            Case Keys.Up
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                ' Down from the second rubro box jumps to the category block rather than the
                ' product boxes; TextBox19 leads back to TextBox9.
                TextBox14.Focus()
            Case Keys.Up
                TextBox7.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' The category, subcategory and brand boxes also set e.Handled, so the arrow key is consumed
    ''' after focus moves.
    ''' </summary>
    Private Sub TextBox14_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox15.Focus()
                e.Handled = True
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox15_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox16.Focus()
                e.Handled = True
            Case Keys.Up
                TextBox14.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox16_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox17.Focus()
                e.Handled = True
            Case Keys.Up
                TextBox15.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox17_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox18.Focus()
                e.Handled = True
            Case Keys.Up
                TextBox16.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox18_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox19.Focus()
                e.Handled = True
            Case Keys.Up
                TextBox17.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox19_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Up
                TextBox18.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox10.Focus()
            Case Keys.Up
                TextBox19.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                ' Down from the upper product box leaves this chain for TextBox21, and Up from the
                ' currency box enters from TextBox20.
                TextBox21.Focus()
            Case Keys.Up
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox11_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda1.Focus()
            Case Keys.Up
                TextBox20.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                Fecha1.Focus()
            Case Keys.Up
                TextBox11.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Carries no Handles clause, so it runs only when attached to Fecha1's KeyDown event with
    ''' AddHandler; the same holds for Fecha2_KeyDown.
    ''' </summary>
    Private Sub Fecha1_KeyDown(sender As Object, e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Down
                Fecha2.Focus()
            Case Keys.Up
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(sender As Object, e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Down
                TextBox12.Focus()
            Case Keys.Up
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub TextBox12_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                ' Down from the lower unit box leads to the upper one, and from there
                ' TextBox13_KeyDown wraps to TextBox1.
                TextBox13.Focus()
            Case Keys.Up
                Fecha2.Focus()
        End Select
    End Sub

    Private Sub TextBox13_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox1.Focus()
            Case Keys.Up
                TextBox12.Focus()
        End Select
    End Sub

    Private Sub TextBox1_Validated(sender As Object, e As EventArgs) Handles TextBox1.Validated
        ' Each range box follows this pattern: funcion.descripcion_rango receives the box, the
        ' label for its description, the number column, the table, the description column and the
        ' company code, and whatever text it returns is passed to Mensaje.
        Mensaje(funcion.descripcion_rango(TextBox1, Label15, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(sender As Object, e As EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label16, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox3_Validated(sender As Object, e As EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.descripcion_rango(TextBox3, Label17, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox4_Validated(sender As Object, e As EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label18, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox5_Validated(sender As Object, e As EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label19, "NUMLINEA", "LINEA", "DESLINEA", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox6_Validated(sender As Object, e As EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label20, "NUMLINEA", "LINEA", "DESLINEA", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox7_Validated(sender As Object, e As EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.descripcion_rango(TextBox7, Label21, "NUMRUBRO", "RUBRO", "DESRUBRO", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox8_Validated(sender As Object, e As EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label22, "NUMRUBRO", "RUBRO", "DESRUBRO", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox9_Validated(sender As Object, e As EventArgs) Handles TextBox9.Validated
        ' The product range is keyed by barcode in PRODUCTOS rather than by a numeric code column.
        Mensaje(funcion.descripcion_rango(TextBox9, Label23, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox10_Validated(sender As Object, e As EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label24, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox14_Validated(sender As Object, e As EventArgs) Handles TextBox14.Validated
        Mensaje(funcion.descripcion_rango(TextBox14, Label42, "NUMCATEGORIA", "CATEGORIAPRODUCTO", "DESCATEGORIA", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox15_Validated(sender As Object, e As EventArgs) Handles TextBox15.Validated
        Mensaje(funcion.descripcion_rango(TextBox15, Label40, "NUMCATEGORIA", "CATEGORIAPRODUCTO", "DESCATEGORIA", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox16_Validated(sender As Object, e As EventArgs) Handles TextBox16.Validated
        Mensaje(funcion.descripcion_rango(TextBox16, Label38, "NUMSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox17_Validated(sender As Object, e As EventArgs) Handles TextBox17.Validated
        Mensaje(funcion.descripcion_rango(TextBox17, Label32, "NUMSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox18_Validated(sender As Object, e As EventArgs) Handles TextBox18.Validated
        Mensaje(funcion.descripcion_rango(TextBox18, Label35, "NUMMARCA", "MARCA", "DESMARCA", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox19_Validated(sender As Object, e As EventArgs) Handles TextBox19.Validated
        Mensaje(funcion.descripcion_rango(TextBox19, Label33, "NUMMARCA", "MARCA", "DESMARCA", Principal.EmpCodigo))
    End Sub



    Private Sub TextBox11_Validated(sender As Object, e As EventArgs) Handles TextBox11.Validated
        ' Unlike the range boxes, the currency box goes through
        ' validacion_codigo_tabla_dependiente, which also receives the show button.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox11, Label25, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", Principal.EmpCodigo))

        ' A typed currency gets its decimal settings and today's rate; a blank box is refilled
        ' with the default currency, which then does the same two steps.
        If TextBox11.Text.Trim <> "" Then

            ' Sets the rate box's decimal count before MonedaCotizacion writes the rate into it.
            DecimalMoneda()
            MonedaCotizacion()
        Else
            MonedaPredeterminada()
        End If

    End Sub


    Private Sub TextBox12_Validated(sender As Object, e As EventArgs) Handles TextBox12.Validated
        Mensaje(funcion.descripcion_rango(TextBox12, Label28, "NUMMEDIDA", "UNIDADMEDIDA", "DESMEDIDA", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox13_Validated(sender As Object, e As EventArgs) Handles TextBox13.Validated
        Mensaje(funcion.descripcion_rango(TextBox13, Label29, "NUMMEDIDA", "UNIDADMEDIDA", "DESMEDIDA", Principal.EmpCodigo))
    End Sub

    ''' <summary>
    ''' Loads today's sale rate for the currency whose key sits in TextBox11.Tag into TxtMoneda1 and
    ''' passes the text on through TextoSQL.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim AdapMoneda As New DataSet

            ' CLng of an empty or non-numeric Tag raises, which the empty Catch absorbs, leaving
            ' TxtMoneda1 as it was.
            AdapMoneda = funcion.Moneda_Cotizacion(Principal.EmpCodigo, CLng(TextBox11.Tag), CStr(Today))
            TxtMoneda1.DataBindings.Clear()
            ' Binding to the first row of the DataSet's table named "Table" copies its
            ' Cotizacion1Venta value into the box's text.
            TxtMoneda1.DataBindings.Add(New Binding("Text", AdapMoneda, "Table.Cotizacion1Venta"))


            ' Removing the binding keeps the copied text but unties the box from the DataSet, so
            ' later edits are not pushed back to it.
            TxtMoneda1.DataBindings.Clear()
            Dim valorCotizacion As Decimal
            ' The conversion raises when the text is empty or not numeric; the empty Catch then
            ' skips TextoSQL.
            valorCotizacion = CType(TxtMoneda1.Text, Decimal)


            TxtMoneda1.TextoSQL(TxtMoneda1.Text)

        Catch
        Finally
            ' Runs on success and on failure alike, so an empty rate box after any error always
            ' produces the missing-rate message.
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " + CStr(Today) + " , por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fills the currency box from funcion.Predeterminado, which receives the currency table's
    ''' columns and "PRIORIDAD", and then runs the same decimal and rate steps as a typed currency.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim AdapMoneda As New DataSet
            AdapMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            ' Clearing comes first because Windows Forms raises an exception when a second binding
            ' is added for the same property.
            TextBox11.DataBindings.Clear()
            Label25.DataBindings.Clear()
            Label25.DataBindings.Add(New Binding("Text", AdapMoneda, "Table.DESMONEDA"))
            ' These bindings stay attached, so the box keeps the default's number in Text and its
            ' key in Tag.
            TextBox11.DataBindings.Add(New Binding("Text", AdapMoneda, "Table.NUMMONEDA"))
            TextBox11.DataBindings.Add(New Binding("Tag", AdapMoneda, "Table.CODMONEDA"))
            ' Both calls depend on the bindings above: DecimalMoneda reads TextBox11.Text and
            ' MonedaCotizacion reads TextBox11.Tag.
            DecimalMoneda()
            MonedaCotizacion()
        Catch

        Finally
            ' Any failure above is absorbed by the Catch; an empty currency box afterwards means
            ' no default was found or loading failed.
            If TextBox11.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets two separate values: the rate box's decimal count from the company-wide
    ''' DecimalPrincipal setting, and canDecimales from the chosen currency's DECIMALES column.
    ''' </summary>
    Private Sub DecimalMoneda()
        If funcion.DecimalPrincipal(Principal.EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = CStr(0)
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE


        End If
        ' For example, a currency whose DECIMALES reads "0" gives canDecimales = 0; any other
        ' value, including a blank lookup result, gives CANDECIMALESIMPORTE.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox11.Text, CStr(Principal.EmpCodigo)) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CInt(CANDECIMALESIMPORTE)
        End If
    End Sub


    ''' <summary>
    ''' The filter condition is built before the report is produced, and neither runs when any range
    ''' check fails.
    ''' </summary>
    Private Sub cmdMostrar_Click(sender As Object, e As EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()

            infRankingVenta()
        End If

    End Sub

    ''' <summary>
    ''' Returns False at the first reversed range, after showing a message and focusing the upper
    ''' box of that pair; a pair is checked only when both of its boxes have text.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' Codes compare as strings, character by character, so the check rejects a pair only
            ' when the lower text sorts after the upper text; for example "B" to "A" fails.
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If

        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If TextBox3.Text > TextBox4.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If

        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            If TextBox5.Text > TextBox6.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Return False
            End If
        End If

        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            If TextBox7.Text > TextBox8.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox8.Focus()
                Return False
            End If
        End If

        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            If TextBox9.Text > TextBox10.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox10.Focus()
                Return False
            End If
        End If


        ' The category, subcategory and brand pairs test length without Trim, so a box holding
        ' only spaces still counts as filled.
        If TextBox14.Text.Length <> 0 And TextBox15.Text.Length <> 0 Then
            If TextBox15.Text < TextBox14.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox15.Focus()
                Return False
            End If
        End If

        If TextBox16.Text.Length <> 0 And TextBox17.Text.Length <> 0 Then
            If TextBox17.Text < TextBox16.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox17.Focus()
                Return False
            End If
        End If

        If TextBox18.Text.Length <> 0 And TextBox19.Text.Length <> 0 Then
            If TextBox19.Text < TextBox18.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox19.Focus()
                Return False
            End If
        End If

        ' Equal dates pass; only an end date earlier than the start date is rejected.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then

            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor")
                Fecha2.Focus()
                Return False
            End If
        End If

        If TextBox12.Text.Trim.Length <> 0 And TextBox13.Text.Trim.Length <> 0 Then
            If TextBox12.Text > TextBox13.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox13.Focus()
                Return False
            End If
        End If
        ' Every filled pair is in order, or at least one box of each pair is empty.
        Return True

    End Function

    ''' <summary>
    ''' Clearing is delegated entirely to Limpiar.
    ''' </summary>
    Private Sub cmdLimpiar_Click(sender As Object, e As EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

End Class
End Namespace
