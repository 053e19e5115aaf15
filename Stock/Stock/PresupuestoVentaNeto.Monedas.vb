' Handles part of a net-price sales quote form: it checks a typed quote number against
' PRESUPUESTOVENTAS, and loads the default currency, exchange rates, VAT and price priority into
' the form's controls. Most lookups go through sentFuncion and return either a code, where 0 is
' treated as not found, or a DataSet. The DataSet's first row is bound to a control, and the
' binding is sometimes cleared at once so only the copied value stays. TextBox6.Tag holds the
' current currency code and TextBox5.Text holds the date used for rate lookups. Whenever the
' currency changes, DecimalCotizacion, DecimalMoneda and MonedaCotizacion are run again. Option
' Compare Text makes string comparisons such as cmdGrabar.Text = "&Grabar" case-insensitive.
Option Compare Text

Imports Funcion
Imports System.Data.SqlClient
Imports SentPresupuestoVenta
Imports SentIva
Imports CrystalDecisions.Shared

Namespace stock
Partial Public Class PresupuestoVentaNeto
    Inherits System.Windows.Forms.Form

#Region "VALIDADADOS"

    ''' <summary>
    ''' In entry mode (cmdGrabar enabled with the "&amp;Grabar" caption), any quote number is
    ''' accepted: a new number is announced and an existing one is loaded. Otherwise the number is
    ''' searched only among quotes of the screen's tipoPrecio. After either path, the closing lookup
    ''' unlocks TextBox2 for numbers that do not exist yet.
    ''' </summary>
    Private Sub TextBox4_Validated(sender As Object, e As EventArgs) Handles TextBox4.Validated
        ' An empty number stops the handler before any database lookup, so TextBox2 stays as it
        ' was.
        If TextBox4.Text = "" Then
            Mensaje("Este comprobante no tiene rango de comprobante")
            Exit Sub
        End If
        If cmdGrabar.Enabled = True Then
            If cmdGrabar.Text = "&Grabar" Then
                If TextBox4.Text.Length > 0 Then
                    Dim CodComp As Long = TextBox3.Tag
                    ' Single quotes are doubled because the number is spliced into SQL text. The
                    ' extra condition restricts the search to this company and to the comprobante
                    ' type kept in TextBox3.Tag. A result of 0 means no quote uses this number.
                    Dim pos As Long = sentFuncion.Validar_Tabla("codpresupuesto", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", TextBox4.Text.Replace("'", "''"), Principal.EmpCodigo & " AND CODCOMPROBANTE = " & CodComp & " ", True)

                    Dim tipo As Integer = 0
                    ' TIPOVENTANETA = 0 marks a gross-price quote, which this net-price form
                    ' refuses to open. The lookup also runs when pos is 0, so the pos <> 0 test
                    ' below keeps new numbers from being rejected.
                    tipo = sentFuncion.Descripcion_Tabla("TIPOVENTANETA", "PRESUPUESTOVENTAS", "codpresupuesto", pos, Principal.EmpCodigo, True)

                    If pos <> 0 And tipo = 0 Then
                        Mensaje("Este Presupuesto es de tipo precio bruto")
                        TextBox4.Text = ""
                        TextBox4.Focus()
                        Exit Sub
                    Else
                        If pos = 0 Then
                            Mensaje("Codigo nuevo")
                        Else
                            If cmdGrabar.Text = "&Grabar" Then

                                Dim testcompro As Long
                                ' The second lookup adds TIPOPRECIO = tipoPrecio. It returns 0
                                ' when the quote exists but has the other price type. For example,
                                ' tipoPrecio 1 and a stored TIPOPRECIO of 2 show the first message
                                ' and keep focus on the number.
                                testcompro = sentFuncion.Validar_Tabla("TIPOPRECIO", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", TextBox4.Text.Replace("'", "''"), Principal.EmpCodigo & " AND CODCOMPROBANTE = " & CodComp & " AND TIPOPRECIO = " & tipoPrecio & " ", True)
                                If testcompro = 0 Then
                                    If tipoPrecio = 1 Then
                                        Mensaje(" ESTE COMPROBANTE ES DEL TIPO DETALLE  Y LA PANTALLA INGRESADA ES DEL TIPO DE PRESUPUESTO MAYORISTA !!!")
                                        TextBox4.Focus()
                                        Exit Sub
                                    ElseIf tipoPrecio = 2 Then
                                        Mensaje(" ESTE COMPROBANTE ES DEL TIPO MAYORISTA Y LA PANTALLA INGRESADA ES DEL TIPO DE PRESUPUESTO DETALLE !!!")
                                        TextBox4.Focus()
                                        Exit Sub
                                    End If
                                End If

                                ' TextBox1 receives the internal quote code, which
                                ' AsignarDataBindsBuscar uses to bind the existing record.
                                TextBox1.Text = pos
                                If cmdGrabar.Enabled = True Then
                                    Mensaje("Comprobante ya Existe..!!!")
                                End If

                                tipo = sentFuncion.Descripcion_Tabla("TIPOVENTANETA", "PRESUPUESTOVENTAS", "codpresupuesto", pos, Principal.EmpCodigo, True)

                                If pos <> 0 And tipo = 0 Then
                                    Mensaje("Esta Presupuesto es de tipo precio bruto")
                                    TextBox4.Text = ""
                                    TextBox4.Focus()
                                    Exit Sub
                                End If

                                ' Buttons are enabled before the record is bound, and CargarDatos
                                ' is set only after loading succeeds.
                                HabilitarBotones()
                                AsignarDataBindsBuscar(TextBox1.Text)
                                CargarDatos = True

                            End If
                        End If
                    End If
                Else
                    Mensaje("Debe ingresar un numero de comprobante")
                    TextBox4.Focus()
                End If

            End If
        Else
            ' Search mode: a comprobante type must be chosen first because its Tag is part of the
            ' lookup filter.
            If TextBox4.Text.Length > 0 Then
                If TextBox3.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de comprobante")
                    TextBox3.Focus()
                    Exit Sub
                Else
                    Dim CodComp As Long
                    CodComp = TextBox3.Tag

                    TextBox4.Text = TextBox4.Text.ToUpper
                    ' Because TIPOPRECIO is in the filter, a quote of the other price type gives 0
                    ' and is reported as not existing.
                    Dim pos As Long = sentFuncion.Validar_Tabla("codpresupuesto", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", TextBox4.Text.Replace("'", "''"), Principal.EmpCodigo & " AND CODCOMPROBANTE = " & CodComp & " AND TIPOPRECIO = " & tipoPrecio & " ", True)
                    TextBox1.Text = pos
                    If pos = 0 Then

                        Mensaje("COMPROBANTE NO EXISTE O NO CORRESPONDE A ESTE TIPO DE PRESUPUESTO!!!")

                    Else
                        ' This local tipoPrecio shadows the form's field inside this block and
                        ' holds the TIPOVENTANETA flag, not the price type used in the query
                        ' above.
                        Dim tipoPrecio As Integer = 0
                        tipoPrecio = sentFuncion.Descripcion_Tabla("TIPOVENTANETA", "PRESUPUESTOVENTAS", "codpresupuesto", pos, Principal.EmpCodigo, True)

                        If pos <> 0 And tipoPrecio = 0 Then
                            Mensaje("Esta Presupuesto es de tipo precio bruto")
                            TextBox4.Text = ""
                            TextBox4.Focus()
                            Exit Sub
                        End If

                        HabilitarBotones()
                        AsignarDataBindsBuscar(TextBox1.Text)
                        CargarDatos = True

                    End If
                End If
            End If
        End If
        ' This runs after both branches unless an earlier Exit Sub fired. When the number has no
        ' quote for this comprobante type, TextBox2 becomes editable.
        Dim nume As Long
        Dim CodComp2 As Long
        CodComp2 = TextBox3.Tag
        nume = sentFuncion.Validar_Tabla("codpresupuesto", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", TextBox4.Text.Replace("'", "''"), Principal.EmpCodigo & " AND CODCOMPROBANTE = " & CodComp2 & " ", True)
        If nume = "0" Then
            TextBox2.ReadOnly = False
        End If

    End Sub


    ''' <summary>
    ''' Runs only while editing. The typed NUMMONEDA is turned into its CODMONEDA and stored in the
    ''' Tag. An unknown currency clears the number and both rate boxes. A known one shows its
    ''' description and recalculates decimals and rates; MonedaCotizacion reads the Tag set here.
    ''' </summary>
    Private Sub TextBox6_Validated(sender As Object, e As EventArgs) Handles TextBox6.Validated
        If cmdGrabar.Enabled = True Then
            Dim Check As Long
            Dim Desc As String
            Me.Label21.Text = ""
            TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, Principal.EmpCodigo, True)
            If TextBox6.Tag = 0 Then
                TextBox6.Text = ""
                TxtMoneda1.Text = ""
                TxtMoneda2.Text = ""
            Else
                Desc = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, Principal.EmpCodigo, True)
                Me.Label21.Text = Desc
                DecimalMoneda()
                DecimalCotizacion()
                MonedaCotizacion()
            End If
        End If
    End Sub


#End Region



#Region "MONEDA"

    ''' <summary>
    ''' Binds the first row returned by Predeterminado to TextBox6 (number in Text, code in Tag) and
    ''' to Label21, then copies the Tag into codmoneda. Any exception leaves the currency blank with
    ''' Tag 0.
    ''' </summary>
    Private Sub MonedaPredeterminadaDetalle()
        Try

            Dim Datos As New DataSet
            Datos = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")

            Me.TextBox6.DataBindings.Clear()
            Me.Label21.DataBindings.Clear()


            Me.Label21.DataBindings.Add(New Binding("Text", Datos, "Table.DESMONEDA"))

            Me.TextBox6.DataBindings.Add(New Binding("Text", Datos, "Table.NUMMONEDA"))
            Me.TextBox6.DataBindings.Add(New Binding("Tag", Datos, "Table.CODMONEDA"))

            codmoneda = TextBox6.Tag

            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()

        Catch
            Me.TextBox6.Tag = 0
            Me.TextBox6.Text = ""
            Me.Label21.Text = ""
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Wholesale quotes always start with the currency whose number is "DL". Its code and
    ''' description are looked up directly instead of through bindings.
    ''' </summary>
    Private Sub MonedaPredeterminadaMayorista()
        Try
            TextBox6.Text = "DL"
            TextBox6.Tag = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, Principal.EmpCodigo, True)
            Me.Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim(), Principal.EmpCodigo, True)

            codmoneda = TextBox6.Tag


            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()

        Catch
            Me.TextBox6.Tag = 0
            Me.TextBox6.Text = ""
            Me.Label21.Text = ""
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Loads the rates for the currency in TextBox6.Tag on the date in TextBox5.Text. The four rate
    ''' columns are bound to the radio buttons' Tags, and the two sale rates are copied into
    ''' TxtMoneda1 and TxtMoneda2 through TextoSQL. TextBox15 and TextBox16 keep the MONEDA1 and
    ''' MONEDA2 codes in their Tags.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim Cotizacion As New DataSet

            Cotizacion = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox6.Tag, TextBox5.Text)


            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda2.DataBindings.Clear()
            Me.TextBox15.DataBindings.Clear()
            Me.TextBox16.DataBindings.Clear()
            Me.rbCotizacion2Venta.DataBindings.Clear()
            Me.rbCotizacion1Compra.DataBindings.Clear()
            Me.rbCotizacion1Venta.DataBindings.Clear()
            Me.rbCotizacion2Compra.DataBindings.Clear()


            Me.rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", Cotizacion, "Table.Cotizacion1Venta"))
            Me.rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", Cotizacion, "Table.Cotizacion1Compra"))
            Me.rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", Cotizacion, "Table.Cotizacion2Venta"))
            Me.rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", Cotizacion, "Table.Cotizacion2Compra"))

            rbCotizacion1Venta.Checked = True

            Me.TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)

            rbCotizacion2Venta.Checked = True

            Me.TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

            Me.TextBox15.DataBindings.Add(New Binding("Tag", Cotizacion, "Table.MONEDA1"))
            Me.TextBox16.DataBindings.Add(New Binding("Tag", Cotizacion, "Table.MONEDA2"))

        Catch
        Finally
            ' Exceptions are swallowed, so this check is the only sign of failure. An exception
            ' before the rate boxes are filled leaves them empty and also shows the warning.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The binding is added and removed at once, so it only pulls the first row's sale rate into
    ''' TxtMoneda24 before TextoSQL reformats it.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(moneda As Long)
        Dim Cotizacion As New DataSet

        Cotizacion = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, moneda, TextBox5.Text)

        Me.TxtMoneda24.DataBindings.Clear()
        Me.TxtMoneda24.DataBindings.Add(New Binding("Text", Cotizacion, "Table.Cotizacion1Venta"))
        Me.TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub

    ''' <summary>
    ''' Same as CotizacionMonedaPrecio, but uses the product currency in TextBox10.Tag and fills
    ''' TxtMoneda15.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim Cotizacion As New DataSet

        Cotizacion = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox10.Tag, TextBox5.Text)

        Me.TxtMoneda15.DataBindings.Clear()
        Me.TxtMoneda15.DataBindings.Add(New Binding("Text", Cotizacion, "Table.Cotizacion1Venta"))
        Me.TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

    ''' <summary>
    ''' The currency's DECIMALES value decides the decimal places of the amount boxes. 0 gives whole
    ''' numbers; any other value gives the company-wide CANDECIMALESIMPORTE. TxtMoneda3 keeps 2
    ''' decimals in both cases. The currency is found by its number in TextBox6.Text.
    ''' </summary>
    Public Sub DecimalMoneda()
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, Principal.EmpCodigo, True)
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = Principal.CANDECIMALESIMPORTE
        End If
        DecimalesSet2 = canDecimales
        TxtMoneda3.TxtMonedaDecimales = 2
        TxtMoneda4.TxtMonedaDecimales = canDecimales
        TxtMoneda5.TxtMonedaDecimales = canDecimales
        TxtMoneda6.TxtMonedaDecimales = canDecimales
        TxtMoneda7.TxtMonedaDecimales = canDecimales
        TxtMoneda8.TxtMonedaDecimales = canDecimales
        TxtMoneda9.TxtMonedaDecimales = canDecimales
        TxtMoneda10.TxtMonedaDecimales = canDecimales
        TxtMoneda11.TxtMonedaDecimales = canDecimales
        TxtMoneda12.TxtMonedaDecimales = canDecimales

        TxtMonedaTemp.TxtMonedaDecimales = canDecimales
        TxtMonedaTemp2.TxtMonedaDecimales = canDecimales
        TxtMonedaTemp3.TxtMonedaDecimales = canDecimales

        txtPrecio.TxtMonedaDecimales = canDecimales
    End Sub

    ''' <summary>
    ''' Rate boxes follow the company-level DecimalPrincipal setting rather than the chosen
    ''' currency.
    ''' </summary>
    Public Sub DecimalCotizacion()
        If sentFuncion.DecimalPrincipal(Principal.EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        End If
    End Sub

    ''' <summary>
    ''' Keyed by the product currency code in TextBox10.Tag. TxtMoneda18 gets 5 decimals when that
    ''' currency allows decimals, and 0 otherwise.
    ''' </summary>
    Public Sub DecimalCotizacionProducto()
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, Principal.EmpCodigo, True) = True Then
            TxtMoneda15.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = 5
        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
        End If
    End Sub

    ''' <summary>
    ''' Same rule as DecimalCotizacionProducto, applied to TxtMoneda24 for the currency code passed
    ''' in.
    ''' </summary>
    Public Sub DecimalPrecio(moneda As Long)
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, Principal.EmpCodigo, True) = True Then
            TxtMoneda24.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda24.TxtMonedaDecimales = 0
        End If
    End Sub


#End Region

#Region "IVA"

    ''' <summary>
    ''' The default IVA code is bound into TextBox12. That code is then used to fetch the VAT
    ''' percentage and coefficient, which are copied into TxtMoneda22 and TxtMoneda23 through
    ''' bind-then-clear and reformatted with TextoSQL. Only SqlException is caught here, but the
    ''' Finally warning still runs before any other exception leaves the method.
    ''' </summary>
    Private Sub IvaPredeterminado()
        Try

            Dim Datos As New DataSet
            Dim DatosIva As New DataSet
            TextBox12.DataBindings.Clear()
            Me.TxtMoneda22.DataBindings.Clear()
            Me.TxtMoneda23.DataBindings.Clear()
            Datos = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", Principal.EmpCodigo, "PRIORIDAD")

            Me.TextBox12.DataBindings.Add(New Binding("Text", Datos, "Table.CODIVA"))

            ' Val gives 0 when TextBox12 is empty, so a missing default still produces a lookup
            ' with code 0.
            DatosIva = sentIva.DsRecorrerDescripcion2(Val(TextBox12.Text), Principal.EmpCodigo)

            Me.TxtMoneda22.DataBindings.Add(New Binding("Text", DatosIva, "Table.PORCENTAJEIVA"))
            Me.TxtMoneda23.DataBindings.Add(New Binding("Text", DatosIva, "Table.COHEFICIENTE"))


            Me.TxtMoneda22.DataBindings.Clear()
            Me.TxtMoneda23.DataBindings.Clear()

            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)

        Catch ex As SqlException
            MsgBox(ex.ToString)
        Finally
            If TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
            End If
        End Try
    End Sub
#End Region

#Region "ORDEN PRIORIDAD"

    ''' <summary>
    ''' The CODPRIORIDAD of the price-priority row is bound to TextBox14.Tag. A Tag of 0 is reported
    ''' once the binding attempt has finished, whether or not it failed.
    ''' </summary>
    Private Sub OrdenPrioridad()
        Try
            Dim Datos As New DataSet
            TextBox14.DataBindings.Clear()

            Datos = sentPresupuestoVenta.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", Principal.EmpCodigo)

            Me.TextBox14.DataBindings.Add(New Binding("tag", Datos, "Table.CODPRIORIDAD"))

        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            If Me.TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique")
            End If
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The Delete key asks for Yes/No confirmation, and only a Yes answer shows the message.
    ''' </summary>
    Private Sub dgDetalle_KeyDown(sender As Object, e As KeyEventArgs) Handles dgDetalle.KeyDown
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Desea eliminar la linea del Detalle?",
            MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Outside editing, a click just moves focus to cmdNuevo. Otherwise the hit test finds the
    ''' clicked row, its first column goes into Linea, and CargarLinea loads it. TextBox9_Validated
    ''' is then called directly with Nothing as its event arguments. Clicks outside any row raise
    ''' errors that the empty Catch discards.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(sender As Object, e As MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim dg As DataGrid = sender
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            Linea = dgDetalle.Item(hti.Row, 0)
            dgDetalle.Select(hti.Row)

            CargarLinea()
            TextBox9_Validated(Me, Nothing)
        Catch
        Finally

        End Try

    End Sub

End Class
End Namespace
