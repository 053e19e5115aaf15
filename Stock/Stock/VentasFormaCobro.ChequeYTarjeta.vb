' Captures the payment lines of a sale. AgregarDetalleFormaPago validates the general payment
' entry and hands cheque, card and credit-note lines to their own Agregar methods. It then adds
' the amount, converted between currencies when needed, to the running total entered. Cheque and
' card details live in the form-level tables dtCheque and dtTarjeta, keyed by Linea, which ties
' each detail row to a line of detFormaCobro. Values move from the text boxes into shared form
' fields before the Make...Dataset methods copy them into those tables, and the flags
' modificarCheque and modificarTarjeta switch those methods between appending a row and updating
' the one tied to the edited line.
Imports Funcion
Imports Funcion.sentFuncion

Namespace Stock
Partial Public Class VentasFormaCobro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The amount reaches importeIngresado only when every check passes and the type-specific
    ''' method leaves aceptar True; the grids and the change are then refreshed in that order.
    ''' </summary>
    Private Sub AgregarDetalleFormaPago()
        If TextBox5.Text = "" Then Principal.Mensaje("Ingrese una Forma de Cobro", WinPopup1) : TextBox5.Focus() : Exit Sub
        If TextBox24.Text = "" Then Principal.Mensaje("Ingrese una Moneda", WinPopup1) : TextBox24.Focus() : Exit Sub
        ' Both quotation fields must hold non-zero values, and CDec expects text it can parse
        ' here.
        If CDec(TxtMoneda36.Text.Trim) = 0 Then Principal.Mensaje("Ingrese una cotizacion", WinPopup1) : TxtMoneda36.Focus() : Exit Sub
        If CDec(TxtMoneda34.Text.Trim) = 0 Then Principal.Mensaje("Ingrese una cotizacion", WinPopup1) : TxtMoneda34.Focus() : Exit Sub
        ' An empty amount becomes 0, so the next line's comparison, which converts the text to a
        ' number, shows the missing-amount message.
        If TxtMoneda32.Text = "" Then TxtMoneda32.Text = 0
        If TxtMoneda32.Text = 0 Then Principal.Mensaje("Ingrese el Importe", WinPopup1) : TxtMoneda32.Focus() : Exit Sub
        Dim i As Integer
        ' Only cash ("EFE") is limited to one line; other forms of payment may repeat. The check
        ' is skipped while an existing line is being modified.
        If detFormaCobro.Rows.Count > 0 And modificarFormaCobro = False Then
            For i = 0 To detFormaCobro.Rows.Count - 1
                If detFormaCobro.Rows(i)("NUMFORCOBRO") = TextBox5.Text.Trim And "EFE" = TextBox5.Text.Trim Then
                    Principal.Mensaje("Vefique la forma de Cobro Efectivo ya fue ingresado en el detalle", WinPopup1)
                    TextBox5.Focus()
                    Exit Sub
                End If
            Next
        End If
        If modificarFormaCobro = False Then lineaCobro = detFormaCobro.Rows.Count + 1
        ' The parsed quotations and amount are passed back through TextoSQL into their fields, and
        ' the total below reads them from those fields again.
        cotizacion1.TextoSQL(CDec(TxtMoneda36.Text))
        cotizacion2.TextoSQL(CDec(TxtMoneda34.Text))
        TxtImporteFormaCobro.TextoSQL(CDec(TxtMoneda32.Text))

        ' aceptar starts True, and the Agregar methods set it False on any failed check, which
        ' stops the total from changing. Codes other than CHE, TAR and NC add no detail row here.
        aceptar = True
        Select Case TextBox5.Text.Trim
            Case "CHE"
                AgregarCheque()
            Case "TAR"
                AgregarTarjeta()
            Case "NC"
                AgregarNotaCredito()
        End Select
        If Not aceptar Then Exit Sub
        importeCobro = TxtImporteFormaCobro.Text
        ' When Moneda equals NumMoneda, the amount is added unchanged. Otherwise it is multiplied
        ' by cotizacion1 and divided by TxtMonedaC1: 100 at 3.5 over 1 adds 350.
        If Moneda = NumMoneda Then
            importeIngresado += importeCobro
        Else
            aux = cotizacion1.Text
            importeAuxiliar = importeCobro * aux
            aux = TxtMonedaC1.Text
            ' The rounding places come from the DECIMALES column of the MONEDA row for NumMoneda.
            ' A value of 0 rounds to whole units, and any other value uses
            ' Principal.CANDECIMALESIMPORTE. Math.Round uses banker's rounding by default, so
            ' 350.5 becomes 350.
            If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", NumMoneda, Principal.EmpCodigo) = 0 Then
                canDecimalesRedondeoFormaCobro = 0
            Else
                canDecimalesRedondeoFormaCobro = Principal.CANDECIMALESIMPORTE
            End If
            importeIngresado += Math.Round(importeAuxiliar / aux, canDecimalesRedondeoFormaCobro)
        End If
        TxtImporteIngresado.TextoSQL(importeIngresado)
        cmdEliminaFormaPago.Enabled = False
        limpiarFormaDePago()
        MakeDataSetFormaCobro()
        MakeDataStyleFormaPago()
        MostrarDataGridFormaPago()
        CalcularVuelto()
        TextBox5.Focus()
    End Sub

    ''' <summary>
    ''' Shows only the grid of the selected tab. Tabs 0 to 3 map to payments, cheques, cards and
    ''' credit notes. Any exception while binding or focusing is caught and ignored.
    ''' </summary>
    Private Sub MostrarDataGridFormaPago()
        Try
            ' All four grids are unbound first, so only the grid of the current tab ends up bound.
            dgFormaPago.DataSource = Nothing
            dgCheque.DataSource = Nothing
            dgTarjeta.DataSource = Nothing
            dgNotaCredito.DataSource = Nothing
            Select Case TabControl1.SelectedIndex
                Case 0
                    If detFormaCobro.Rows.Count <> 0 Then
                        dgFormaPago.DataSource = detFormaCobro
                        ' Moving the current cell to the last row puts the newest line in view.
                        Dim cel As DataGridCell = New DataGridCell(detFormaCobro.Rows.Count - 1, 0)
                        dgFormaPago.CurrentCell = cel
                    Else
                        ' With no rows, the table style is dropped as well as the data source.
                        dgFormaPago.TableStyles.Clear()
                        dgFormaPago.DataSource = Nothing
                    End If
                Case 1
                    If dtCheque.Rows.Count <> 0 Then
                        dgCheque.DataSource = dtCheque
                        Dim cel As DataGridCell = New DataGridCell(dtCheque.Rows.Count - 1, 0)
                        dgCheque.CurrentCell = cel
                    Else
                        dgCheque.TableStyles.Clear()
                        dgCheque.DataSource = Nothing
                    End If
                Case 2
                    If dtTarjeta.Rows.Count <> 0 Then
                        dgTarjeta.DataSource = dtTarjeta
                        Dim cel As DataGridCell = New DataGridCell(dtTarjeta.Rows.Count - 1, 0)
                        dgTarjeta.CurrentCell = cel
                    Else
                        dgTarjeta.TableStyles.Clear()
                        dgTarjeta.DataSource = Nothing
                    End If
                Case 3
                    If dtNotaCredito.Rows.Count <> 0 Then
                        dgNotaCredito.DataSource = dtNotaCredito
                        Dim cel As DataGridCell = New DataGridCell(dtNotaCredito.Rows.Count - 1, 0)
                        dgNotaCredito.CurrentCell = cel
                    Else
                        dgNotaCredito.TableStyles.Clear()
                        dgNotaCredito.DataSource = Nothing
                    End If
            End Select
            ' A CodigoVenta of 0 sends focus to the entry box of the current tab. Any other value
            ' sends it to cmdAceptar.
            If CodigoVenta = 0 Then
                Select Case TabControl1.SelectedIndex
                    Case 0 : TextBox5.Focus()
                    Case 1 : TextBox30.Focus()
                    Case 2 : TextBox32.Focus()
                    Case 3 : TextBox33.Focus()
                End Select
            Else
                cmdAceptar.Focus()
            End If
        Catch ex As Exception
        Finally
        End Try
    End Sub

#Region "Funcion Cheques"

    ''' <summary>
    ''' Each failed check switches to TabPage3 and sets aceptar False, so AgregarDetalleFormaPago
    ''' stops before adding the amount.
    ''' </summary>
    Private Sub AgregarCheque()
        If TextBox30.Text.Trim = "" Then TabControl1.SelectedTab = TabPage3 : Principal.Mensaje("Ingrese un Banco", WinPopup1) : aceptar = False : TextBox30.Focus() : Exit Sub
        If TextBox27.Text.Trim = "" Then TabControl1.SelectedTab = TabPage3 : Principal.Mensaje("Ingrese un Numero", WinPopup1) : aceptar = False : TextBox27.Focus() : Exit Sub
        If TextBox26.Text.Trim = "" Then TabControl1.SelectedTab = TabPage3 : Principal.Mensaje("Ingrese un Librador", WinPopup1) : aceptar = False : TextBox26.Focus() : Exit Sub
        If TextBox28.Text.Trim = "" Then TabControl1.SelectedTab = TabPage3 : Principal.Mensaje("Ingrese un Vencimiento", WinPopup1) : aceptar = False : TextBox28.Focus() : Exit Sub
        ' The values are copied into form fields because MakeDatasetCheque reads those fields, not
        ' the text boxes, and LimpiarCheque clears the boxes before it runs.
        codBanco = TextBox30.Tag
        Banco = Label67.Text.Trim
        CodEstado = TextBox2.Tag
        NumEstado = TextBox2.Text
        DesEstado = Label2.Text
        Cheque = TextBox27.Text.Trim
        Dim i As Integer
        ' A cheque counts as a duplicate when both the bank code and the number match an existing
        ' row. While modifying, the row tied to the edited line is skipped, so a cheque can be
        ' saved unchanged.
        For i = 0 To dtCheque.Rows.Count - 1
            If modificarCheque Then
                ' Here lineaCobro is a row index of detFormaCobro, and that row's LINEA value is
                ' compared with the cheque's Linea.
                If detFormaCobro.Rows(lineaCobro)("LINEA") <> dtCheque.Rows(i)("Linea") Then
                    If codBanco = dtCheque.Rows(i)("CodBanco") Then
                        If Cheque = dtCheque.Rows(i)("Numero") Then
                            TabControl1.SelectedTab = TabPage3
                            Principal.Mensaje("Ya ha ingresado este Cheque", WinPopup1) : aceptar = False : TextBox27.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            Else
                If codBanco = dtCheque.Rows(i)("CodBanco") Then
                    If Cheque = dtCheque.Rows(i)("Numero") Then
                        TabControl1.SelectedTab = TabPage3
                        Principal.Mensaje("Ya ha ingresado este Cheque", WinPopup1) : aceptar = False : TextBox27.Focus()
                        Exit Sub
                    End If
                End If
            End If
        Next
        Librador = TextBox26.Text.Trim
        Fecha = TextBox28.Text.Trim
        CodEstado = TextBox2.Tag
        NumEstado = TextBox2.Text
        DesEstado = Label2.Text
        ' Clearing comes only after every value has been copied. MakeDatasetCheque then appends or
        ' updates using the fields, and the grid is restyled and shown.
        LimpiarCheque()
        MakeDatasetCheque()
        MakeStyleCheque()
        MostrarDataGridFormaPago()
    End Sub

    ''' <summary>
    ''' Code-holding Tags are reset to 0 together with the texts, so a later entry never picks up
    ''' the previous bank state.
    ''' </summary>
    Public Sub LimpiarCheque()
        TextBox30.Text = ""
        TextBox27.Text = ""
        TextBox26.Text = ""
        TextBox28.Text = ""
        TextBox2.Tag = 0
        TextBox2.Text = ""
        TextBox27.Tag = 0
        Label67.Text = ""
        Label2.Text = ""
    End Sub

    ''' <summary>
    ''' TextBox32.Tag, which holds the card code, is left as it is.
    ''' </summary>
    Public Sub LimpiarTarjeta()
        TextBox32.Text = ""
        TextBox31.Text = ""
        Label68.Text = ""
    End Sub

    Public Sub LimpiarNotaCredito()
        TextBox33.Text = ""
    End Sub

    ''' <summary>
    ''' Rebuilds dtCheque from a loaded table. Each source row is copied into the shared fields and
    ''' passed to MakeDatasetCheque, which appends only while modificarCheque is False. lineaCobro
    ''' ends with the last row's LINEA.
    ''' </summary>
    Private Sub CargarCheque(ByVal detChequesDatos As DataTable)
        Dim detchequesAux As DataTable = detChequesDatos
        dtCheque.Rows.Clear()
        Try
            Dim i As Integer
            For i = 0 To detchequesAux.Rows.Count - 1
                lineaCobro = detchequesAux.Rows(i)("LINEA")
                codBanco = detchequesAux.Rows(i)("CODBANCO")
                Banco = detchequesAux.Rows(i)("BANCO")
                Cheque = detchequesAux.Rows(i)("NUMERO")
                CodEstado = detchequesAux.Rows(i)("CODEstado")
                NumEstado = detchequesAux.Rows(i)("NUMEstado")
                DesEstado = detchequesAux.Rows(i)("DESEstado")
                Librador = detchequesAux.Rows(i)("Librador")
                Fecha = detchequesAux.Rows(i)("VENCIMIENTO")
                MakeDatasetCheque()
            Next
        Catch ex As Exception
            ' The full exception text is shown, and rows copied before the error stay in dtCheque.
            MsgBox(ex.ToString)
        Finally
            ' Styling and display run even after an error.
            MakeStyleCheque()
            MostrarDataGridFormaPago()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the empty cheque table. Linea is the primary key, so adding a second row with the
    ''' same Linea throws a ConstraintException, and SeleccionaCheque finds rows by it. Within this
    ''' method, the local column variables hide the form fields with the same names.
    ''' </summary>
    Private Sub MakeTableCheque()
        ' The table name must match the MappingName in MakeStyleCheque for the grid to use that
        ' style.
        dtCheque = New DataTable("dtCheque")
        dtCheque.Clear()
        Dim pk_codigo(1) As DataColumn
        Dim Codigo As DataColumn = New DataColumn("Linea", GetType(Integer))
        Dim colCodBanco As DataColumn = New DataColumn("CodBanco", GetType(Integer))
        Dim Banco As DataColumn = New DataColumn("Banco", GetType(String))
        Dim CodEstado As DataColumn = New DataColumn("CodEstado", GetType(Integer))
        Dim NumEstado As DataColumn = New DataColumn("NumEstado", GetType(String))
        Dim DesEstado As DataColumn = New DataColumn("DesEstado", GetType(String))
        Dim Numero As DataColumn = New DataColumn("Numero", GetType(String))
        Dim Librador As DataColumn = New DataColumn("Librador", GetType(String))
        Dim Vencimiento As DataColumn = New DataColumn("Vencimiento", GetType(String))
        dtCheque.Columns.Add(Codigo)
        pk_codigo(0) = Codigo
        dtCheque.PrimaryKey = pk_codigo
        dtCheque.Columns.Add(colCodBanco)
        dtCheque.Columns.Add(Banco)
        dtCheque.Columns.Add(CodEstado)
        dtCheque.Columns.Add(NumEstado)
        dtCheque.Columns.Add(DesEstado)
        dtCheque.Columns.Add(Numero)
        dtCheque.Columns.Add(Librador)
        dtCheque.Columns.Add(Vencimiento)
    End Sub

    ''' <summary>
    ''' When modifying, finds the row whose Linea equals the LINEA of the edited detFormaCobro row
    ''' and overwrites every column but Linea. If none matches, nothing changes.
    ''' </summary>
    Private Sub MakeDatasetCheque()
        If modificarCheque Then
            Dim i As Integer
            For i = 0 To dtCheque.Rows.Count - 1
                If detFormaCobro.Rows(lineaCobro)("LINEA") = dtCheque.Rows(i)("Linea") Then

                    dtCheque.Rows(i)("CodBanco") = codBanco
                    dtCheque.Rows(i)("Banco") = Banco
                    dtCheque.Rows(i)("CodEstado") = CodEstado
                    dtCheque.Rows(i)("NumEstado") = NumEstado
                    dtCheque.Rows(i)("DesEstado") = DesEstado
                    dtCheque.Rows(i)("Numero") = Cheque
                    dtCheque.Rows(i)("Librador") = Librador
                    dtCheque.Rows(i)("Vencimiento") = Fecha
                    Exit For
                End If
            Next
        Else
            Dim ultimo_registro As Integer
            Dim row As DataRow
            ' Rows.Add appends, so with 2 rows ultimo_registro is 3 and row index 2 is the new one
            ' that gets filled.
            ultimo_registro = dtCheque.Rows.Count + 1
            row = dtCheque.NewRow
            ' Linea is set before Add because a primary-key column cannot be null when the row
            ' joins the table.
            row("Linea") = lineaCobro
            dtCheque.Rows.Add(row)

            dtCheque.Rows(ultimo_registro - 1)("Linea") = lineaCobro
            dtCheque.Rows(ultimo_registro - 1)("CodBanco") = codBanco
            dtCheque.Rows(ultimo_registro - 1)("Banco") = Banco
            dtCheque.Rows(ultimo_registro - 1)("CodEstado") = CodEstado
            dtCheque.Rows(ultimo_registro - 1)("NumEstado") = NumEstado
            dtCheque.Rows(ultimo_registro - 1)("DesEstado") = DesEstado
            dtCheque.Rows(ultimo_registro - 1)("Numero") = Cheque
            dtCheque.Rows(ultimo_registro - 1)("Librador") = Librador
            dtCheque.Rows(ultimo_registro - 1)("Vencimiento") = Fecha
        End If
    End Sub

    ''' <summary>
    ''' Only Banco, Numero and Vencimiento are visible. Linea stays in the style with width 0, and
    ''' the codes and state remain only in the table.
    ''' </summary>
    Private Sub MakeStyleCheque()
        Dim tablestyle As New DataGridTableStyle
        tablestyle.MappingName = "dtCheque"
        tablestyle.AlternatingBackColor = Color.LightGray
        Dim column As DataGridTextBoxColumn
        column = New DataGridTextBoxColumn
        column.MappingName = "Linea"
        column.HeaderText = "Linea"
        column.Width = 0
        tablestyle.GridColumnStyles.Add(column)
        column = New DataGridTextBoxColumn
        column.MappingName = "Banco"
        column.HeaderText = "Banco"
        column.Width = 300
        tablestyle.GridColumnStyles.Add(column)
        column = New DataGridTextBoxColumn
        column.MappingName = "Numero"
        column.HeaderText = "Numero"
        column.Width = 300
        tablestyle.GridColumnStyles.Add(column)
        column = New DataGridTextBoxColumn
        column.MappingName = "Vencimiento"
        column.HeaderText = "Vencimiento"
        column.Width = 200
        tablestyle.GridColumnStyles.Add(column)
        tablestyle.SelectionBackColor = Color.PaleGreen
        ' The grid is read-only, so cheques are changed only through the entry boxes.
        dgCheque.ReadOnly = True
        dgCheque.TableStyles.Clear()
        dgCheque.TableStyles.Add(tablestyle)
    End Sub

    ''' <summary>
    ''' Removes the cheque tied to the detFormaCobro row at index lineaCobro. Delete removes a row
    ''' added since the last AcceptChanges at once and marks others as Deleted. Exit For stops after
    ''' the first match.
    ''' </summary>
    Private Sub EliminaCheque()
        Dim clinea As Integer = detFormaCobro.Rows(lineaCobro)("LINEA")
        Dim i As Integer
        For i = 0 To dtCheque.Rows.Count - 1
            If dtCheque.Rows(i)("Linea") = clinea Then
                dtCheque.Rows(i).Delete()
                Exit For
            End If
        Next
        ' Clearing the flag makes the next MakeDatasetCheque call append instead of update.
        modificarCheque = False
    End Sub

    ''' <summary>
    ''' Loads the edited line's cheque into the entry boxes by primary key, reversing
    ''' AgregarCheque's copy. The bank box shows NUMBANCO looked up from the stored CodBanco, and
    ''' Label67 shows the stored name.
    ''' </summary>
    Private Sub SeleccionaCheque()
        Dim s As DataRow = dtCheque.Rows.Find(detFormaCobro.Rows(lineaCobro)("LINEA"))
        TextBox30.Tag = s("CodBanco")
        TextBox30.Text = sentFuncion.Descripcion_Tabla("NUMBANCO", "BANCO", "CODBANCO", TextBox30.Tag, Principal.EmpCodigo)
        Label67.Text = s("Banco")
        TextBox27.Text = s("Numero")
        TextBox26.Text = s("Librador")
        TextBox28.Text = s("Vencimiento")
        TextBox2.Tag = s("CodEstado")
        TextBox2.Text = s("NumEstado")
        Label2.Text = s("DesEstado")
    End Sub

#End Region

#Region "Funcion Tarjeta"

    ''' <summary>
    ''' Works like CargarCheque for cards. The Object parameter is assigned to a DataTable, so it
    ''' must hold one with LINEA, CODTARJETA, TIPOTARJETA and NUMERO columns.
    ''' </summary>
    Private Sub CargarTarjeta(ByVal detTarjetaDatos As Object)
        Dim detTarjetaAux As DataTable = detTarjetaDatos
        dtTarjeta.Rows.Clear()
        Try
            Dim i As Integer
            For i = 0 To detTarjetaAux.Rows.Count - 1
                lineaCobro = detTarjetaAux.Rows(i)("LINEA")
                CodTarjeta = detTarjetaAux.Rows(i)("CODTARJETA")
                TipoTarjeta = detTarjetaAux.Rows(i)("TIPOTARJETA")
                Tarjeta = detTarjetaAux.Rows(i)("NUMERO")
                MakeDatasetTarjeta()
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            MakeStyleTarjeta()
            MostrarDataGridFormaPago()
        End Try
    End Sub

    ''' <summary>
    ''' Linea is the primary key, and the name "dtTarjeta" must match the MappingName in
    ''' MakeStyleTarjeta.
    ''' </summary>
    Private Sub MakeTableTarjeta()
        dtTarjeta = New DataTable("dtTarjeta")
        dtTarjeta.Clear()
        Dim pk_codigo(1) As DataColumn
        Dim Codigo As DataColumn = New DataColumn("Linea", GetType(Integer))
        Dim CodTarjeta As DataColumn = New DataColumn("CodTarjeta", GetType(Integer))
        Dim TipoTarjeta As DataColumn = New DataColumn("TipoTarjeta", GetType(String))
        Dim Numero As DataColumn = New DataColumn("Numero", GetType(String))
        dtTarjeta.Columns.Add(Codigo)
        pk_codigo(0) = Codigo
        dtTarjeta.PrimaryKey = pk_codigo
        dtTarjeta.Columns.Add(CodTarjeta)
        dtTarjeta.Columns.Add(TipoTarjeta)
        dtTarjeta.Columns.Add(Numero)
    End Sub

    ''' <summary>
    ''' Follows the same append-or-update rule as MakeDatasetCheque, writing CodTarjeta, TipoTarjeta
    ''' and Tarjeta. The new row's Linea is set before Add for the same key reason.
    ''' </summary>
    Private Sub MakeDatasetTarjeta()
        If modificarTarjeta Then
            Dim i As Integer
            For i = 0 To dtTarjeta.Rows.Count - 1
                If detFormaCobro.Rows(lineaCobro)("LINEA") = dtTarjeta.Rows(i)("Linea") Then
                    dtTarjeta.Rows(i)("CodTarjeta") = CodTarjeta
                    dtTarjeta.Rows(i)("TipoTarjeta") = TipoTarjeta
                    dtTarjeta.Rows(i)("Numero") = Tarjeta
                    Exit For
                End If
            Next
        Else
            Dim ultimo_registro As Integer
            Dim row As DataRow
            ultimo_registro = dtTarjeta.Rows.Count + 1
            row = dtTarjeta.NewRow
            row("Linea") = lineaCobro
            dtTarjeta.Rows.Add(row)

            dtTarjeta.Rows(ultimo_registro - 1)("Linea") = lineaCobro
            dtTarjeta.Rows(ultimo_registro - 1)("CodTarjeta") = CodTarjeta
            dtTarjeta.Rows(ultimo_registro - 1)("TipoTarjeta") = TipoTarjeta
            dtTarjeta.Rows(ultimo_registro - 1)("Numero") = Tarjeta
        End If
    End Sub

    ''' <summary>
    ''' Only the type and number are visible, and Linea is kept at width 0. The card code stays only
    ''' in the table.
    ''' </summary>
    Private Sub MakeStyleTarjeta()
        Dim tablestyle As New DataGridTableStyle
        tablestyle.MappingName = "dtTarjeta"
        tablestyle.AlternatingBackColor = Color.LightGray
        Dim column As DataGridTextBoxColumn
        column = New DataGridTextBoxColumn
        column.MappingName = "Linea"
        column.HeaderText = "Linea"
        column.Width = 0
        tablestyle.GridColumnStyles.Add(column)
        column = New DataGridTextBoxColumn
        column.MappingName = "TipoTarjeta"
        column.HeaderText = "Tipo"
        column.Width = 300
        tablestyle.GridColumnStyles.Add(column)
        column = New DataGridTextBoxColumn
        column.MappingName = "Numero"
        column.HeaderText = "Numero"
        column.Width = 300
        tablestyle.GridColumnStyles.Add(column)
        tablestyle.SelectionBackColor = Color.PaleGreen
        dgTarjeta.ReadOnly = True
        dgTarjeta.TableStyles.Clear()
        dgTarjeta.TableStyles.Add(tablestyle)
    End Sub

    ''' <summary>
    ''' Each failed check switches to TabPage4 and sets aceptar False. The card code comes from
    ''' TextBox32.Tag and the type description from Label68.
    ''' </summary>
    Private Sub AgregarTarjeta()
        If TextBox32.Text.Trim = "" Then TabControl1.SelectedTab = TabPage4 : Principal.Mensaje("Ingrese un Tipo de Tarjeta", WinPopup1) : aceptar = False : TextBox32.Focus() : Exit Sub
        If TextBox31.Text.Trim = "" Then TabControl1.SelectedTab = TabPage4 : Principal.Mensaje("Ingrese un Numero", WinPopup1) : aceptar = False : TextBox31.Focus() : Exit Sub
        CodTarjeta = TextBox32.Tag
        TipoTarjeta = Label68.Text.Trim
        Tarjeta = TextBox31.Text.Trim
        Dim linPago As String = detFormaCobro.Rows.Count - 1

        Dim i As Integer
        For i = 0 To dtTarjeta.Rows.Count - 1
            ' A card counts as a duplicate when both the card code and the number match an
            ' existing row. While editing, the card of the edited line is skipped.
            If (Not modificarTarjeta OrElse detFormaCobro.Rows(lineaCobro)("LINEA") <> dtTarjeta.Rows(i)("Linea")) AndAlso CodTarjeta = dtTarjeta.Rows(i)("CodTarjeta") Then
                If Tarjeta = dtTarjeta.Rows(i)("Numero") Then
                    TabControl1.SelectedTab = TabPage4
                    Principal.Mensaje("Ya ha ingresado esta Tarjeta", WinPopup1) : aceptar = False : TextBox31.Focus()
                    Exit Sub
                End If
            End If
        Next
        ' Clearing is safe at this point because CodTarjeta, TipoTarjeta and Tarjeta already hold
        ' the values that MakeDatasetTarjeta reads.
        LimpiarTarjeta()
        MakeDatasetTarjeta()
        MakeStyleTarjeta()
        MostrarDataGridFormaPago()
    End Sub

    ''' <summary>
    ''' Removes the card tied to the detFormaCobro row at index lineaCobro, like EliminaCheque.
    ''' Unlike that method, it leaves modificarTarjeta as it is.
    ''' </summary>
    Private Sub EliminaTarjeta()
        Dim clinea As Integer = detFormaCobro.Rows(lineaCobro)("LINEA")
        Dim i As Integer
        For i = 0 To dtTarjeta.Rows.Count - 1
            If dtTarjeta.Rows(i)("Linea") = clinea Then
                dtTarjeta.Rows(i).Delete()
                Exit For
            End If
        Next
    End Sub

#End Region

End Class
End Namespace
