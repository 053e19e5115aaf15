' Runs the payment, validation, lookup and printing side of a stock-entry form whose records are
' purchases. The instalment panel (Panel1) opens from RadioButton2 and disables the other
' containers until btAceptar or btCancelar closes it again. That flow shares several form-level
' values: CargarFormaPago, cuentacuota, NumeroAnterior, myDataSet2 and the detPaganza table.
' cmdGrabar acts as the mode switch throughout: its Text ("&Grabar" for a new record,
' "&GrabarMod." for an edit) and its Enabled state decide whether validations and rebuilds run.
' Field changes recompute line and invoice amounts into TxtMoneda5/6 and TxtMoneda12, and closing
' the form writes window settings back to an XML file.
#Region " Imports "

Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports MetroFramework
Imports Funcion.Cadenas

#End Region

Namespace stock
    Partial Public Class IngresoPTerminado
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Accepts the instalment panel only after two checks. detPaganza must have rows, and the
        ''' instalment sum in TxtMoneda14 must equal the invoice total in TxtMoneda12. Each failure
        ''' lowers CargarFormaPago to 2 and refocuses the instalment count. The panel closes only
        ''' when CargarFormaPago is already 3, and this method never sets it to 3.
        ''' </summary>
        Private Sub btAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAceptar.Click
            Dim Suma1, suma2 As Decimal
            Dim i As Integer
            i = detPaganza.Rows.Count
            ' No Exit Sub follows an empty grid, so the total comparison still runs. An empty
            ' detPaganza with a nonzero total therefore shows both messages.
            If detPaganza.Rows.Count = 0 Then
                Mensaje("El comprobante número " & TextBox4.Text & " no contiene cuotas a Pagar ")
                CargarFormaPago = 2
                NumericUpDown1.Focus()
            End If
            ' The text fields are converted implicitly to Decimal, so both must hold numeric text
            ' or the conversion throws.
            Suma1 = TxtMoneda14.Text
            suma2 = TxtMoneda12.Text
            If Suma1 <> suma2 Then
                Mensaje("la suma de los importes no coinciden con el total de la factura")
                CargarFormaPago = 2
                NumericUpDown1.Focus()
            End If
            ' Panel1 is hidden and the four containers come back only on this branch. After a
            ' failed check the user stays inside the panel.
            If CargarFormaPago = 3 Then
                Panel1.Visible = False
                HabilitarPaneles()
                cmdGrabar.Focus()
            End If
        End Sub

        ''' <summary>
        ''' Cancel always forces CargarFormaPago to 3 and reopens the form. Only in new-record mode
        ''' does it discard the instalments by rebuilding the payment table and grid style.
        ''' </summary>
        Private Sub btCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCancelar.Click
            CargarFormaPago = 3
            Panel1.Visible = False
            HabilitarPaneles()
            ' In "&GrabarMod." mode the existing instalment grid is kept. RadioButton1_Click, by
            ' contrast, rebuilds it in both modes.
            If cmdGrabar.Text = "&Grabar" Then
                'crear nuevamente el dataset, para guardar la formapadfdf
                MakeTableFpago()
                MakeDataStylePaganza()
                myDataSet2 = New DataSet("detPaganza")
                DgCuotas.DataSource = myDataSet2.tables("detPaganza")
            End If
            ' Reset whether or not the table was rebuilt.
            EstadoDetalle2 = 0

        End Sub
        ''' <summary>
        ''' Checking RadioButton2 starts deferred payment. The main containers are disabled so the
        ''' user must leave through btAceptar or btCancelar, which re-enable them.
        ''' </summary>
        Private Sub RadioButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
            'Arranca los modos de pago
            If RadioButton2.Checked = True Then
                DehabilitarPaneles()

                Panel1.Visible = True ''''''''SI=aDELANTADO NO=contado
                ' A positive cuentacuota means instalments already exist, so totals are re-checked
                ' and the count is restored. A count of 1 is shown as 0, matching
                ' NumericUpDown1_Validated, which never keeps 1. For example, cuentacuota 3 shows
                ' 3 and cuentacuota 1 shows 0.
                If cuentacuota > 0 Then
                    MakeTotalesPaganzas()
                    If cuentacuota = 1 Then
                        NumericUpDown1.Value = 0
                    Else
                        NumericUpDown1.Value = cuentacuota
                    End If
                    ' The stored first due date is restored together with the count.
                    TextBox22.Text = fechaPV
                    btAceptar.Focus()
                Else
                    ' With no instalments yet, the first due date defaults to the voucher date
                    ' plus 30 days. For example, 10/01 becomes 09/02. TextBox5 must hold a valid
                    ' date or CDate throws. Select(0, 3) highlights the start of the count so
                    ' typing replaces it.
                    TextBox22.Text = CDate(TextBox5.Text).AddDays(30) 'añade 30 días a la fecha
                    NumericUpDown1.Focus()
                    NumericUpDown1.Select(0, 3)
                End If


            Else ''''''''CONTADO
                ' Unchecking (cash) clears instalments only for a new record, and only then hides
                ' Panel1.
                If cmdGrabar.Text = "&Grabar" Then
                    'crear nuevamente el dataset, para guardar la formapadfdf
                    MakeTableFpago()
                    MakeDataStylePaganza()
                    myDataSet2 = New DataSet("detPaganza")
                    DgCuotas.DataSource = myDataSet2.tables("detPaganza")
                    limpiaFormaPago()
                    Panel1.Visible = False
                End If

            End If
        End Sub
        Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        End Sub
        ''' <summary>
        ''' Arrow keys walk a fixed chain: TextBox8, TextBox2, TextBox3, TextBox4, TextBox5,
        ''' TextBox6, TxtMoneda1, TxtMoneda2, TextBox7, TextBox9. Up goes to the previous field and
        ''' Down to the next; other keys pass through unchanged.
        ''' </summary>
        Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
            Select Case e.KeyCode

                Case Keys.Up
                    TextBox8.Focus()
                Case Keys.Down
                    TextBox3.Focus()

            End Select
        End Sub
        Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

        End Sub
        Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
            Select Case e.KeyCode

                Case Keys.Up
                    TextBox2.Focus()
                Case Keys.Down
                    TextBox4.Focus()

            End Select
        End Sub
        Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        End Sub
        Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
            Select Case e.KeyCode

                Case Keys.Up
                    TextBox3.Focus()
                Case Keys.Down
                    TextBox5.Focus()

            End Select
        End Sub
        Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

        End Sub

        ''' <summary>
        ''' Voucher-date check, skipped when cmdGrabar is disabled. A blank value gets the blank
        ''' message and then also the invalid-date message, because IsDate fails on empty text and
        ''' nothing exits in between.
        ''' </summary>
        Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
            If cmdGrabar.Enabled = False Then Exit Sub

            If TextBox5.Text = "" Then
                Mensaje("La fecha del comprobante no puede quedar en blanco")
                TextBox5.Focus()
            End If
            If IsDate(TextBox5.Text) = True Then
                ' Round-tripping through CDate rewrites the text in the current culture's date
                ' format. Later CDate calls on TextBox5 then parse a consistent form.
                TextBox5.Text = CDate(TextBox5.Text)
            Else
                Mensaje("La fecha introducida no es válida")
            End If
        End Sub
        Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged
        End Sub
        Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
            Select Case e.KeyCode

                Case Keys.Up
                    TextBox5.Focus()
                Case Keys.Down
                    TxtMoneda1.Focus()

            End Select
        End Sub
        Private Sub txtCotizacion1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

        End Sub

        Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
            Select Case e.KeyCode

                Case Keys.Up
                    TextBox6.Focus()
                Case Keys.Down
                    TxtMoneda2.Focus()


            End Select
        End Sub


        Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    TxtMoneda1.Focus()
                Case Keys.Down
                    TextBox7.Focus()
            End Select
        End Sub
        ''' <summary>
        ''' The handler copies the button's Tag into TxtMoneda1, and TextoText then reformats it.
        ''' Because Checked is never tested, the handler also runs while its button is being
        ''' unchecked. The four handlers do nothing while cmdGrabar is disabled.
        ''' </summary>
        Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
            If cmdGrabar.Enabled = False Then Exit Sub
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End Sub
        Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
            If cmdGrabar.Enabled = False Then Exit Sub
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End Sub

        Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
            If cmdGrabar.Enabled = False Then Exit Sub
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End Sub
        Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
            If cmdGrabar.Enabled = False Then Exit Sub
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End Sub

        ''' <summary>
        ''' Runs in both new and modify modes. The due date must be a valid date, not earlier than
        ''' the voucher date, and is normalised like TextBox5.
        ''' </summary>
        Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                If TextBox22.Text = "" Then
                    Mensaje("La fecha del 1er. vencimiento no puede quedar en blanco")
                    TextBox22.Focus()
                End If
                If IsDate(TextBox22.Text) = True Then
                    TextBox22.Text = CDate(TextBox22.Text)
                    ' For example, with a voucher date of 10/01 and a due date of 05/01 the
                    ' message appears. Execution still continues to GeneraCuotas, because nothing
                    ' exits after the message.
                    If CDate(TextBox22.Text) < CDate(TextBox5.Text) Then
                        Mensaje("Esta fecha no puede ser menor que la fecha del comprobante")
                        TextBox22.Focus()
                    End If

                    If NumericUpDown1.Value < 0 Then
                        Mensaje("No ha definido la cantidad de cuotas")
                        NumericUpDown1.Focus()
                    End If
                    ' Instalments are regenerated on every successful date parse, even after
                    ' either warning above.
                    GeneraCuotas()
                Else
                    Mensaje("La fecha introducida no es válida")
                End If
            End If
        End Sub
        ''' <summary>
        ''' Sums the Importe column of every detPaganza row into TxtMoneda14 and compares it with
        ''' the invoice total, as btAceptar does, but without touching CargarFormaPago. Zero rows
        ''' give a total of 0. Each Importe must convert to Decimal.
        ''' </summary>
        Private Sub MakeTotalesPaganzas()
            Dim total As Decimal
            Dim i As Integer
            Dim suma4, suma3 As Decimal
            Dim nrofilas As Integer
            nrofilas = detPaganza.Rows.Count
            For i = 1 To nrofilas
                ' The loop runs i from 1 to the row count, so rows are read at index i - 1. With 3
                ' rows it reads indexes 0, 1 and 2.
                total = total + detPaganza.Rows(i - 1)("Importe")
            Next
            TxtMoneda14.Text = total
            TxtMoneda14.TextoText(TxtMoneda14.Text)
            ' The sum is read back after TextoText has reformatted it, so the comparison uses the
            ' displayed value converted again.
            suma4 = TxtMoneda14.Text
            suma3 = TxtMoneda12.Text
            If suma4 <> suma3 Then
                Mensaje("la suma de los importes no coinciden con el total de la factura")
                NumericUpDown1.Focus()
            End If
        End Sub
        ''' <summary>
        ''' Disables exactly the four containers that HabilitarPaneles enables; the two lists must
        ''' stay in step.
        ''' </summary>
        Private Sub DehabilitarPaneles()
            GroupBox1.Enabled = False
            GroupBox3.Enabled = False
            GroupBox4.Enabled = False
            Panel2.Enabled = False
        End Sub
        Private Sub HabilitarPaneles()
            GroupBox1.Enabled = True
            GroupBox3.Enabled = True
            GroupBox4.Enabled = True
            Panel2.Enabled = True
        End Sub


        ''' <summary>
        ''' GroupBox4 follows the invoice total: enabled when Val of the text is above zero,
        ''' disabled otherwise. Empty text leaves it as it was. Val stops at the first character it
        ''' cannot read, so "0,50" gives 0 and disables the box.
        ''' </summary>
        Private Sub TxtMoneda12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda12.TextChanged
            If TxtMoneda12.Text.Length = 0 Then
                Exit Sub
            End If
            If Val(TxtMoneda12.Text) > 0 Then
                GroupBox4.Enabled = True
            Else
                GroupBox4.Enabled = False
            End If
        End Sub

        ''' <summary>
        ''' Enter jumps to txtFocus. A '*' opens the RESPONSABLE lookup and rebinds TextBox7 to the
        ''' NUMCODIGO of the chosen key, and e.Handled keeps the '*' from being typed.
        ''' </summary>
        Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
            Dim caracter As Short = Asc(e.KeyChar)
            If caracter = Asc(ChrW(Keys.Enter)) Then
                txtFocus.Focus()
                Exit Sub
            End If
            If caracter = Asc("*"c) Then
                Dim ds As New DataSet
                Buscar_Tabla("RESPONSABLE", "DESRESPONSABLE", "NUMRESPONSABLE", "NUMRESPONSABLE", 0)
                TextBox7.DataBindings.Clear()
                ds.Dispose()
                ds.Clear()
                ' The row is fetched by the key left in MdBuscador.Campo_clave_tablas after the
                ' lookup dialog closes.
                ds = sentFuncion.DsRecorrerTabla("NUMRESPONSABLE", "RESPONSABLE", "NUMRESPONSABLE", Val(MdBuscador.Campo_clave_tablas), EmpCodigo)
                TextBox7.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
                TextBox7.Text = TextBox7.Text.Trim
                e.Handled = True
            End If
            If caracter = 0 Then
                e.Handled = True
                Exit Sub
            End If
        End Sub

        Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
            Select Case e.KeyCode

                Case Keys.Up
                    TxtMoneda2.Focus()
                Case Keys.Down
                    TextBox9.Focus()


            End Select
        End Sub
        ''' <summary>
        ''' Only validates a new record while cmdGrabar is enabled. The code is upper-cased first,
        ''' so the lookup uses the stored case.
        ''' </summary>
        Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
            If cmdGrabar.Enabled = False Then Exit Sub
            If cmdGrabar.Text <> "&Grabar" Then
                Exit Sub
            End If
            TextBox7.Text = TextBox7.Text.ToUpper
            Label29.Text = ""

            TextBox7.Tag = sentFuncion.Validar_Tabla("NUMRESPONSABLE", "RESPONSABLE", "NUMRESPONSABLE", TextBox7.Text, EmpCodigo)
            ' A Tag of 0 from Validar_Tabla means no match. Focus returns to the field and Label29
            ' stays blank.
            If TextBox7.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox7.Focus()
                Exit Sub
            End If
            Label29.Text = sentFuncion.Descripcion_Tabla("DESRESPONSABLE", "RESPONSABLE", "NUMRESPONSABLE", TextBox7.Text, EmpCodigo)
        End Sub
        Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
            Select Case e.KeyCode

                Case Keys.Up
                    TextBox4.Focus()
                Case Keys.Down
                    TextBox6.Focus()


            End Select
        End Sub
        ''' <summary>
        ''' Up goes to TxtMoneda4 and Down to TxtMoneda6 in the line-entry chain.
        ''' </summary>
        Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
            Select Case e.KeyCode

                Case Keys.Up
                    TxtMoneda4.Focus()
                    Exit Sub
                Case Keys.Down
                    TxtMoneda6.Focus()

            End Select
        End Sub
        ''' <summary>
        ''' NumericUpDown1 and TextBox22 send both arrow keys to each other, so the arrows toggle
        ''' focus between count and due date.
        ''' </summary>
        Private Sub NumericUpDown1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown1.KeyDown
            Select Case e.KeyCode

                Case Keys.Up
                    TextBox22.Focus()
                Case Keys.Down
                    TextBox22.Focus()


            End Select
        End Sub
        Private Sub TextBox22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown
            Select Case e.KeyCode

                Case Keys.Up
                    NumericUpDown1.Focus()
                Case Keys.Down
                    NumericUpDown1.Focus()


            End Select
        End Sub
        ''' <summary>
        ''' Rebuilds the instalment table for both new and modify modes, unlike btCancelar and
        ''' RadioButton2, which do so only for "&amp;Grabar".
        ''' </summary>
        Private Sub RadioButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.Click
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                'crear nuevamente el dataset, para guardar la formapadfdf
                MakeTableFpago()
                MakeDataStylePaganza()
                myDataSet2 = New DataSet("detPaganza")
                DgCuotas.DataSource = myDataSet2.tables("detPaganza")
            End If

        End Sub
        ''' <summary>
        ''' Opens the product search first, then binds TextBox9 to the product's CODIGOBARRA. The
        ''' row is looked up by CODPRODUCTO equal to the key the search left behind.
        ''' </summary>
        Sub buscar()

            Dim ds As New DataSet
            buscar_producto()
            TextBox9.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", MdBuscador.Campo_clave_tablas, EmpCodigo)
            TextBox9.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
        End Sub
        ''' <summary>
        ''' Sets the shared search variables before ShowDialog, so they must be assigned first.
        ''' Campo_clave_tablas is reset to 0 and only overwritten when the dialog returns OK, so a
        ''' cancel leaves it at 0.
        ''' </summary>
        Sub buscar_producto()
            Dim fe As New BuscarCodigo
            Dim fe2 As New Funcion.Funcion
            Campo_clave_tablas = 0

            CodigoBus = "P.CODPRODUCTO"
            ' ISNULL keeps the outer-joined colour and size from nulling the whole label. A
            ' product "REMERA" in rubro "ALGODON" with no colour or size shows "REMERA - ALGODON -
            ' - ".
            DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - ' + ISNULL(RTRIM(R.DESRUBRO),'') + ' - ' + ISNULL(RTRIM(C.DESCOLOR),'') + ' - ' + ISNULL(RTRIM(T.DESTALLE),'')"
            NumCodigoBus = "P.CODIGOBARRA"
            ' The inner join to RUBRO leaves out products with no matching rubro. Colour and size
            ' are matched per company through the outer joins.
            NombretablaBus = "PRODUCTOS P INNER JOIN RUBRO R ON P.CODRUBRO=R.CODRUBRO LEFT OUTER JOIN COLOR C ON P.NUMCOLOR=C.NUMCOLOR AND P.COL_CODEMPRESA=C.CODEMPRESA LEFT OUTER JOIN TALLE T ON P.TAL_CODEMPRESA=T.CODEMPRESA AND P.NUMTALLE=T.NUMTALLE"
            fe.sentencia_where = "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA ="
            fe.Text = "PRODUCTOS"
            fe.ShowDialog()
            If fe.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim res As parametros = fe.ResultadoBusqueda
                Campo_clave_tablas = res.CodBuscar
            End If
            fe.Dispose()
        End Sub

        Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
            BuscarXNumero()
        End Sub
        ''' <summary>
        ''' Searches COMPRAS by NUMCOMPRA and shows each date as dd/mm/yyyy (SQL style 103). On OK
        ''' it loads the chosen purchase.
        ''' </summary>
        Sub BuscarXNumero()
            Dim fe As New BuscarCodigo
            Dim fe2 As New Funcion.Funcion

            CodigoBus = "CODCOMPRA"
            NumCodigoBus = "NUMCOMPRA"
            DescripcionBus = "CONVERT(VARCHAR(10), FECHACOMPRA, 103)"
            NombretablaBus = "COMPRAS"

            fe.Text = "Compras"
            fe.ShowDialog()
            If fe.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim res As parametros = fe.ResultadoBusqueda
                TextBox1.Text = res.CodBuscar
                ' Bindings are assigned before CargarDatos is set and CargarDetalle runs. The
                ' detail load therefore sees the header already in place.
                AsignarDataBindsBuscar(res.CodBuscar)
                TextBox4.Enabled = False
                CargarDatos = True
                CargarDetalle()
            End If
            fe.Dispose()
        End Sub
        ''' <summary>
        ''' Writes the window state and colours back to ElriVo.xml beside the running assembly.
        ''' Load throws if the file is missing, and a missing configuration/Usuario element fails on
        ''' the loop. Only existing keys are updated; none are added.
        ''' </summary>
        Private Sub IngresoPTerminado_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
            Dim assembly As System.Reflection.Assembly
            assembly = System.Reflection.Assembly.GetExecutingAssembly
            Dim location As String
            location = assembly.Location
            Dim filePath As String = location
            filePath = System.IO.Path.GetDirectoryName(filePath)

            Dim fi As New System.IO.FileInfo(filePath & "\ElriVo.xml")

            Dim xmlDoc As New System.Xml.XmlDocument
            xmlDoc.Load(fi.FullName)
            Dim xmlNode As System.Xml.XmlNode

            For Each xmlNode In xmlDoc("configuration")("Usuario")

                If xmlNode.Name = "add" Then
                    If xmlNode.Attributes.GetNamedItem("key").Value = "IngresoPTerminado" Then
                        ' Writes 1 when maximised and 0 for normal or minimised.
                        If Me.WindowState = FormWindowState.Maximized Then
                            xmlNode.Attributes.GetNamedItem("value").Value = "1"
                        Else
                            xmlNode.Attributes.GetNamedItem("value").Value = "0"
                        End If
                    End If

                    If xmlNode.Attributes.GetNamedItem("key").Value = "IngresoPTerminadoColor1" Then
                        xmlNode.Attributes.GetNamedItem("value").Value = Color1
                    End If
                    If xmlNode.Attributes.GetNamedItem("key").Value = "IngresoPTerminadoColor2" Then
                        xmlNode.Attributes.GetNamedItem("value").Value = Color2
                    End If
                End If
            Next xmlNode

            ' The file is saved even when no key matched.
            xmlDoc.Save(fi.FullName)

        End Sub
        ''' <summary>
        ''' Recomputes the invoice total as TxtMoneda7 + TxtMoneda8 + TxtMoneda11 − TxtMoneda10. For
        ''' example, 100 + 50 + 15 − 10 = 155. All four fields must hold numeric text. TxtMoneda12
        ''' is the total that the instalment checks compare against.
        ''' </summary>
        Private Sub TxtMoneda11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda11.Validated
            Dim importe_descuento, importe_bruto As Decimal
            Dim iva5 As Decimal
            Dim iva10 As Decimal
            Dim Importe_iva As Decimal
            importe_descuento = TxtMoneda10.Text
            iva5 = TxtMoneda7.Text
            iva10 = TxtMoneda8.Text
            Importe_iva = TxtMoneda11.Text
            importe_bruto = iva5 + iva10 + Importe_iva - importe_descuento
            TxtMoneda12.TextoText(importe_bruto)
        End Sub
        ''' <summary>
        ''' Enter sends focus straight to cmdGrabar so the record can be saved.
        ''' </summary>
        Private Sub TxtMoneda11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda11.KeyPress
            Dim caracter As Short = Asc(e.KeyChar)
            If caracter = Asc(ChrW(Keys.Enter)) Then
                cmdGrabar.Focus()
                Exit Sub
            End If
            If caracter = 0 Then
                e.Handled = True
                Exit Sub
            End If
        End Sub
        ''' <summary>
        ''' TxtMoneda10 sits between TextBox9 and TxtMoneda11. Down from TxtMoneda11 wraps to
        ''' TextBox2 at the top of the header chain.
        ''' </summary>
        Private Sub TxtMoneda10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda10.KeyDown
            Select Case e.KeyCode

                Case Keys.Up
                    TextBox9.Focus()
                    Exit Sub
                Case Keys.Down
                    TxtMoneda11.Focus()

            End Select

        End Sub
        Private Sub TxtMoneda11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda11.KeyDown
            Select Case e.KeyCode

                Case Keys.Up
                    TxtMoneda10.Focus()
                Case Keys.Down
                    TextBox2.Focus()

            End Select
        End Sub
        ''' <summary>
        ''' Prints only after a Yes answer, and only if a printer name was found.
        ''' </summary>
        Private Sub ImprimirComprobante()
            Dim f1 As New frmMensaje
            f1.lblMensaje.Text = "Desea imprimir este Comprobante"
            f1.ShowDialog()
            If f1.DialogResult = Windows.Forms.DialogResult.Yes Then

                ' Cleared before the lookup so a printer from an earlier call is not reused when
                ' the query fails or returns nothing.
                nomImpresora = ""
                Try
                    ' The printer comes from the last row returned for this voucher type, machine,
                    ' company and branch. Errors are swallowed and leave nomImpresora empty.
                    dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquinaImp, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read
                            nomImpresora = dr.Item("impresora")
                        End While
                    Catch ex As Exception
                    Finally
                        dr.Close()
                    End Try
                Catch ex As Exception
                End Try
                If nomImpresora = "" Then
                    Mensaje("No ha seleccionado una impresora")
                    f1.Dispose()
                    Exit Sub
                End If
                Call PrintReport(nomImpresora)
            End If
            f1.Dispose()
        End Sub
        ''' <summary>
        ''' Applies equal margins of 5 * 70 = 350 twips on each side, about 6 mm with Crystal's twip
        ''' units. It then binds the purchase data and prints to the named printer.
        ''' </summary>
        Private Sub PrintReport(ByVal printerName As String)
            Dim pm As CrystalDecisions.Shared.PageMargins
            Dim oRpt As New ImpPTerminado
            pm = oRpt.PrintOptions.PageMargins

            pm.bottomMargin = 5 * 70
            pm.leftMargin = 5 * 70
            pm.rightMargin = 5 * 70
            pm.topMargin = 5 * 70
            oRpt.PrintOptions.ApplyPageMargins(pm)

            oRpt.SetDataSource(impcomprobante())
            oRpt.PrintOptions.PrinterName = printerName

            ' Two iterations send two separate print jobs of one copy each; 0, 0 selects all
            ' pages.
            For c As Integer = 0 To 1  'Imprimir
                oRpt.PrintToPrinter(1, False, 0, 0)
            Next c
            oRpt.Close()
            oRpt.Dispose()


        End Sub

        ''' <summary>
        ''' Builds the path to DsBalance.xsd from the application folder. A folder ending in "bin"
        ''' is stepped up one level, so "C:\App\bin" becomes "C:\App" (four characters strip
        ''' "\bin"). A path shorter than three characters makes Substring throw, and Finally does
        ''' not catch it.
        ''' </summary>
        Function impcomprobante() As DataSet
            'Crear los resportes
            Dim Path As String
            Dim f1 As New Funcion.Sistema
            Dim f2 As New SentInformes.Informes
            Dim frm As New VerInformes
            Path = f1.AppPath(False)
            Try
                Dim ultimos As String = Path.Substring(Path.Length - 3, 3)
                If ultimos = "bin" Then
                    Path = Path.Substring(0, Path.Length - 4)
                End If
            Finally
            End Try
            Dim rptarch As String = Path + "\DsBalance.xsd"

            ' The report data is selected by the purchase key in TextBox1 and the current company
            ' and branch. CANDECIMALESIMPORTE is passed as the amount precision.
            Return f2.ImpCompra(rptarch, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, TextBox1.Text, CANDECIMALESIMPORTE)
        End Function
        ''' <summary>
        ''' KeyUp and MouseDown run the same skip-over-1 rule at once, not only when focus leaves.
        ''' </summary>
        Private Sub NumericUpDown1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown1.KeyUp
            NumericUpDown1_Validated(sender, e)
        End Sub

        Private Sub NumericUpDown1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NumericUpDown1.MouseDown
            NumericUpDown1_Validated(sender, e)
        End Sub

        ''' <summary>
        ''' The count never stays at 1. Arriving at 1 from 0 jumps to 2, and arriving from any other
        ''' value drops to 0. For example, 0 up becomes 2, and 2 down becomes 0. NumeroAnterior
        ''' keeps the last accepted value for the next decision.
        ''' </summary>
        Private Sub NumericUpDown1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown1.Validated
            If NumericUpDown1.Value = 1 Then
                If NumeroAnterior = 0 Then
                    NumericUpDown1.Value = 2
                Else
                    NumericUpDown1.Value = 0
                End If
            End If
            NumeroAnterior = NumericUpDown1.Value
        End Sub
        ''' <summary>
        ''' Enter marks txtFocus with "linea" before focusing it, so the next handler can tell it
        ''' came from the line entry.
        ''' </summary>
        Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
            Dim caracter As Short = Asc(e.KeyChar)
            If caracter = Asc(ChrW(Keys.Enter)) Then
                txtFocus.Text = "linea"
                txtFocus.Focus()
                Exit Sub
            End If
            If caracter = 0 Then
                e.Handled = True
                Exit Sub
            End If
        End Sub
        ''' <summary>
        ''' TextBox11 sits between TxtMoneda6 and TextBox9 in the line-entry chain.
        ''' </summary>
        Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
            Select Case e.KeyCode

                Case Keys.Up
                    TxtMoneda6.Focus()
                Case Keys.Down
                    TextBox9.Focus()

            End Select
        End Sub

        ''' <summary>
        ''' Leaving the field always calls MoverLinea with False.
        ''' </summary>
        Private Sub TextBox11_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.LostFocus
            MoverLinea(sender, False)
        End Sub
        ''' <summary>
        ''' Blank price or quantity becomes 0 first. The product then goes to TxtMoneda5 when
        ''' TxtMoneda17 is 0, or to TxtMoneda6 otherwise, and the other field is zeroed. For
        ''' example, 12.50 × 4 = 50.
        ''' </summary>
        Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
            Dim precio, cantidad As Decimal
            If TxtMoneda3.Text.Length = 0 Then
                TxtMoneda3.Text = 0
            End If
            If TxtMoneda4.Text.Length = 0 Then
                TxtMoneda4.Text = 0
            End If
            precio = TxtMoneda3.Text
            cantidad = TxtMoneda4.Text

            If TxtMoneda17.Text = 0 Then
                TxtMoneda5.TextoText(precio * cantidad)
                TxtMoneda6.Text = 0
            Else
                TxtMoneda5.Text = 0
                TxtMoneda6.TextoText(precio * cantidad)
            End If

        End Sub

        ''' <summary>
        ''' Moves the grid to column 4 of the first detCompra row whose trimmed ordenfabricacion is
        ''' empty. TextBox12 ends up holding the last value read.
        ''' </summary>
        Private Sub blanco_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles blanco.Click

            'llamado a la grilla
            Dim i, row_pos As Integer
            Dim velemento As DataGridCell 'variable para asignar a la grilla

            'inicializamos
            TextBox12.Text = ""

            'primero usamos esto para posicionarnos en la primera linea
            'del detalle sin item precargado
            If detCompra.Rows.Count > 0 Then

                For i = 1 To detCompra.Rows.Count
                    TextBox12.Text = Funcion.Cadenas.AllTrim(detCompra.Rows(i - 1)("ordenfabricacion"))
                    If TextBox12.Text.ToString.Length = 0 Then
                        Exit For
                    End If

                Next
            End If

            ' The loop leaves i at the empty row's number, or at Count + 1 when every row is
            ' filled. With 3 rows and row 2 empty, the cell becomes (1, 4); with none empty it
            ' becomes (3, 4), the position after the last row.
            row_pos = (i)
            'enviamos el row_pos para setear la linea en la grilla
            velemento = New DataGridCell(row_pos - 1, 4) 'fila,  columna
            dgDetalle.CurrentCell = velemento

        End Sub

    End Class
End Namespace
