' Handles part of the Ventas sale form. It suggests a unit price for a product from its price
' rows, totals a client's open balance and remaining credit, and lets the user enter and check the
' sale branch. It also loads the window settings from ElriVo.xml and saves them again. The two
' price routines load rows into the shared detPrecio table and try five match rules, from
' strictest to loosest; the result goes into both precioventalista and TxtMoneda4. Branch and
' client lookups share Campo_clave_tablas with the search dialogs, where 0 means nothing was
' chosen. Configuraciones reads the settings file, and the Closing handler rewrites it and then
' updates the machine and authorization records.
Imports System.IO
Imports LaMarvin.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Windows.Input
Imports Microsoft.VisualBasic
Imports System
Imports System.Reflection
Imports System.ComponentModel
Imports System.Drawing
Imports System.Data
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Xml
Imports FacturacionElectronica
Imports System.Drawing.Rectangle
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing.Color

Namespace Stock
Partial Public Class Ventas
    Inherits System.Windows.Forms.Form

''' <summary>
''' Picks a price for product codigo in list CODIGO_LISTA. Each pass ll scans every row. When a row
''' meets that pass's rule, it sets precioventa and sets ll to 5. This ends the passes after the
''' current scan, but the later rows of that same scan are then tested with the pass-5 rule and can
''' replace the value. With no match the result is 0.
''' </summary>
Public Sub SugerirPrecio(ByVal codigo As Long, ByVal CODIGO_LISTA As Long)
        Dim ll As Integer
        Dim i As Integer
        Dim CODMONEDA As Long
        Dim CODMONEDAPRECIO As Decimal
        Dim CODMONEDAVENTA As Decimal
        Dim precioaumento As Decimal
        Dim precioventa As Decimal
        Dim dsSugerirPrecio As DataSet
        Dim CODIGO_LISTAAUX As Long
        CODIGO_LISTAAUX = CODIGO_LISTA
        ' PreciosProducto returns the product's price rows for the company. They replace whatever
        ' an earlier call left in the form field detPrecio.
        dsSugerirPrecio = sentVentas.PreciosProducto(codigo, EmpCodigo).DataSet
        detPrecio = dsSugerirPrecio.Tables("Table")
        precioventa = 0
        For ll = 1 To 5
            For i = 0 To detPrecio.Rows.Count - 1
                CODMONEDA = detPrecio.Rows(i).Item("codmoneda")
                ' These run for every row with that row's currency before its price is read. The
                ' conversion in passes 3 to 5 reads TxtMoneda1, TxtMoneda24 and canDecimales after
                ' these calls, for the row being tested.
                DecimalPrecio(CODMONEDA)
                CotizacionMonedaPrecio(CODMONEDA)

                ' The price passes through txtPrecio as text and back into a Decimal, so it is
                ' parsed in the current culture's format. A null price cell throws here.
                txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                precioaumento = txtPrecio.Text
                Dim codlistaFila As Decimal = detPrecio.Rows(i).Item("codlista")
                Select Case ll
                    Case 1
                        ' Pass 1 is the strictest rule: the list, the currency in TextBox6.Tag and
                        ' the priority in TextBox14.Tag must all match, and the stored price is
                        ' taken as is. Pass 2 drops the priority test.
                        If detPrecio.Rows(i).Item("codlista") = CODIGO_LISTAAUX And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag And detPrecio.Rows(i).Item("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            precioventa = txtPrecio.Text
                            ll = 5
                        End If
                    Case 2
                        If detPrecio.Rows(i).Item("CODLISTA") = CODIGO_LISTAAUX And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            precioventa = txtPrecio.Text
                            ll = 5
                        End If
                    Case 3
                        If detPrecio.Rows(i).Item("CODLISTA") = CODIGO_LISTAAUX And detPrecio.Rows(i).Item("codmoneda") = TextBox15.Tag Then
                            CODMONEDAVENTA = TxtMoneda1.Text
                            CODMONEDAPRECIO = TxtMoneda24.Text
                            ' Multiplies the stored price by TxtMoneda24, divides it by
                            ' TxtMoneda1, and passes the result to Ajuste with canDecimales. For
                            ' example, a stored 10 with TxtMoneda24 = 4 and TxtMoneda1 = 2 gives
                            ' 20. A zero in TxtMoneda1 throws a divide-by-zero error.
                            txtPrecio.Text = sentFuncion.Ajuste(precioaumento * CODMONEDAPRECIO / CODMONEDAVENTA, canDecimales)
                            precioventa = txtPrecio.Text
                            ll = 5
                        End If
                    Case 4
                        ' Pass 4 is pass 3 again for the second alternative currency, the one in
                        ' TextBox16.Tag.
                        If detPrecio.Rows(i).Item("CODLISTA") = CODIGO_LISTAAUX And detPrecio.Rows(i).Item("codmoneda") = TextBox16.Tag Then
                            CODMONEDAVENTA = TxtMoneda1.Text
                            CODMONEDAPRECIO = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste(precioaumento * CODMONEDAPRECIO / CODMONEDAVENTA, canDecimales)
                            precioventa = txtPrecio.Text
                            ll = 5
                        End If
                    Case 5
                        ' The last resort: any row of the list, whatever its currency, converted
                        ' the same way as in passes 3 and 4.
                        If detPrecio.Rows(i).Item("CODLISTA") = CODIGO_LISTAAUX Then
                            CODMONEDAVENTA = TxtMoneda1.Text
                            CODMONEDAPRECIO = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste(precioaumento * CODMONEDAPRECIO / CODMONEDAVENTA, canDecimales)
                            precioventa = txtPrecio.Text
                            ll = 5
                        End If
                End Select
            Next i
        Next ll
        ' The chosen price is kept in precioventalista and shown in TxtMoneda4, and TextoSQL is
        ' then called with that same text.
        precioventalista = precioventa
        TxtMoneda4.Text = precioventa
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)

    End Sub
''' <summary>
''' Reads rows through Producto_Precio2, which also takes SucCodigo and the list, and adds the
''' client type to the rules. Passes 1, 3 and 4 also require codtipocliente to equal the form field
''' tipocliente. Pass 2 checks only the list and the TextBox6 currency. The ll = 5 exit works as in
''' SugerirPrecio.
''' </summary>
Public Sub SugerirPrecio2(ByVal codigo As Long, ByVal CODIGO_LISTA As Long, ByVal CODIGO_TIPOCLIENTE As Long)
        Dim ll As Integer
        Dim i As Integer
        Dim CODMONEDA As Long
        Dim CODMONEDAPRECIO As Decimal
        Dim CODMONEDAVENTA As Decimal
        Dim precioaumento As Decimal
        Dim precioventa As Decimal
        Dim dsSugerirPrecio As DataSet
        Dim CODIGO_LISTAAUX As Long
        Dim CODIGO_TIPOCLIENTEAUX As Long

        CODIGO_LISTAAUX = CODIGO_LISTA
        CODIGO_TIPOCLIENTEAUX = CODIGO_TIPOCLIENTE
        dsSugerirPrecio = sentVentas.Producto_Precio2(codigo, EmpCodigo, SucCodigo, CODIGO_LISTAAUX)
        detPrecio = dsSugerirPrecio.Tables("Table")


        precioventa = 0
        For ll = 1 To 5
            For i = 0 To detPrecio.Rows.Count - 1
                CODMONEDA = detPrecio.Rows(i).Item("codmoneda")
                DecimalPrecio(CODMONEDA)
                CotizacionMonedaPrecio(CODMONEDA)

                txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                precioaumento = txtPrecio.Text
                Dim codlistaFila As Decimal = detPrecio.Rows(i).Item("codlista")
                ' Every row must have a codtipocliente column; reading it throws if the query
                ' leaves it out or if the cell is null.
                Dim codtipoclienteFila As Decimal = detPrecio.Rows(i).Item("codtipocliente")
                Select Case ll
                    Case 1
                        If detPrecio.Rows(i).Item("CODLISTA") = CODIGO_LISTAAUX And detPrecio.Rows(i).Item("codtipocliente") = tipocliente And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag And detPrecio.Rows(i).Item("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            precioventa = txtPrecio.Text
                            ll = 5
                        End If

                    Case 2
                        If detPrecio.Rows(i).Item("CODLISTA") = CODIGO_LISTAAUX And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            precioventa = txtPrecio.Text
                            ll = 5
                        End If
                    Case 3
                        If detPrecio.Rows(i).Item("CODLISTA") = CODIGO_LISTAAUX And detPrecio.Rows(i).Item("codtipocliente") = tipocliente And detPrecio.Rows(i).Item("codmoneda") = TextBox15.Tag Then
                            ' As in SugerirPrecio, pass 3 converts the stored price to the sale
                            ' currency.
                            CODMONEDAVENTA = TxtMoneda1.Text
                            CODMONEDAPRECIO = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste(precioaumento * CODMONEDAPRECIO / CODMONEDAVENTA, canDecimales)
                            precioventa = txtPrecio.Text
                            ll = 5
                        End If
                    Case 4
                        If detPrecio.Rows(i).Item("CODLISTA") = CODIGO_LISTAAUX And detPrecio.Rows(i).Item("codtipocliente") = tipocliente And detPrecio.Rows(i).Item("codmoneda") = TextBox16.Tag Then
                            CODMONEDAVENTA = TxtMoneda1.Text
                            CODMONEDAPRECIO = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste(precioaumento * CODMONEDAPRECIO / CODMONEDAVENTA, canDecimales)
                            precioventa = txtPrecio.Text
                            ll = 5
                        End If
                    Case 5
                        ' Unlike the other passes, pass 5 compares codtipocliente with the
                        ' CODIGO_TIPOCLIENTE argument, not with tipocliente. It ignores list and
                        ' currency and takes the stored price without conversion.
                        If detPrecio.Rows(i).Item("codtipocliente") = CODIGO_TIPOCLIENTEAUX Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            precioventa = txtPrecio.Text
                            ll = 5
                        End If
                End Select
            Next i
        Next ll
        precioventalista = precioventa
        TxtMoneda4.Text = precioventa
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)

    End Sub
''' <summary>
''' Sums saldocliente and saldocheque over every row for the client in TextBox2.Tag and the value in
''' TextBox5. It then shows the remaining credit and the cheque total. Due dates and counts are
''' overwritten row by row, so only the last row's values decide minimafecha.
''' </summary>
Private Sub saldocliente()
        Dim vencimientofactura As String
        Dim vencimientopagare As String
        Dim cuentafactura As Integer
        Dim cuentapagare As Integer
        ' The totals are form fields reset on each call. minimafecha is not reset, so when both
        ' counts are 0 it keeps any earlier value.
        totalsaldo = 0
        totalcheques = 0

        dr = SentSaldoCliente.SaldoCliente(TextBox2.Tag, EmpCodigo, TextBox5.Text)
        Do While dr.Read
            totalsaldo = totalsaldo + dr("saldocliente")
            totalcheques = totalcheques + dr("saldocheque")
            vencimientofactura = dr("vencimientofactura")
            vencimientopagare = dr("vencimientopagare")
            cuentafactura = dr("cuentafactura")
            cuentapagare = dr("cuentapagare")
        Loop
        dr.Close()

        ' With no rows the counts stay at their default of 0, and both date branches are skipped.
        ' Otherwise minimafecha becomes the earlier of the pagaré and invoice due dates, so an
        ' invoice due before the pagaré wins. CDate parses both dates with the current culture.
        If cuentapagare > 0 Then
            minimafecha = vencimientopagare
        End If
        If cuentafactura > 0 Then
            If minimafecha <> "" Then
                If CDate(vencimientofactura) < CDate(minimafecha) Then
                    minimafecha = vencimientofactura
                End If
            Else
                minimafecha = vencimientofactura
            End If
        End If

        ' Bindings are cleared so the text set next is not tied to a data source. Remaining credit
        ' is LimiteCredito minus open balance minus cheques: 1000 - 300 - 200 leaves 500, and the
        ' result goes negative when debt is above the limit.
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda25.Text = LimiteCredito - totalsaldo - totalcheques
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)

        TxtMoneda35.DataBindings.Clear()
        TxtMoneda35.Text = totalcheques
        TxtMoneda35.TextoSQL(TxtMoneda35.Text)

    End Sub
''' <summary>
''' Lets through letters (including ñ and accented vowels), digits, / &amp; # @, space, Backspace,
''' Enter and *. Any other character sets vChar to 0 and is swallowed at the end.
''' </summary>
Private Sub txtNumSucursal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursal.KeyPress

        Dim vChar As Short
        Dim vPermitidos As Object

        vChar = Asc(e.KeyChar)
        vPermitidos = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " *"

        If InStr(vPermitidos, Chr(vChar)) = 0 Then
            vChar = 0
        Else
            ' Enter moves focus to TextBox3 but is not marked handled, so the key still reaches
            ' the box.
            If vChar = 13 Then TextBox3.Focus()

            ' * opens the branch search only when the box is editable, and the * itself is never
            ' typed. Campo_clave_tablas, read after buscar_tabla, holds the chosen CODSUCURSAL, or
            ' 0 when no branch was picked.
            If vChar = 42 And txtNumSucursal.ReadOnly = False Then

                Call buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")

                If Campo_clave_tablas = 0 Then
                    txtNumSucursal.Tag = 0
                    txtNumSucursal.Text = ""
                    lblDescripSuc.Text = ""
                Else
                    txtNumSucursal.Tag = Campo_clave_tablas
                    txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                    lblDescripSuc.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                End If

                e.Handled = True
            End If
        End If

        If vChar = 0 Then e.Handled = True

    End Sub
''' <summary>
''' The Up and Down arrows step between entry boxes; Down goes to the same box as Enter.
''' </summary>
Private Sub txtNumSucursal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursal.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox23.Focus()

            Case Keys.Down
                TextBox3.Focus()

        End Select

    End Sub
''' <summary>
''' Runs only while cmdGrabar is enabled and the box has text. Validar_Tabla maps the typed
''' NUMSUCURSAL to its CODSUCURSAL and stores it in Tag, where 0 means not found. The description is
''' cleared first, so a failed lookup leaves it blank.
''' </summary>
Private Sub txtNumSucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursal.Validated


        If cmdGrabar.Enabled = False Then Exit Sub
        If txtNumSucursal.Text.Length = 0 Then Exit Sub

        lblDescripSuc.Text = ""
        txtNumSucursal.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, EmpCodigo)

        If txtNumSucursal.Tag = 0 Then

            Call Mensaje("Codigo no existe...Verifique!!!")
            txtNumSucursal.Focus()

        Else
            lblDescripSuc.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, EmpCodigo)
            ' Looks up CODSUCURSALPERTENECE for this branch and then that branch's number. When
            ' that number comes back as 0, this branch's own number is used instead.
            codSucursalPertenece = sentFuncion.Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", txtNumSucursal.Tag, EmpCodigo)
            numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursalPertenece, EmpCodigo)
            If numSucursalPertenece = 0 Then
                numSucursalPertenece = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", txtNumSucursal.Tag, EmpCodigo)
            End If
        End If

    End Sub
''' <summary>
''' Applies the saved window settings. Key Ventas with value 1 maximizes the form and any other
''' value restores it. MadreColor1 and MadreColor2 give color names for TopLeftColor and
''' BottomRightColor through Color.FromName. Only child nodes named add are read.
''' </summary>
Public Sub Configuraciones()

        Dim asm As Assembly = Assembly.GetExecutingAssembly()
        Dim ap As String = asm.Location
        Dim app As String = System.IO.Path.GetDirectoryName(ap)
        Dim objFile As FileInfo = New FileInfo(app + "\ElriVo.xml")
        Dim oXmld As XmlDocument = New XmlDocument

        oXmld.Load(objFile.FullName)
        ' Settings live in ElriVo.xml beside the executable. A missing file, or an add node
        ' without a key or value attribute, throws here.
        For Each Node As XmlNode In oXmld.Item("configuration").Item("Usuario")
            If Node.Name = "add" Then
                If Node.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If Node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If Node.Attributes.GetNamedItem("key").Value = "MadreColor1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(Node.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If Node.Attributes.GetNamedItem("key").Value = "MadreColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(Node.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next

    End Sub
''' <summary>Closing validates at most the box that has the focus, as Windows does (Mono's Validate checks none), not every box of the screen as Mono's close does: a box the user never left shows no message.</summary>
    Public Overrides Function ValidateChildren() As Boolean
        Return Validate()
    End Function
''' <summary>
''' Reloads ElriVo.xml and writes the window state into key Ventas as 1 or 0. It writes Color1 and
''' Color2 into VentasColor1 and VentasColor2, keys other than the MadreColor ones that
''' Configuraciones reads. Only keys already in the file change; none are added. e.Cancel is never
''' set, so the failures below only show a message and the form still closes.
''' </summary>
Private Sub Ventas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim asm As Assembly = Assembly.GetExecutingAssembly()
        Dim ap As String = asm.Location
        Dim app As String = System.IO.Path.GetDirectoryName(ap)
        Dim objFile As FileInfo = New FileInfo(app + "\ElriVo.xml")
        Dim oXmld As XmlDocument = New XmlDocument

        oXmld.Load(objFile.FullName)

        For Each Node As XmlNode In oXmld.Item("configuration").Item("Usuario")
            If Node.Name = "add" Then
                If Node.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If WindowState = FormWindowState.Maximized Then
                        Node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Node.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    Node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Node.Attributes.GetNamedItem("key").Value = "VentasColor2" Then

                    Node.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        oXmld.Save(objFile.FullName)

        ' The message shown on failure says this call deactivates the machine at IpMaquina for the
        ' company, branch and user.
        If sentdetpc.ModificarActivoDetpc(EmpCodigo, SucCodigo, IpMaquina, 0, UsuCodigo, 0) = False Then
            Mensaje("Ha ocurrido un error al intentar desactivar esta máquina")
        End If

        ' Limpiar runs only when autorizavenci or autorizalimi is 1. The branch passed is the code
        ' held in txtNumSucursal.Tag.
        If autorizavenci = 1 Or autorizalimi = 1 Then
            If sentautorizacion.Limpiar(IpMaquina, EmpCodigo, txtNumSucursal.Tag, UsuCodigo) = False Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
        End If

    End Sub
''' <summary>
''' Rebuilds detVentas2 as a one-column table of the distinct values that
''' Funcion.Cadenas.Extrae(Codigo, 1, 6) gives for the lines of detVentas, in order of first
''' appearance. Each value is checked against the rows added so far by a linear scan, so two lines
''' with the same value add one row. With no lines in detVentas, detVentas2 is not rebuilt and keeps
''' its earlier contents.
''' </summary>
Public Sub RecargarCantidadMadre()
        con = 0
        Dim row As System.Data.DataRow
        ban = 0

        If detVentas.Rows.Count > 0 Then

            detVentas2 = New DataTable("detVentas2")
            Dim col3 As System.Data.DataColumn = New System.Data.DataColumn("Codigo", Type.GetType("System.String"))
            detVentas2.Columns.Add(col3)

            For m = 1 To detVentas.Rows.Count
                ban = 0
                madre = Funcion.Cadenas.Extrae(detVentas.Rows(m - 1).Item("Codigo"), 1, 6)
                For a As Integer = 1 To detVentas2.Rows.Count
                    madretabla = detVentas2.Rows(a - 1).Item("Codigo")
                    If madretabla = madre Then
                        ban = 1
                        Exit For
                    End If
                Next
                If ban = 0 Then
                    ' i - 1 is the index of the row just added, so the value is written into the
                    ' new row.
                    Dim i As Integer = detVentas2.Rows.Count + 1
                    row = detVentas2.NewRow()
                    detVentas2.Rows.Add(row)
                    detVentas2.Rows(i - 1)("Codigo") = madre
                End If
            Next m

        End If

    End Sub
''' <summary>
''' Scrolling the detail grid moves focus off it: to TxtMoneda3 while cmdGrabar is enabled,
''' otherwise to cmdNuevo.
''' </summary>
Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll

        If cmdGrabar.Enabled Then                 'cambios
            TxtMoneda3.Focus()
        Else
            cmdNuevo.Focus()
        End If

    End Sub
''' <summary>
''' Binds the installment grid and puts the current cell on the last row. With no rows it clears the
''' styles and the source instead. Any exception is caught and dropped, leaving the grid as it was
''' when the error happened.
''' </summary>
Private Sub MostrarDataGrid()
        Try
            DgCuotas.DataSource = Nothing
            If detCobranza.Rows.Count <> 0 Then
                DgCuotas.DataSource = myDataSet2.Tables("detCobranza")
                Dim objDataGridCell As New DataGridCell(detCobranza.Rows.Count - 1, 0)
                DgCuotas.CurrentCell = objDataGridCell
            Else
                DgCuotas.TableStyles.Clear()
                DgCuotas.DataSource = Nothing
            End If
        Catch exc As Exception
        Finally
        End Try
    End Sub
Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.VisibleChanged

        '_____________________ valida muestra el detalle de cuotas
        If Panel1.Visible Then MostrarDataGrid()

    End Sub
''' <summary>
''' Opens ClienteMostradorSET with the trimmed client text and copies its TextBox2 back whatever the
''' result. On OK it calls TextBox2_Validated directly, so the normal client check runs; otherwise
''' focus returns to TextBox2. The dialog is disposed after its text has been read.
''' </summary>
Public Sub CargarCliente()
        Dim miform As ClienteMostradorSET
        miform = New ClienteMostradorSET
        Dim coneccion As New Funcion.Funcion

        Campo_clave_tablas = 0
        If TextBox2.Text = "" Then
            miform.TextBox2.Text = ""
        Else
            miform.TextBox2.Text = TextBox2.Text.Trim
        End If
        miform.TextBox4.Focus()

        miform.ShowDialog()

        TextBox2.Text = miform.TextBox2.Text

        If miform.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim ex As System.EventArgs = New System.EventArgs
            TextBox2_Validated(Me, ex)
        Else
            TextBox2.Focus()
        End If

        miform.Dispose()

    End Sub
''' <summary>
''' Enter moves focus to TextBox9. vChar is 0 only for a NUL character, which is then swallowed.
''' </summary>
Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress

        Dim vChar As Short
        vChar = Asc(e.KeyChar)

        If vChar = 13 Then TextBox9.Focus()

        If vChar = 0 Then e.Handled = True

    End Sub
''' <summary>
''' Up goes to TextBox21 and Down to TextBox23, while Enter in the KeyPress handler goes to TextBox9
''' instead.
''' </summary>
Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox21.Focus()

            Case Keys.Down
                TextBox23.Focus()

        End Select

    End Sub
End Class
End Namespace
