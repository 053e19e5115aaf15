' Drives the promotion-detail part of the Promociones form: a read-only grid of detail rows, the
' entry fields that edit one row, and the save and delete actions. DGStyle fixes the grid's column
' order, and dGdetalle_MouseUp relies on that order when it copies a clicked row into the fields
' by column index. Each code field keeps the internal key found by funcion.Validar_Tabla in its
' Tag, and the save path sends those Tag values to sentPromociones. GrabarPROMOCIONES validates
' the fields in a fixed order, then chooses the product or subcategory path from TextBox11 and
' insert or modify from an existence check. After every successful write, the grid is reloaded and
' the fields are cleared.
Imports Stock.zalroRex
Imports System.Data.SqlClient
Imports System.Resources

Namespace Stock
Partial Public Class Promociones
    Inherits System.Windows.Forms.Form

    Private Sub DGStyle()
        Dim TableStyle As New System.Windows.Forms.DataGridTableStyle
        ' The style only applies when the grid's bound table is named "Table"; a different table
        ' name leaves the grid with its default columns.
        TableStyle.MappingName = "Table"
        TableStyle.AlternatingBackColor = Color.LightGray

        ' Columns are added in a fixed order, so their positions are 0 to 17 (sucursal is 0 and
        ' the limit quantity is 17). dGdetalle_MouseUp reads cells by these positions, so
        ' inserting or moving a column here shifts every index there.
        Dim TextCol As DataGridTextBoxColumn
        TextCol = New DataGridTextBoxColumn
        'sucursal
        TextCol.MappingName = "numSUCURSAL"
        TextCol.HeaderText = "Sucursal"
        TextCol.Width = 70
        TableStyle.GridColumnStyles.Add(TextCol)
        'tipo cliente
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "NUMTIPOCLIENTE"
        TextCol.HeaderText = "Tipo Cliente"
        TextCol.Width = 70
        TableStyle.GridColumnStyles.Add(TextCol)
        'tipo de lista
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "NUMLISTA"
        TextCol.HeaderText = "Tipo Lista"
        TextCol.Width = 70
        TableStyle.GridColumnStyles.Add(TextCol)
        'subcat
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "NUMSUBCATEGORIA"
        TextCol.HeaderText = "Sub-Cat."
        TextCol.Width = 100
        TableStyle.GridColumnStyles.Add(TextCol)
        'desSubCat
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "DESSUBCATEGORIA"
        TextCol.HeaderText = "Descripción"
        TextCol.Width = 160
        TableStyle.GridColumnStyles.Add(TextCol)
        'de fecha
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "DESDEFECHA"
        TextCol.HeaderText = "Desde Fecha"
        TextCol.Width = 90
        TableStyle.GridColumnStyles.Add(TextCol)
        'hasta fecha
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "HASTAFECHA"
        TextCol.HeaderText = "Hasta Fecha"
        TextCol.Width = 90
        TableStyle.GridColumnStyles.Add(TextCol)
        'moneda
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "NumMoneda"
        TextCol.HeaderText = "Moneda"
        TextCol.Width = 50
        TableStyle.GridColumnStyles.Add(TextCol)
        'imporete descuento --> 1)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Importe"
        TextCol.HeaderText = "Importe"
        TextCol.Width = 100
        TableStyle.GridColumnStyles.Add(TextCol)
        'cod.referencia
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "codigobarraREF"
        TextCol.HeaderText = "Cod.Ref"
        TextCol.Width = 100
        TableStyle.GridColumnStyles.Add(TextCol)
        'desProducto
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "desproductoREF"
        TextCol.HeaderText = "Descripcion"
        TextCol.Width = 160
        TableStyle.GridColumnStyles.Add(TextCol)
        'subcat -REF
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "NUMSUBCATEGORIAREF"
        TextCol.HeaderText = "Sub-Cat. Ref."
        TextCol.Width = 100
        TableStyle.GridColumnStyles.Add(TextCol)
        'desSubCatREF
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "DESSUBCATEGORIAREF"
        TextCol.HeaderText = "Descripcion"
        TextCol.Width = 160
        TableStyle.GridColumnStyles.Add(TextCol)
        'cant producto promocion  -->3)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CantidadPro"
        TextCol.HeaderText = "Cantidad Promoc."
        TextCol.Width = 100
        TableStyle.GridColumnStyles.Add(TextCol)
        'porcentaje a descuento --> 2)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "PorcentajeDescuento"
        TextCol.HeaderText = "Porc. Desc."
        TextCol.Width = 60
        TableStyle.GridColumnStyles.Add(TextCol)
        'cant REFERENCIA promocion  -->4)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CantidadBon"
        TextCol.HeaderText = "Cantidad Bonific."
        TextCol.Width = 100
        TableStyle.GridColumnStyles.Add(TextCol)
        'codPromocion
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Codpromocion"
        TextCol.HeaderText = "Codpromocion"
        ' A width of zero hides the promotion code, but the column stays at position 16 so the row
        ' click can still read it into TextBox7 for later modify and delete calls.
        TextCol.Width = 0
        TableStyle.GridColumnStyles.Add(TextCol)
        'cantidad limite
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CantidadLimite"
        TextCol.HeaderText = "Cantidad Límite"
        TextCol.Width = 100
        TableStyle.GridColumnStyles.Add(TextCol)

        TableStyle.SelectionBackColor = Color.PaleGreen
        ' Clearing first means a repeated call replaces the style instead of adding a second one
        ' with the same mapping name.
        dGdetalle.TableStyles.Clear()
        dGdetalle.TableStyles.Add(TableStyle)
        dGdetalle.ReadOnly = True

    End Sub
    ''' <summary>
    ''' Copies the clicked row into the edit fields and resolves each code into a Tag key and a
    ''' label description, so the row can then be changed and saved through GrabarPROMOCIONES.
    ''' </summary>
    Private Sub dGdetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGdetalle.MouseUp
        Dim grilla As DataGrid
        Try
            grilla = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo
            hti = grilla.HitTest(e.X, e.Y)
            ' HitTest returns row -1 for clicks on headers or empty space, and those clicks are
            ' ignored.
            If (hti.Row) > -1 Then
                ' Cells are read by the positions DGStyle set up. For example, 13 is the promotion
                ' quantity, 15 the bonus quantity and 14 the discount percentage, so TxtMoneda3
                ' and TxtMoneda4 are filled out of grid order.
                TextBox5.Text = dGdetalle.Item(hti.Row, 0)
                TextBox2.Text = dGdetalle.Item(hti.Row, 5)
                TextBox6.Text = dGdetalle.Item(hti.Row, 6)
                TextBox4.Text = dGdetalle.Item(hti.Row, 7)
                TxtMoneda1.Text = dGdetalle.Item(hti.Row, 8)
                TextBox3.Text = dGdetalle.Item(hti.Row, 9)

                TxtMoneda2.Text = dGdetalle.Item(hti.Row, 13)
                TxtMoneda3.Text = dGdetalle.Item(hti.Row, 15)
                TxtMoneda4.Text = dGdetalle.Item(hti.Row, 14)
                TextBox7.Text = dGdetalle.Item(hti.Row, 16)
                TxtMoneda5.Text = dGdetalle.Item(hti.Row, 17)

                TextBox9.Text = dGdetalle.Item(hti.Row, 1)
                TextBox12.Text = dGdetalle.Item(hti.Row, 2)

                ' TextBox8 takes the reference subcategory at position 11, not the subcategory at
                ' position 3.
                TextBox8.Text = dGdetalle.Item(hti.Row, 11)

                ' Each Validar_Tabla call searches a number or barcode column and stores the
                ' result in Tag. For sucursal, tipo cliente, lista and subcategory, the
                ' description is then looked up by that Tag key. For product and moneda, it is
                ' looked up directly by the typed text.
                TextBox5.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox5.Text, EmpCodigo)
                Label21.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox5.Tag, EmpCodigo)

                TextBox3.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox3.Text, EmpCodigo)
                Label15.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox3.Text, EmpCodigo)

                TextBox4.Tag = funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox4.Text, EmpCodigo)
                Label13.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox4.Text, EmpCodigo)

                TextBox9.Tag = funcion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", TextBox9.Text, EmpCodigo)
                Label26.Text = funcion.Descripcion_Tabla("DESTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", TextBox9.Tag, EmpCodigo)

                TextBox12.Tag = funcion.Validar_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", TextBox12.Text, EmpCodigo)
                Label30.Text = funcion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "CODLISTA", TextBox12.Tag, EmpCodigo)

                TextBox8.Tag = funcion.Validar_Tabla("CODSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "NUMSUBCATEGORIA", TextBox8.Text, EmpCodigo)
                Label23.Text = funcion.Descripcion_Tabla("DESSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "CODSUBCATEGORIA", TextBox8.Tag, EmpCodigo)

                dGdetalle.Select(hti.Row)
                cmdSiguiente.Enabled = True

                ' Each amount control is passed its own loaded text through TextoSQL. The save
                ' path reads TxtMonedaBase from these controls, not Text.
                TxtMoneda1.TextoSQL(TxtMoneda1.Text)
                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda5.TextoSQL(TxtMoneda5.Text)
            End If
        Catch ex As Exception
            ' Any failure in loading or lookup is shown as the full exception text, and the fields
            ' may be left partly filled.
            MsgBox(ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Restricts the start-date field to digits, slash, Backspace, Enter and asterisk. Rejected
    ''' keys are marked handled so they never reach the box.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim AsciiKey As Short = Asc(e.KeyChar)
        Dim permitidos As Object
        permitidos = "/0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & "*"

        If InStr(permitidos, Chr(AsciiKey)) = 0 Then
            AsciiKey = 0
        Else
            ' Enter (13) moves focus to the end-date field.
            If AsciiKey = 13 Then
                TextBox6.Focus()
            End If
        End If

        ' The asterisk is swallowed and replaced by today's date in short format.
        If AsciiKey = 42 Then 'controla el ASTERISCO
            TextBox2.Text = Now.ToShortDateString()
            e.Handled = True
        End If

        If AsciiKey = 0 Then e.Handled = True
        ' Slashes are inserted automatically. KeyPress runs before the character is inserted, so
        ' typing 1, 2 and then 0 gives "12", then "12/" is appended, and the 0 lands after it as
        ' "12/0". The same happens again when the trimmed length reaches 5.
        If AsciiKey <> 8 And AsciiKey <> 0 And AsciiKey <> 13 And e.KeyChar <> "/" And (TextBox2.Text.Trim.Length = 2 Or TextBox2.Text.Trim.Length = 5) Then TextBox2.AppendText("/")
    End Sub

    ''' <summary>
    ''' Restricts the currency field to letters (including ñ and accented vowels), digits, a few
    ''' symbols, Backspace, Enter and asterisk.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress

        Dim AsciiKey As Short = Asc(e.KeyChar)
        Dim permitidos As Object

        permitidos = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & "*"

        If InStr(permitidos, Chr(AsciiKey)) = 0 Then
            AsciiKey = 0
        Else
            If AsciiKey = 13 Then
                TxtMoneda1.Focus()
            End If
            ' The asterisk opens the currency search. A key of 0 in Campo_clave_tablas is treated
            ' as no selection and leaves the fields unchanged. Otherwise the key, number and
            ' description fill Tag, Text and Label13.
            If AsciiKey = 42 Then 'controla el ASTERISCO
                MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas = 0 Then
                Else
                    TextBox4.Tag = MdBuscador.Campo_clave_tablas
                    TextBox4.Text = MdBuscador.Campo_numero_tablas
                    Label13.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If

        End If

        If AsciiKey = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' The arrow keys walk the fields in a chain: TxtMoneda5, TextBox2, TextBox6, TextBox4,
    ''' TxtMoneda1, TxtMoneda4. Up from TextBox2 goes to TxtMoneda5.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TxtMoneda5.Focus()
            Case Keys.Down : TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox6.Focus()
            Case Keys.Down : TxtMoneda1.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox4.Focus()
            Case Keys.Down : TxtMoneda4.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Clears the detail inputs for a new entry and puts focus on the promotion quantity. TextBox1,
    ''' TextBox5, TextBox7, TextBox12 and all Tag values are not reset here.
    ''' </summary>
    Public Sub NuevoPROMOCIONES()

        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox6.Text = ""
        TextBox4.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""

        Label3.Visible = True
        Label5.Visible = True
        Label7.Visible = True
        Label13.Text = ""
        Label13.Visible = True
        TextBox2.Visible = True
        TextBox4.Visible = True
        TextBox3.Text = ""
        Label15.Text = ""
        TxtMoneda1.Visible = True
        TxtMoneda2.Visible = True
        TxtMoneda3.Visible = True
        TxtMoneda4.Visible = True
        TxtMoneda5.Visible = True
        TxtMoneda2.Focus()
    End Sub

    ''' <summary>
    ''' Checks run in order, and the first failure shows a message, focuses the offending field and
    ''' exits without writing anything.
    ''' </summary>
    Public Sub GrabarPROMOCIONES()
        If TextBox1.Text = "" Then
            ' TextBox11 selects the mode, and the same value later picks the save path: 0 means
            ' product, any other value means subcategory.
            If TextBox11.Text = 0 Then
                Mensaje("No ha ingresado el producto de la promoción")
            Else
                Mensaje("No ha ingresado la subcategoría de la promoción")
            End If

            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox5.Text.Trim = "" Then
            Mensaje("No ha ingresado la Sucursal de promoción")
            TextBox5.Focus()
            Exit Sub
        End If
        If TextBox2.Text.Trim = "" Then
            Mensaje("No se ha cargado una fecha válida")
            TextBox2.Focus()
            Exit Sub
        End If
        If TextBox6.Text.Trim = "" Then
            Mensaje("No se ha cargado una fecha válida")
            TextBox6.Focus()
            Exit Sub
        End If
        If TextBox4.Text.Trim = "" Then
            Mensaje("No se ha cargado una Moneda valida")
            TextBox4.Focus()
            Exit Sub
        End If
        ' Tipo cliente is required only when TextBox11 is 1.
        If TextBox9.Text.Trim = "" And TextBox11.Text = 1 Then
            Mensaje("No se ha cargado el tipo de cliente")
            TextBox9.Focus()
            Exit Sub
        End If
        If TextBox12.Text.Trim = "" Then
            Mensaje("No se ha cargado el tipo de lista")
            TextBox12.Focus()
            Exit Sub
        End If
        ' If a reference barcode or reference subcategory is entered, the row is a bonus. It then
        ' needs nonzero promotion, bonus and limit quantities. Otherwise it needs at least one
        ' nonzero discount: an amount of 0 with a percentage of 15 passes, but both empty or 0
        ' fails.
        If TextBox3.Text.Trim.Length > 0 Or TextBox8.Text.Trim.Length > 0 Then
            'verifico si ha ingresado la cantidad del producto en promocion
            If TxtMoneda2.Text = "" OrElse TxtMoneda2.Text = 0 Then
                Mensaje("No se ha ingresado la cantidad en promoción del producto")
                TxtMoneda2.Focus()
                Exit Sub
            End If

            'verifico si ha ingresado la cantidad a bonificar del producto de referencia
            If TxtMoneda3.Text = "" OrElse TxtMoneda3.Text = 0 Then
                Mensaje("No se ha ingresado la cantidad a bonificar del producto de referencia")
                TxtMoneda3.Focus()
                Exit Sub
            End If

            'verifico si ha ingresado la cantidad limite del producto de referencia
            If TxtMoneda5.Text = "" OrElse TxtMoneda5.Text = 0 Then
                Mensaje("No se ha ingresado la cantidad LIMITE a bonificar del producto de referencia")
                TxtMoneda5.Focus()
                Exit Sub
            End If
        Else
            If (TxtMoneda1.Text = "" OrElse TxtMoneda1.Text = 0) And (TxtMoneda4.Text = "" OrElse TxtMoneda4.Text = 0) Then
                Mensaje("No se ha ingresado valores de descuentos")
                TxtMoneda1.Focus()
                Exit Sub
            End If
        End If

        ' On the product path, the existence check decides between modify and insert. Its argument
        ' order differs from the subcategory check below, so match each signature when editing.
        If TextBox11.Text = 0 Then
            'pistola
            If sentPromociones.ExisteDetallePROMOCIONES(TextBox1.Tag, TextBox2.Text, TextBox6.Text, TextBox5.Tag, TextBox9.Tag, TxtMoneda2.TxtMonedaBase, TextBox12.Tag, TextBox3.Tag, TextBox8.Tag) Then
                ' Modify receives the promotion code from TextBox7, filled by a row click. Val
                ' turns empty text into 0. Insert takes no code.
                If sentPromociones.Modificar(Val(TextBox7.Text), EmpCodigo, TextBox1.Tag, TextBox4.Tag, TxtMoneda1.TxtMonedaBase, UsuCodigo, TextBox2.Text, TextBox6.Text, TextBox3.Tag, TxtMoneda2.TxtMonedaBase, TxtMoneda3.TxtMonedaBase, TxtMoneda4.TxtMonedaBase, TextBox5.Tag, TxtMoneda5.TxtMonedaBase, TextBox8.Tag, TextBox9.Tag, TextBox12.Tag) Then
                    Mensaje("Se ha modificado correctamente ")
                    ' After a successful write, the grid is reloaded, the inputs are cleared and
                    ' the buttons are re-enabled, in that order. A failed write leaves the inputs
                    ' as they are so they can be corrected.
                    CargarGrilla()
                    NuevoPROMOCIONES()
                    HabilitarBotones()
                Else
                    Mensaje("Ha ocurrido un error al tratar de modificar PROMOCIONES")
                End If
            Else 'insert
                If sentPromociones.Insertar(EmpCodigo, TextBox1.Tag, TextBox4.Tag, TxtMoneda1.TxtMonedaBase, UsuCodigo, TextBox2.Text, TextBox6.Text, TextBox3.Tag, TxtMoneda2.TxtMonedaBase, TxtMoneda3.TxtMonedaBase, TxtMoneda4.TxtMonedaBase, TextBox5.Tag, TxtMoneda5.TxtMonedaBase, TextBox8.Tag, TextBox9.Tag, TextBox12.Tag) Then
                    Mensaje("Se ha guardado correctamente ")
                    CargarGrilla()
                    NuevoPROMOCIONES()
                    HabilitarBotones()
                Else
                    Mensaje("Ha ocurrido un error al tratar de guardar el PROMOCIONES")
                End If
            End If
        Else
            'SUBCATEGORIA
            If sentPromociones.ExisteDetallePROMOCIONES_subCat(TextBox1.Tag, TextBox2.Text, TextBox6.Text, TextBox5.Tag, TextBox9.Tag, TextBox12.Tag, TxtMoneda2.TxtMonedaBase, TextBox3.Tag, TextBox8.Tag) Then
                If sentPromociones.Modificar_SubCat(Val(TextBox7.Text), EmpCodigo, TextBox1.Tag, TextBox4.Tag, TxtMoneda1.TxtMonedaBase, UsuCodigo, TextBox2.Text, TextBox6.Text, TextBox3.Tag, TxtMoneda2.TxtMonedaBase, TxtMoneda3.TxtMonedaBase, TxtMoneda4.TxtMonedaBase, TextBox5.Tag, TxtMoneda5.TxtMonedaBase, TextBox8.Tag, TextBox9.Tag, TextBox12.Tag) Then
                    Mensaje("Se ha modificado correctamente ")
                    CargarGrilla()
                    NuevoPROMOCIONES()
                    HabilitarBotones()
                Else
                    Mensaje("Ha ocurrido un error al tratar de modificar PROMOCIONES")
                End If
            Else 'insert
                If sentPromociones.Insertar_subCat(EmpCodigo, TextBox1.Tag, TextBox4.Tag, TxtMoneda1.TxtMonedaBase, UsuCodigo, TextBox2.Text, TextBox6.Text, TextBox3.Tag, TxtMoneda2.TxtMonedaBase, TxtMoneda3.TxtMonedaBase, TxtMoneda4.TxtMonedaBase, TextBox5.Tag, TxtMoneda5.TxtMonedaBase, TextBox8.Tag, TextBox9.Tag, TextBox12.Tag) Then
                    Mensaje("Se ha guardado correctamente ")
                    CargarGrilla()
                    NuevoPROMOCIONES()
                    HabilitarBotones()
                Else
                    Mensaje("Ha ocurrido un error al tratar de guardar el PROMOCIONES")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation first and only then checks that a product is present. TextBox11's text
    ''' is passed along with the promotion code and dates so the delete receives the same mode value
    ''' that the save path uses.
    ''' </summary>
    Public Sub EliminarPROMOCIONES()
        Dim frmA As New frmMensaje
        frmA.lblMensaje.Text = "Desea eliminar el PROMOCIONES " & TxtMoneda1.Text & " ?"
        frmA.ShowDialog()
        If frmA.DialogResult = Windows.Forms.DialogResult.Yes Then
            If TextBox1.Text = "" Then
                Mensaje("No ha seleccionado una producto")
                ' The dialog is disposed before the early exit as well as at the end, so it is
                ' released on every path.
                frmA.Dispose()
                Exit Sub
            Else
                If sentPromociones.EliminarPROMOCIONES(Val(TextBox7.Text), TextBox1.Tag, TextBox2.Text, TextBox6.Text, EmpCodigo, UsuCodigo, TextBox11.Text) Then
                    Mensaje("La promocion se ha eliminado")
                    CargarGrilla()
                    NuevoPROMOCIONES()
                Else
                    Mensaje("Ha ocurrido un problema al eliminar")
                End If
            End If
        End If
        frmA.Dispose()
    End Sub

    Private Sub cmdGrilla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrilla.Click
        Grilla()
    End Sub

    Private Sub cmdNuevoCoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevoCoti.Click
        NuevoPROMOCIONES()
    End Sub

    Private Sub cmdGrabarCoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabarCoti.Click
        GrabarPROMOCIONES()
    End Sub

    Private Sub cmdEliminarCoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminarCoti.Click
        EliminarPROMOCIONES()
    End Sub

    ''' <summary>
    ''' When focus leaves a non-empty start date, it is rewritten through CDate, which reformats it
    ''' by the current culture. An unparseable date is cleared and focus returns. An empty date
    ''' passes here and is caught by the save checks.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text <> "" Then
            If IsDate(TextBox2.Text) Then
                TextBox2.Text = CDate(TextBox2.Text)

            Else
                Mensaje("La fecha no es correcta")
                TextBox2.Text = ""
                TextBox2.Focus()
            End If
        End If
    End Sub
End Class
End Namespace
