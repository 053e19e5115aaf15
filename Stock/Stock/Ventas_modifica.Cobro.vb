' Handles the payment side of a sales-edit form. It saves and restores the window state and two
' gradient colours in an XML settings file. It shows the instalment and payment grids, and loads a
' sale's stored payment methods into an in-memory table while summing what was paid in the sale
' currency. The payment code passes values through shared form fields: CargarFormaCobro or a grid
' click sets codForCobro, Moneda, the cotizacion controls and importeFormaCobro, and
' MakeDatasetFormaCobro then copies them into a row. The modificarFormaCobro flag, set by a grid
' click, makes the next MakeDatasetFormaCobro call overwrite a row instead of appending one, and
' that call then clears all four modify flags.
Imports System.Xml
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the settings for this form. It walks every "add" element under configuration/Usuario:
    ''' a key equal to the form's Name sets Maximized when the value is "1" and Normal for any other
    ''' value, and the keys Name&amp;"Color1" and Name&amp;"Color2" set the two gradient colours.
    ''' Keys for other forms are ignored, and with no matching key the form keeps its designer
    ''' state.
    ''' </summary>
    Private Sub Configuraciones()
        ' '''''''guarda y lee de archivo xml''''''''''''
        Dim str As String
        Dim asm As Reflection.Assembly
        Dim Carpeta As String

        ' The folder comes from the assembly's location, so the settings file is found whatever
        ' the current working directory is.
        asm = Reflection.Assembly.GetExecutingAssembly()
        str = asm.Location
        Carpeta = str
        Carpeta = System.IO.Path.GetDirectoryName(str)

        ' Settings live in ElriVo.xml beside the executing assembly. A missing file makes Load
        ' throw.
        Dim Fi As New IO.FileInfo(Carpeta + "\ElriVo.xml")
        Dim doc As New XmlDocument()
        ' With no resolver, loading the document does not fetch external DTDs or entities.
        doc.XmlResolver = Nothing
        Dim nodo As XmlNode


        doc.Load(Fi.FullName)
        ' doc!configuration!Usuario is the default-indexer form of
        ' doc("configuration")("Usuario"), so this loop walks the children of that element. If
        ' either element is absent, the lookup yields Nothing and the For Each throws.
        For Each nodo In doc!configuration!Usuario

            ' Comments and other non-"add" children are skipped. An "add" element without a key or
            ' value attribute makes GetNamedItem return Nothing, and the .Value access then
            ' throws.
            If nodo.Name = "add" Then


                ' Keys are matched against the form's Name, so one file can hold entries for many
                ' forms side by side.
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If

                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Colors are stored by name; AColor reads a hex ARGB name as well as a colour name.
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)

                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)

                End If
            End If


        Next

    End Sub

    ''' <summary>
    ''' Writes the current state back into the same entries that Configuraciones reads, as a load,
    ''' modify, save sequence. Only entries that already exist are updated; no new "add" element is
    ''' created, so a form whose keys are missing from the file never has its state persisted.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        '''' '''''''guarda y lee de archivo xml''''''''''''
        Dim str As String
        Dim asm As Reflection.Assembly
        Dim Carpeta As String

        asm = Reflection.Assembly.GetExecutingAssembly()
        str = asm.Location
        Carpeta = str
        Carpeta = System.IO.Path.GetDirectoryName(str)

        Dim Fi As New IO.FileInfo(Carpeta + "\ElriVo.xml")
        Dim doc As New XmlDocument()
        doc.XmlResolver = Nothing
        Dim nodo As XmlNode


        doc.Load(Fi.FullName)
        For Each nodo In doc!configuration!Usuario

            If nodo.Name = "add" Then


                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' A minimized form is stored as "0", the same as Normal, so it reopens in the
                    ' normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"

                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color1 and Color2 are written as they stand, and Configuraciones passes this
                    ' text to AColor on the next open.
                    nodo.Attributes.GetNamedItem("value").Value = Color1


                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2

                End If
            End If

        Next
        ' Saving to the path it was loaded from overwrites the whole file. An exception from Load
        ' or Save escapes the Closing handler.
        doc.Save(Fi.FullName)
    End Sub


    ''' <summary>
    ''' After the detail grid scrolls, focus moves off it: to TextBox9 while editing is enabled
    ''' (cmdGrabar on), or to cmdModificar otherwise.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled Then
            TextBox9.Focus()
        Else
            cmdModificar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Rebinds DgCuotas to the detCobranza table of myDataSet2 and makes the last row current. For
    ''' example, three instalments select cell (2, 0). Clearing the DataSource first forces the grid
    ''' to refresh. An empty table leaves the grid unbound with its styles cleared, and any
    ''' exception is swallowed.
    ''' </summary>
    Private Sub MostrarDataGrid()
        Try
            Me.DgCuotas.DataSource = Nothing
            If detCobranza.Rows.Count <> 0 Then
                DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
                Dim MyGridCell As New DataGridCell(detCobranza.Rows.Count - 1, 0)
                DgCuotas.CurrentCell = MyGridCell
            Else
                DgCuotas.TableStyles.Clear()
                Me.DgCuotas.DataSource = Nothing
            End If
        Catch ex As Exception
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Rebinding each time the panel becomes visible shows instalments that were generated while it
    ''' was hidden.
    ''' </summary>
    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.VisibleChanged
        If Panel1.Visible = True Then
            Call MostrarDataGrid()
        End If
    End Sub


    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim nkeyascii As Short


        nkeyascii = Asc(e.KeyChar)
        ' Enter (code 13) moves to TextBox39; every other key except code 0 reaches the box
        ' normally.
        If nkeyascii = 13 Then
            TextBox39.Focus()
        End If
        If nkeyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The arrow keys extend the Enter chain: Up goes back to TextBox2 and Down goes on to
    ''' TextBox39.
    ''' </summary>
    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox39.Focus()
        End Select

    End Sub
    ''' <summary>
    ''' Asks for a frequency in days through frmVencimiento and derives the first due date from it.
    ''' Val gives 0 for empty or non-numeric text, which makes the due date equal to the voucher
    ''' date. A frequency of 30 puts the first due date 30 days after Fecha1.
    ''' </summary>
    Private Sub CargarVencimiento()
        Dim form As New frmVencimiento
        form.TextBox19.Focus()
        form.ShowDialog()
        frecuencia = Val(form.TextBox19.Text)
        form.Dispose()
        cantidadcuotas = 0

        ' If the count was not already 0, this raises NumericUpDown1_ValueChanged now, before
        ' TextBox22 gets the new date, so that handler validates the date TextBox22 held before.
        NumericUpDown1.Value = cantidadcuotas
        TextBox22.Text = (CDate(Fecha1.FechaCadena).AddDays(frecuencia))
    End Sub
    ''' <summary>
    ''' Shows the existencias dialog modally, passing the product code through its Tag, and disposes
    ''' it once it closes.
    ''' </summary>
    Public Function verexistencias(ByVal codigo_producto As Long)
        Dim f As New existencias
        f.Tag = codigo_producto
        f.ShowDialog()
        f.Dispose()
    End Function

    ''' <summary>
    ''' Validates the first due date before regenerating the instalments. A blank date only warns.
    ''' No check runs unless the voucher date is set. A date earlier than the voucher date aborts.
    ''' An unparsable date warns. Otherwise GeneraCuotas runs, even after the negative-count
    ''' warning.
    ''' </summary>
    Private Sub NumericUpDown1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged

        If TextBox22.Text = "" Then
            Call Mensajes("La fecha del 1er. vencimiento no puede quedar en blanco")
            TextBox22.Focus()
        End If

        If Fecha1.FechaCadena <> "" Then
            If IsDate(TextBox22.Text) Then
                ' The comparison is strict, so a due date equal to the voucher date is accepted: a
                ' voucher on day 10 with a due date on day 5 is rejected, but day 10 itself
                ' passes.
                If CDate(TextBox22.Text) < CDate(Fecha1.FechaCadena) Then
                    Call Mensajes("Esta fecha no puede ser menor que la fecha del comprobante")
                    TextBox22.Focus()
                    Exit Sub
                End If


                If NumericUpDown1.Value < 0 Then
                    Call Mensajes("No ha definido la cantidad de cuotas")
                    NumericUpDown1.Focus()
                End If
                Call GeneraCuotas()
            Else
                Call Mensajes("La fecha introducida no es válida")
                TextBox22.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Swallowing every key, together with the GotFocus redirect below, keeps the change box
    ''' read-only for the user, so only code such as CalcularVuelto fills it.
    ''' </summary>
    Private Sub TxtMoneda27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda27.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtMoneda27_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda27.GotFocus
        TextBox9.Focus()
    End Sub

    Private Sub TxtMoneda27_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda27.TextChanged
        ' Label37 mirrors whatever is written into the change box.
        Me.Label37.Text = CType(TxtMoneda27, TextBox).Text
    End Sub
    ''' <summary>
    ''' Opens the payment panel only when the sale has at least one detail row; otherwise focus goes
    ''' back to TextBox9. Panel2 is disabled while Panel3 is open. TextBox23 is prefilled with the
    ''' NUMFORCOBRO of the payment type whose PRIORIDAD is 1.
    ''' </summary>
    Private Sub cmdCobro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCobro.Click
        If detVentas.Rows.Count = 0 Then
            TextBox9.Focus()
            Exit Sub
        End If

        Panel2.Enabled = False
        TextBox23.Text = funcion.Descripcion_Tabla("NUMFORCOBRO", "TIPOFORMACOBRO", "PRIORIDAD", 1, EmpCodigo)
        Panel3.Visible = True

        ' Panel3 has just been made visible, so the first branch is the one taken here and the
        ' navigation buttons are hidden.
        If Panel3.Visible = True Then
            Borrar1.Visible = False
            Borrar2.Visible = False
            Nuevo1.Visible = False
            Nuevo2.Visible = False

            Volcar1.Visible = False
            Volcar2.Visible = False
            Zoom2.Visible = False
            Zoom1.Visible = False

            Copiar1.Visible = False
            Copiar2.Visible = False

        ElseIf Panel3.Visible = False Then
            Borrar1.Visible = True
            Borrar2.Visible = True
            Nuevo1.Visible = True
            Nuevo2.Visible = True

            Volcar1.Visible = True
            Volcar2.Visible = True
            Zoom2.Visible = True
            Zoom1.Visible = True

            Copiar1.Visible = True
            Copiar2.Visible = True
        End If
        Call MostrarDataGridCaja()
    End Sub

    ''' <summary>
    ''' Undoes cmdCobro_Click: it hides the payment panel, shows the navigation buttons again,
    ''' re-enables Panel2 and returns focus to cmdGrabar.
    ''' </summary>
    Private Sub cmdSalirFormaCobro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalirFormaCobro.Click
        Panel3.Visible = False

        If Panel3.Visible = False Then
            Borrar1.Visible = True
            Borrar2.Visible = True
            Nuevo1.Visible = True
            Nuevo2.Visible = True

            Volcar1.Visible = True
            Volcar2.Visible = True
            Zoom2.Visible = True
            Zoom1.Visible = True

            Copiar1.Visible = True
            Copiar2.Visible = True
        End If

        Panel2.Enabled = True
        cmdGrabar.Focus()

    End Sub

    ''' <summary>
    ''' Loads the clicked payment row into the editing fields. While a row is already being edited,
    ''' a click only reselects lineaCobro, so the edit cannot jump to another row. The previous
    ''' lineaCobro is kept in Linea so the Catch can restore it. A click that hits no data row gives
    ''' Row -1, and the resulting exception lands in that Catch.
    ''' </summary>
    Private Sub dgFormaCobro_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgFormaCobro.MouseUp
        Dim Linea As Integer
        Try
            If modificarFormaCobro = True Then
                Me.dgFormaCobro.Select(lineaCobro)
            Else
                Dim myGrid As DataGrid = CType(sender, DataGrid)
                Dim MyHit As DataGrid.HitTestInfo = myGrid.HitTest(e.X, e.Y)
                Linea = lineaCobro
                lineaCobro = MyHit.Row
                dgFormaCobro.Select(MyHit.Row)
                modificarFormaCobro = True
                TextBox23.Tag = dtFormaCobro.Rows(lineaCobro).Item("CodForCobro")
                TextBox23.Text = dtFormaCobro.Rows(lineaCobro).Item("FormaCobro")
                ' Label48 and Label45 show the descriptions looked up from TIPOFORMACOBRO and
                ' MONEDA by the codes stored in each TextBox Tag.
                Label48.Text = funcion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "CODFORCOBRO", TextBox23.Tag, EmpCodigo)
                TextBox24.Tag = dtFormaCobro.Rows(lineaCobro).Item("CodMoneda")
                TextBox24.Text = dtFormaCobro.Rows(lineaCobro).Item("Moneda")
                Label45.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", TextBox24.Tag, EmpCodigo)
                TxtMoneda30.Text = dtFormaCobro.Rows(lineaCobro).Item("Cotizacion1")
                TxtMoneda29.Text = dtFormaCobro.Rows(lineaCobro).Item("Cotizacion2")
                TxtMoneda28.Text = dtFormaCobro.Rows(lineaCobro).Item("ImporteFormaCobro")
                codForCobro = TextBox23.Tag
                FormaCobro = TextBox23.Text.Trim
                codmoneda = TextBox24.Tag
                Moneda = TextBox24.Text.Trim
                cotizacion1.Text = TxtMoneda30.Text
                cotizacion2.Text = TxtMoneda29.Text
                ' Runs after Moneda is set, because DecimalMonedaCobro looks up the decimal places
                ' by that value.
                Call DecimalMonedaCobro()
                importeFormaCobro.Text = TxtMoneda28.Text

                ' Removes this row's amount, converted to the sale currency, from the running
                ' total, so re-saving the row adds it back only once. For example, 100 at
                ' cotizacion1 20 with TxtMoneda1 10 subtracts 200, rounded to canDecimalesRedondeo
                ' places.
                importeIngresado = importeIngresado - Math.Round((CDbl(importeFormaCobro.Text) * CDbl(cotizacion1.Text) / CDbl(TxtMoneda1.Text)), canDecimalesRedondeo)

                Call CalcularVuelto()

                TxtMoneda25.Text = importeIngresado
                TxtMoneda25.TextoSQL(TxtMoneda25.Text)
                Label37.Text = TxtMoneda27.Text
                ' Mid returns up to three characters, so "NC" matches only when the trimmed text
                ' is exactly those two letters, while "CHE" and "TAR" match any longer text that
                ' starts with them.
                Select Case Mid(TextBox23.Text.Trim, 1, 3)
                    Case "CHE"
                        Call SeleccionaCheque()
                        modificarCheque = True

                    Case "TAR"
                        Call SeleccionaTarjeta()
                        modificarTarjeta = True

                    Case "NC"
                        Call SeleccionaNotaCredito()
                        modificarNotaCredito = True
                End Select
                Me.cmdEliminaFormaCobro.Enabled = True
            End If

        Catch ex As Exception
            lineaCobro = Linea
            MsgBox(ex.ToString())
        Finally
            Me.TextBox23.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' On the cheque, card and credit-note grids, a click only moves focus to that tab's first
    ''' entry box, whether or not editing is enabled.
    ''' </summary>
    Private Sub dgCheque_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgCheque.MouseUp
        If cmdGrabar.Enabled Then
            Try
            Catch ex As Exception

            Finally
                TextBox30.Focus()
            End Try
        Else
            TextBox30.Focus()
        End If
    End Sub

    Private Sub dgTarjeta_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgTarjeta.MouseUp
        If cmdGrabar.Enabled Then
            Try
            Catch ex As Exception
            Finally
                TextBox32.Focus()
            End Try
        Else
            TextBox32.Focus()
        End If
    End Sub

    Private Sub dgNotaCredito_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgNotaCredito.MouseUp
        If cmdGrabar.Enabled Then
            Try
            Catch ex As Exception
            Finally
                TextBox33.Focus()
            End Try
        Else
            TextBox33.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Clears the payment-method entry fields and their description labels.
    ''' </summary>
    Public Sub LimpiarFormaCobro()
        TextBox23.Text = ""
        TextBox24.Text = ""
        TxtMoneda30.Text = ""
        TxtMoneda29.Text = ""
        TxtMoneda28.Text = ""
        Me.Label48.Text = ""
        Me.Label45.Text = ""
    End Sub

    ''' <summary>
    ''' Clears the cheque entry fields and their labels.
    ''' </summary>
    Public Sub LimpiarCheque()
        TextBox30.Text = ""
        TextBox27.Text = ""
        TextBox29.Text = ""
        TextBox26.Text = ""
        TextBox28.Text = ""
        Me.Label55.Text = ""
        Me.Label51.Text = ""
    End Sub

    Public Sub LimpiarTarjeta()
        TextBox32.Text = ""
        TextBox31.Text = ""
        Me.Label56.Text = ""
    End Sub

    Public Sub LimpiarNotaCredito()
        TextBox33.Text = ""
    End Sub

    ''' <summary>
    ''' Changing tab rebinds only the grid of the new tab and puts focus in its first entry box. The
    ''' tabs are payment methods, cheques, cards and credit notes, in order 0 to 3.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        MostrarDataGridCaja()

        Select Case TabControl1.SelectedIndex
            Case 0
                TextBox23.Focus()
            Case 1
                TextBox30.Focus()
            Case 2
                TextBox32.Focus()
            Case 3
                TextBox33.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Sets the decimals for payment amounts from the DECIMALES value of the currency whose
    ''' NUMMONEDA equals Moneda. A currency with 0 decimals gets whole amounts; any other count uses
    ''' CANDECIMALESIMPORTE. CInt throws if the lookup returns text that is not numeric.
    ''' </summary>
    Private Sub DecimalMonedaCobro()
        decimales = CInt(funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Moneda, EmpCodigo))
        If decimales = 0 Then
            canDecimalesFormaCobro = 0
        Else
            canDecimalesFormaCobro = CANDECIMALESIMPORTE
        End If
        importeFormaCobro.TxtMonedaDecimales = canDecimalesFormaCobro
        TxtMoneda28.TxtMonedaDecimales = canDecimalesFormaCobro

    End Sub

    ''' <summary>
    ''' Change (vuelto) is paid only when TextBox13 and TextBox8 both evaluate to 0 with Val;
    ''' otherwise vuelto is 0, while diferencia is still total minus entered.
    ''' </summary>
    Private Sub CalcularVuelto()
        If Val(TextBox13.Text) = 0 And Val(TextBox8.Text) = 0 Then
            vuelto = importeIngresado - importeTotal
            diferencia = importeTotal - importeIngresado
        Else
            vuelto = 0
            diferencia = importeTotal - importeIngresado
        End If
        ' TextoSQL is applied after the raw number is assigned, and Label37 then copies the
        ' resulting text.
        TxtMoneda27.Text = vuelto
        TxtMoneda27.TextoSQL(TxtMoneda27.Text)
        Label37.Text = TxtMoneda27.Text
        ' A non-positive diferencia means the payments cover the total, so nothing is left owing. For
        ' example, with a total of 1000 and 1200 entered, vuelto is 200 and diferencia drops from
        ' -200 to 0. With 800 entered, vuelto is -200 and diferencia stays at 200.
        If diferencia <= 0 Then
            diferencia = 0
        End If
    End Sub
    ''' <summary>
    ''' Unbinds all four payment grids, then binds only the grid of the selected tab and makes its
    ''' last row current, so the hidden grids stay empty. Exceptions are swallowed, and only tab 0
    ''' moves focus.
    ''' </summary>
    Private Sub MostrarDataGridCaja()
        Try
            dgFormaCobro.DataSource = Nothing
            dgCheque.DataSource = Nothing
            dgTarjeta.DataSource = Nothing
            dgNotaCredito.DataSource = Nothing

            Select Case TabControl1.SelectedIndex
                Case 0
                    If dtFormaCobro.Rows.Count <> 0 Then
                        dgFormaCobro.DataSource = dtFormaCobro
                        Dim MyGridCell As New DataGridCell(dtFormaCobro.Rows.Count - 1, 0)
                        dgFormaCobro.CurrentCell = MyGridCell
                    Else
                        dgFormaCobro.TableStyles.Clear()
                        dgFormaCobro.DataSource = Nothing
                    End If
                    TextBox23.Focus()
                Case 1
                    If dtCheque.Rows.Count <> 0 Then
                        dgCheque.DataSource = dtCheque
                        Dim MyGridCell As New DataGridCell(dtCheque.Rows.Count - 1, 0)
                        dgCheque.CurrentCell = MyGridCell
                    Else
                        dgCheque.TableStyles.Clear()
                        dgCheque.DataSource = Nothing
                    End If

                Case 2
                    If dtTarjeta.Rows.Count <> 0 Then
                        dgTarjeta.DataSource = dtTarjeta
                        Dim MyGridCell As New DataGridCell(dtTarjeta.Rows.Count - 1, 0)
                        dgTarjeta.CurrentCell = MyGridCell
                    Else
                        dgTarjeta.TableStyles.Clear()
                        dgTarjeta.DataSource = Nothing
                    End If
                Case 3
                    If dtNotaCredito.Rows.Count <> 0 Then
                        dgNotaCredito.DataSource = dtNotaCredito
                        Dim MyGridCell As New DataGridCell(dtNotaCredito.Rows.Count - 1, 0)
                        dgNotaCredito.CurrentCell = MyGridCell
                    Else
                        dgNotaCredito.TableStyles.Clear()
                        dgNotaCredito.DataSource = Nothing
                    End If
            End Select

        Catch ex As Exception
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the payment table for the sale numbered in TextBox1 and recomputes importeIngresado
    ''' from scratch. Each reader row sets the shared fields and then calls MakeDatasetFormaCobro to
    ''' append them, which relies on modificarFormaCobro being False during the load. An exception
    ''' while reading is shown in a message box. An exception from the query call itself happens
    ''' before the Try and escapes the method.
    ''' </summary>
    Private Sub CargarFormaCobro()
        MakeTableFormaCobro()
        dtFormaCobro.Rows.Clear()
        Dim dr As SqlDataReader
        dr = sentVentasPunto.DsRecorrerFormasCobro(funcion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & " --", Val(TextBox1.Text), EmpCodigo))
        Try
            importeIngresado = 0
            While dr.Read
                ' CODFORMACOBRO becomes the row's Linea, the primary key of the table, so a
                ' repeated value makes Rows.Add throw and the Catch shows it.
                lineaCobro = dr.Item("CODFORMACOBRO")
                codForCobro = dr.Item("CODFORCOBRO")
                FormaCobro = dr.Item("NUMFORCOBRO")
                codmoneda = dr.Item("CODMONEDA")
                Moneda = dr.Item("MONEDA")
                Call DecimalMonedaCobro()
                cotizacion1.Text = dr.Item("COTIZACION1")
                cotizacion1.TextoSQL(cotizacion1.Text)
                cotizacion2.Text = dr.Item("COTIZACION2")
                cotizacion2.TextoSQL(cotizacion2.Text)
                importeFormaCobro.Text = dr.Item("IMPORTEFORMACOBRO")
                importeFormaCobro.TextoSQL(importeFormaCobro.Text)
                importeCobro = importeFormaCobro.Text
                ' An amount in the sale currency (TextBox6) is added as it stands. Any other
                ' currency is converted by multiplying by cotizacion1 and dividing by TxtMoneda1:
                ' 50 at cotizacion1 4 with TxtMoneda1 2 adds 100.
                If Moneda = TextBox6.Text Then
                    importeIngresado = importeIngresado + Math.Round(importeCobro, canDecimalesRedondeo)
                Else
                    aux = cotizacion1.Text
                    importeAuxiliar = importeCobro * aux
                    aux = TxtMoneda1.Text
                    importeIngresado = importeIngresado + (Math.Round((importeAuxiliar / aux), canDecimalesRedondeo))
                End If
                ' Must come after all the fields above are set, because MakeDatasetFormaCobro
                ' copies them into the row.
                Call MakeDatasetFormaCobro()

            End While
            TxtMoneda25.Text = importeIngresado
            TxtMoneda25.TextoSQL(TxtMoneda25.Text)
            dgFormaCobro.CaptionText = "Formas de Cobro"

        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            ' Closing the reader and applying the grid style happen even when a row fails partway
            ' through the loop.
            dr.Close()
            MakeStyleFormaCobro()
        End Try
    End Sub

    ''' <summary>
    ''' Replaces dtFormaCobro with a fresh, empty table, keyed on Linea so duplicate line numbers
    ''' are rejected. Cotizaciones and the amount are stored as the formatted text of their
    ''' controls, not as numbers.
    ''' </summary>
    Private Sub MakeTableFormaCobro()

        dtFormaCobro = New DataTable("dtFormaCobro")
        dtFormaCobro.Clear()

        Dim myDataColumnArr(1) As DataColumn
        Dim PrimaryKeyColumn As DataColumn

        Dim myDataColumn01 As DataColumn
        Dim myDataColumn02 As DataColumn
        Dim myDataColumn03 As DataColumn
        Dim myDataColumn04 As DataColumn
        Dim myDataColumn05 As DataColumn
        Dim myDataColumn06 As DataColumn
        Dim myDataColumn07 As DataColumn
        Dim myDataColumn08 As DataColumn


        myDataColumn01 = New DataColumn("Linea", GetType(System.Int32))
        myDataColumn02 = New DataColumn("CodForCobro", GetType(System.Int32))
        myDataColumn03 = New DataColumn("FormaCobro", GetType(System.String))
        myDataColumn04 = New DataColumn("CodMoneda", GetType(System.Int32))
        myDataColumn05 = New DataColumn("Moneda", GetType(System.String))
        myDataColumn06 = New DataColumn("Cotizacion1", GetType(System.String))
        myDataColumn07 = New DataColumn("Cotizacion2", GetType(System.String))
        myDataColumn08 = New DataColumn("ImporteFormaCobro", GetType(System.String))

        ' Linea is added before it is made the primary key, because DataTable.PrimaryKey accepts
        ' only columns that already belong to the table.
        dtFormaCobro.Columns.Add(myDataColumn01)

        PrimaryKeyColumn = myDataColumn01
        myDataColumnArr(0) = PrimaryKeyColumn
        dtFormaCobro.PrimaryKey = myDataColumnArr

        dtFormaCobro.Columns.Add(myDataColumn02)
        dtFormaCobro.Columns.Add(myDataColumn03)
        dtFormaCobro.Columns.Add(myDataColumn04)
        dtFormaCobro.Columns.Add(myDataColumn05)
        dtFormaCobro.Columns.Add(myDataColumn06)
        dtFormaCobro.Columns.Add(myDataColumn07)
        dtFormaCobro.Columns.Add(myDataColumn08)

    End Sub
    ''' <summary>
    ''' Copies the shared editing fields into dtFormaCobro. In modify mode it overwrites the row at
    ''' index Me.Linea and clears all four modify flags. Otherwise it appends a row whose Linea is
    ''' lineaCobro and fills it by position. With two existing rows, PosicionRegistro is 3 and the
    ''' new row is index 2.
    ''' </summary>
    Private Sub MakeDatasetFormaCobro()

        Dim myDataRow06 As DataRow
        Dim PosicionRegistro As Integer

        If modificarFormaCobro = True Then
            dtFormaCobro.Rows(Me.Linea).Item("CodForCobro") = codForCobro
            dtFormaCobro.Rows(Me.Linea).Item("FormaCobro") = FormaCobro
            dtFormaCobro.Rows(Me.Linea).Item("CodMoneda") = codmoneda
            dtFormaCobro.Rows(Me.Linea).Item("Moneda") = Moneda
            dtFormaCobro.Rows(Me.Linea).Item("Cotizacion1") = cotizacion1.Text
            dtFormaCobro.Rows(Me.Linea).Item("Cotizacion2") = cotizacion2.Text
            dtFormaCobro.Rows(Me.Linea).Item("ImporteFormaCobro") = importeFormaCobro.Text
            modificarFormaCobro = False
            modificarCheque = False
            modificarTarjeta = False
            modificarNotaCredito = False
        Else
            PosicionRegistro = dtFormaCobro.Rows.Count + 1
            myDataRow06 = dtFormaCobro.NewRow
            myDataRow06("Linea") = lineaCobro
            ' The row is added with only Linea set, and the other columns are filled afterwards
            ' through its index.
            dtFormaCobro.Rows.Add(myDataRow06)

            dtFormaCobro.Rows(PosicionRegistro - 1).Item("CodForCobro") = codForCobro
            dtFormaCobro.Rows(PosicionRegistro - 1).Item("FormaCobro") = FormaCobro
            dtFormaCobro.Rows(PosicionRegistro - 1).Item("CodMoneda") = codmoneda
            dtFormaCobro.Rows(PosicionRegistro - 1).Item("Moneda") = Moneda
            dtFormaCobro.Rows(PosicionRegistro - 1).Item("Cotizacion1") = cotizacion1.Text
            dtFormaCobro.Rows(PosicionRegistro - 1).Item("Cotizacion2") = cotizacion2.Text
            dtFormaCobro.Rows(PosicionRegistro - 1).Item("ImporteFormaCobro") = importeFormaCobro.Text
        End If

    End Sub
End Class
End Namespace
