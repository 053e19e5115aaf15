' Manages the payment-method lines of a point-of-sale form. Each payment line in dtFormaCobro is
' validated, and cheque and card lines get a detail row in dtCheque or dtTarjeta, linked by the
' shared Linea number; codes starting with NC are passed to the AgregarNotaCredito and
' EliminaNotaCredito handlers. The shared field lineaCobro drives every step: when adding it is
' the new line number, but when editing or deleting it is a row index into dtFormaCobro, and the
' detail handlers read dtFormaCobro.Rows(lineaCobro) to find their row. Detail values travel
' through form-level fields such as codBanco, Cheque, codTarjeta and Tarjeta. The Agregar and
' Cargar methods fill these fields and the MakeDataset methods read them, so the fields must be
' filled first. The flag aceptar lets a detail handler stop the amount from being added, and the
' modificar flags choose between updating and inserting.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing

Namespace stock
Partial Public Class VentasPuntoCopia
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates the entry fields in order and stops at the first empty or zero one, focusing it.
    ''' When all pass, it sets lineaCobro and runs the detail handler for the payment code. Only if
    ''' aceptar is still True afterwards does it add the amount to importeIngresado and refresh the
    ''' total, the grids and the change.
    ''' </summary>
    Private Sub AgregarFormaCobro()
        If TextBox23.Text.Trim() = "" Then
            Mensaje("Ingrese una Forma de cobro")
            TextBox23.Focus()
        Else
            If TextBox24.Text.Trim() = "" Then
                Mensaje("Ingrese una Moneda")
                TextBox24.Focus()
            Else
                ' Zero quotes and a zero amount are rejected here, so no detail handler runs for a
                ' line with a zero quote or amount.
                If CDec(TxtMoneda30.Text.Trim()) = 0 Then 'cotizacion 1
                    Mensaje("Ingrese una cotizacion")
                    TxtMoneda30.Focus()
                Else
                    If CDec(TxtMoneda29.Text.Trim()) = 0 Then 'cotizacion 2
                        Mensaje("Ingrese una cotizacion")
                        TxtMoneda29.Focus()
                    Else
                        If CDec(TxtMoneda28.Text.Trim()) = 0 Then 'importe forma cobro
                            Mensaje("Ingrese un Importe")
                            TxtMoneda28.Focus()
                        Else
                            ' On a new entry lineaCobro becomes one past the highest line number.
                            ' When editing, it keeps the index of the selected row, which the
                            ' cheque and card handlers read through dtFormaCobro.Rows(lineaCobro).
                            If modificarFormaCobro = False Then
                                lineaCobro = 1
                                For Each filaCobro As DataRow In dtFormaCobro.Rows
                                    If filaCobro.RowState <> DataRowState.Deleted AndAlso CInt(filaCobro.Item("Linea")) >= lineaCobro Then lineaCobro = CInt(filaCobro.Item("Linea")) + 1
                                Next
                            End If
                            ' The quotes are copied into cotizacion1 and cotizacion2 before the
                            ' handlers run; the conversion below reads cotizacion1, not
                            ' TxtMoneda30 directly.
                            cotizacion1.Text = TxtMoneda30.Text
                            cotizacion2.Text = TxtMoneda29.Text
                            ' aceptar starts True and only the detail handlers can set it False,
                            ' so a code with no detail handler is accepted once the fields above
                            ' pass.
                            aceptar = True
                            Select Case TextBox23.Text
                                Case "CHE"
                                    AgregarCheque()
                                Case "TAR"
                                    AgregarTarjeta()
                                Case "NC"
                                    AgregarNotaCredito()
                                Case "NC2"
                                    AgregarNotaCredito()
                                Case Else
                                    ' Any other code beginning with NC is handled as a credit note
                                    ' line as well; all remaining codes add no detail row.
                                    If TextBox23.Text.Trim.StartsWith("NC") Then
                                        AgregarNotaCredito()
                                    End If
                            End Select
                            importeFormaCobro.Text = TxtMoneda28.Text
                            If aceptar = True Then 'aceptacion de la forma de cobro
                                importeCobro = importeFormaCobro.Text
                                ' When Me.Moneda equals TextBox6, the amount is added unconverted,
                                ' rounded to canDecimalesRedondeo places.
                                If Me.Moneda = Me.TextBox6.Text Then
                                    importeIngresado = importeIngresado + System.Math.Round(importeCobro, canDecimalesRedondeo)
                                Else
                                    'convertir a la moneda del documento
                                    aux = cotizacion1.Text
                                    ' Otherwise the amount is converted as amount × cotizacion1 ÷
                                    ' TxtMoneda1 and then rounded; for example, 100 at quote 7.5
                                    ' with TxtMoneda1 at 1.5 adds 500.
                                    importeAuxiliar = importeCobro * aux
                                    aux = TxtMoneda1.Text
                                    importeIngresado = importeIngresado + System.Math.Round(importeAuxiliar / aux, canDecimalesRedondeo)
                                End If
                                ' TxtMoneda25 shows the running total of all accepted lines.
                                TxtMoneda25.Text = importeIngresado
                                Me.TxtMoneda25.TextoSQL(Me.TxtMoneda25.Text)
                                ' No line is selected after an add, so the delete button is
                                ' disabled and the inputs are cleared.
                                Me.cmdEliminaFormaCobro.Enabled = False
                                LimpiarFormaCobro()
                                MakeDatasetFormaCobro()
                                MakeStyleFormaCobro()
                                Me.MostrarDataGridCaja()

                                ' Change is recalculated last, once importeIngresado and
                                ' TxtMoneda25 hold the new total.
                                CalcularVuelto()
                                TextBox23.Focus()
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected payment line after a Yes/No confirmation, with lineaCobro holding the
    ''' row index of the selection. When lineaCobro is negative, nothing is deleted and only the
    ''' grid and buttons are refreshed.
    ''' </summary>
    Private Sub EliminarFormaCobro()
        Dim FormaCobro As String
        Dim i As Integer
        If Me.lineaCobro >= 0 Then

            Dim frmMsg As New frmMensaje
            frmMsg.Text = "Eliminar Factura ingresada"
            frmMsg.lblMensaje.Text = "Esta seguro de eliminar" & Chr(13) & Chr(10) & "esta Forma de Cobro?"

            frmMsg.ShowDialog()
            If frmMsg.DialogResult = Windows.Forms.DialogResult.Yes Then
                ' The detail row is removed first because EliminaCheque and EliminaTarjeta read
                ' the Linea of dtFormaCobro.Rows(lineaCobro), which cannot be read once that row
                ' is marked Deleted.
                FormaCobro = dtFormaCobro.Rows(lineaCobro).Item("FormaCobro")
                Select Case dtFormaCobro.Rows(lineaCobro).Item("FormaCobro")
                    Case "CHE"
                        EliminaCheque()
                    Case "TAR"
                        EliminaTarjeta()
                    Case "NC"
                        EliminaNotaCredito()
                    Case "NC2"
                        EliminaNotaCredito()
                    Case Else
                        If FormaCobro.StartsWith("NC") Then EliminaNotaCredito()
                End Select
                Me.dtFormaCobro.Rows(lineaCobro).Delete()
                ' The total is rebuilt from every row instead of being reduced, with each line
                ' converted as ImporteFormaCobro × Cotizacion1 ÷ TxtMoneda1. For example, lines of
                ' 100 at quote 1 and 50 at quote 2, with TxtMoneda1 at 1, give 200.
                importeIngresado = 0
                For i = 0 To dtFormaCobro.Rows.Count - 1

                    cotizacion1.Text = dtFormaCobro.Rows(i)("Cotizacion1")
                    importeFormaCobro.Text = dtFormaCobro.Rows(i)("ImporteFormaCobro")

                    importeIngresado = importeIngresado + System.Math.Round(importeFormaCobro.Text * cotizacion1.Text / TxtMoneda1.Text, canDecimalesRedondeo)

                Next
                TxtMoneda25.Text = importeIngresado
                Me.TxtMoneda25.TextoSQL(Me.TxtMoneda25.Text)
                Me.CalcularVuelto()
            Else
                ' On No, the row stays and only its grid selection at Me.Linea is cleared.
                Me.dgFormaCobro.UnSelect(Me.Linea)
            End If
            ' Whatever the answer, every edit flag is reset and the inputs are cleared, so the
            ' next action starts as a fresh add.
            modificarFormaCobro = False
            modificarCheque = False
            modificarTarjeta = False
            modificarNotaCredito = False
            LimpiarFormaCobro()
            LimpiarCheque()
            LimpiarTarjeta()
            frmMsg.Dispose()
        End If
        Me.MostrarDataGridCaja()
        ' The accept button stays enabled only while detVentasPunto holds at least one row.
        If Me.detVentasPunto.Rows.Count <> 0 Then
            Me.cmdAceptaFormaCobro.Enabled = True
        Else
            Me.cmdAceptaFormaCobro.Enabled = False
        End If
        TextBox23.Focus()
        cmdEliminaFormaCobro.Enabled = False
    End Sub

#Region "Cheque"

    ''' <summary>
    ''' Reloads dtCheque from the database, one row per reader record, for the sale number in
    ''' TextBox1. Each record sets lineaCobro to its CODFORMACOBRO and fills the shared fields
    ''' before calling MakeDatasetCheque. That call must take its insert branch; if modificarCheque
    ''' were True, it would treat the value as a row index into dtFormaCobro.
    ''' </summary>
    Private Sub CargarCheque()
        dtCheque.Rows.Clear()
        Dim rs As SqlClient.SqlDataReader
        ' Val turns a non-numeric sale number into 0 instead of raising an error.
        rs = Me.sentVentasPunto.DsRecorrerCheque(sentFuncion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & " --", Val(TextBox1.Text), EmpCodigo))
        Try
            While rs.Read
                lineaCobro = rs("CODFORMACOBRO")

                codBanco = rs("CODBANCO")
                Banco = rs("DESBANCO")
                Cheque = rs("NUMCHEQUE")
                codEstado = rs("CODESTADO")
                Librador = rs("LIBRADOR")
                Fecha = rs("VENCIMIENTO")
                MakeDatasetCheque()
            End While
            dgCheque.CaptionText = "Cheques Recibidos"
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            rs.Close()
            Me.MakeStyleCheque()
            Me.MostrarDataGridCaja()
        End Try
    End Sub


    ''' <summary>
    ''' Builds an empty dtCheque whose primary key is Linea. The key lets SeleccionaCheque use
    ''' Rows.Find, and adding a second row with the same Linea raises a ConstraintException. The
    ''' table name must match the MappingName in MakeStyleCheque for the grid style to apply.
    ''' </summary>
    Private Sub MakeTableCheque()
        'crea la tabla

        Me.dtCheque = New System.Data.DataTable("dtCheque")
        Me.dtCheque.Clear()

        Dim PrimaryKey(1) As DataColumn
        Dim clmLinea As New DataColumn("Linea", GetType(System.Int32))
        Dim clmCodBanco As New DataColumn("CodBanco", GetType(System.Int32))
        Dim clmBanco As New DataColumn("Banco", GetType(System.String))
        Dim clmNumero As New DataColumn("Numero", GetType(System.String))
        Dim clmCodEstado As New DataColumn("CodEstado", GetType(System.Int32))
        Dim clmLibrador As New DataColumn("Librador", GetType(System.String))
        Dim clmVencimiento As New DataColumn("Vencimiento", GetType(System.String))

        dtCheque.Columns.Add(clmLinea)
        PrimaryKey(0) = clmLinea
        dtCheque.PrimaryKey = PrimaryKey
        dtCheque.Columns.Add(clmCodBanco)
        dtCheque.Columns.Add(clmBanco)
        dtCheque.Columns.Add(clmNumero)
        dtCheque.Columns.Add(clmCodEstado)
        dtCheque.Columns.Add(clmLibrador)
        dtCheque.Columns.Add(clmVencimiento)
    End Sub

    ''' <summary>
    ''' Writes the shared cheque fields into dtCheque. In edit mode it overwrites the row whose
    ''' Linea equals that of dtFormaCobro.Rows(lineaCobro), and changes nothing if no row matches.
    ''' Otherwise it appends a new row keyed by lineaCobro.
    ''' </summary>
    Private Sub MakeDatasetCheque()
        If modificarCheque = True Then
            Dim i As Integer
            For i = 0 To dtCheque.Rows.Count - 1
                If dtFormaCobro.Rows(lineaCobro).Item("Linea") = dtCheque.Rows(i)("Linea") Then


                    dtCheque.Rows(i)("CodBanco") = codBanco
                    dtCheque.Rows(i)("Banco") = Banco
                    dtCheque.Rows(i)("Numero") = Cheque
                    dtCheque.Rows(i)("CodEstado") = codEstado
                    dtCheque.Rows(i)("Librador") = Librador
                    dtCheque.Rows(i)("Vencimiento") = Fecha
                    Exit For
                End If
            Next
        Else
            Dim id As Integer
            Dim drow As DataRow
            ' id − 1 is the index the new row receives, because Rows.Add appends at the end; with
            ' 2 rows already present, id is 3 and the new row is Rows(2).
            id = dtCheque.Rows.Count + 1
            drow = dtCheque.NewRow
            ' Linea is set before Rows.Add because a primary key column does not allow null, so
            ' the add would fail without it.
            drow("Linea") = lineaCobro
            dtCheque.Rows.Add(drow)
            dtCheque.Rows(id - 1).Item("Linea") = lineaCobro


            dtCheque.Rows(id - 1).Item("CodBanco") = codBanco
            dtCheque.Rows(id - 1).Item("Banco") = Banco
            dtCheque.Rows(id - 1).Item("Numero") = Cheque
            dtCheque.Rows(id - 1).Item("CodEstado") = codEstado
            dtCheque.Rows(id - 1).Item("Librador") = Librador
            dtCheque.Rows(id - 1).Item("Vencimiento") = Fecha

        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the cheque grid style on each call. Clearing first matters because the styles
    ''' collection rejects a second style with the same MappingName. Codes, state and drawer stay in
    ''' the table but get no visible column.
    ''' </summary>
    Private Sub MakeStyleCheque()
        Dim TableStyle As New System.Windows.Forms.DataGridTableStyle
        Dim ColumnText As DataGridTextBoxColumn

        TableStyle.MappingName = "dtCheque"
        TableStyle.AlternatingBackColor = System.Drawing.Color.LightGray

        ColumnText = New DataGridTextBoxColumn
        ColumnText.MappingName = "Linea"
        ColumnText.HeaderText = "Linea"
        ' Width 0 keeps the Linea key in the style while hiding it.
        ColumnText.Width = 0
        TableStyle.GridColumnStyles.Add(ColumnText)

        ColumnText = New DataGridTextBoxColumn
        ColumnText.MappingName = "Banco"
        ColumnText.HeaderText = "Banco"
        ColumnText.Width = 100
        TableStyle.GridColumnStyles.Add(ColumnText)

        ColumnText = New DataGridTextBoxColumn
        ColumnText.MappingName = "Numero"
        ColumnText.HeaderText = "Numero"
        ColumnText.Width = 110
        TableStyle.GridColumnStyles.Add(ColumnText)

        ColumnText = New DataGridTextBoxColumn
        ColumnText.MappingName = "Vencimiento"
        ColumnText.HeaderText = "Vcto"
        ColumnText.Width = 95
        TableStyle.GridColumnStyles.Add(ColumnText)

        TableStyle.SelectionBackColor = Color.PaleGreen
        dgCheque.ReadOnly = True
        dgCheque.TableStyles.Clear()
        dgCheque.TableStyles.Add(TableStyle)
    End Sub

    ''' <summary>
    ''' Validates bank, number, state, drawer and due date in that order. Each failure switches to
    ''' TabPage3, focuses the box and sets aceptar to False, so AgregarFormaCobro does not add the
    ''' amount. The bank and state codes are taken from the Tag of their boxes, not from the text.
    ''' </summary>
    Private Sub AgregarCheque()

        If TextBox30.Text.Trim() = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensaje("Ingrese un Banco")
            aceptar = False
            TextBox30.Focus()
        Else
            If TextBox27.Text.Trim() = "" Then
                TabControl1.SelectedTab = TabPage3
                Mensaje("Ingrese un Numero")
                aceptar = False
                TextBox27.Focus()
            Else
                If TextBox29.Text.Trim() = "" Then
                    TabControl1.SelectedTab = TabPage3
                    Mensaje("Ingrese un Estado")
                    aceptar = False
                    TextBox29.Focus()
                Else
                    If TextBox26.Text.Trim() = "" Then
                        TabControl1.SelectedTab = TabPage3
                        Mensaje("Ingrese un Librador")
                        aceptar = False
                        TextBox26.Focus()
                    Else
                        If TextBox28.Text.Trim() = "" Then
                            TabControl1.SelectedTab = TabPage3
                            Mensaje("Ingrese un Vencimiento")
                            aceptar = False
                            TextBox28.Focus()
                        Else
                            Dim i As Integer
                            codBanco = TextBox30.Tag
                            Banco = Label55.Text.Trim()
                            Cheque = TextBox27.Text.Trim()
                            For i = 0 To dtCheque.Rows.Count - 1

                                If modificarCheque = True Then
                                    If dtFormaCobro.Rows(lineaCobro).Item("Linea") <> dtCheque.Rows(i)("Linea") Then
                                        If codBanco = dtCheque.Rows(i)("CodBanco") Then
                                            If Cheque = dtCheque.Rows(i)("Numero") Then
                                                TabControl1.SelectedTab = TabPage3
                                                Mensaje("Ya ha ingresado este Cheque")
                                                aceptar = False
                                                TextBox27.Focus()
                                                Exit Sub
                                            End If
                                        End If
                                    End If
                                Else
                                    If codBanco = dtCheque.Rows(i)("CodBanco") Then
                                        If Cheque = dtCheque.Rows(i)("Numero") Then
                                            TabControl1.SelectedTab = TabPage3
                                            Mensaje("Ya ha ingresado este Cheque")
                                            aceptar = False
                                            TextBox27.Focus()
                                            Exit Sub
                                        End If
                                    End If
                                End If
                            Next

                            codEstado = TextBox29.Tag
                            Librador = TextBox26.Text.Trim()
                            Fecha = TextBox28.Text.Trim()
                            ' Clearing the inputs before MakeDatasetCheque loses nothing, because
                            ' every value has already been copied into the shared fields.
                            LimpiarCheque()
                            MakeDatasetCheque()
                            MakeStyleCheque()
                            MostrarDataGridCaja()

                        End If
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Deletes the first dtCheque row whose Linea matches the selected payment line and resets
    ''' modificarCheque, so a later MakeDatasetCheque inserts. It must run before that dtFormaCobro
    ''' row is deleted.
    ''' </summary>
    Private Sub EliminaCheque()
        Dim i As Integer
        Dim linea As Integer
        linea = dtFormaCobro.Rows(lineaCobro).Item("Linea")
        For i = 0 To Me.dtCheque.Rows.Count - 1
            If dtCheque.Rows(i).Item("Linea") = linea Then
                dtCheque.Rows(i).Delete()
                Exit For
            End If
        Next
        modificarCheque = False
    End Sub

    ''' <summary>
    ''' Loads the selected line's cheque back into the inputs by a primary-key lookup on Linea.
    ''' Codes go into the Tag properties that AgregarCheque reads, and the bank number and state
    ''' texts are looked up again through Descripcion_Tabla.
    ''' </summary>
    Private Sub SeleccionaCheque()
        Dim rowConsulta As DataRow
        rowConsulta = dtCheque.Rows.Find(dtFormaCobro.Rows(lineaCobro).Item("Linea"))
        TextBox30.Tag = rowConsulta("CodBanco")
        TextBox30.Text = sentFuncion.Descripcion_Tabla("NUMBANCO", "BANCO", "CODBANCO", TextBox30.Tag, EmpCodigo)
        Label55.Text = rowConsulta("Banco")
        TextBox27.Text = rowConsulta("Numero")
        TextBox29.Tag = rowConsulta("CodEstado")
        TextBox29.Text = sentFuncion.Descripcion_Tabla("NUMESTADO", "ESTADOCHEQUE", "CODESTADO", TextBox29.Tag, EmpCodigo)
        Label51.Text = sentFuncion.Descripcion_Tabla("DESESTADO", "ESTADOCHEQUE", "CODESTADO", TextBox29.Tag, EmpCodigo)
        TextBox26.Text = rowConsulta("Librador")
        TextBox28.Text = rowConsulta("Vencimiento")
    End Sub

#End Region

#Region "Tarjeta"

    ''' <summary>
    ''' Follows the same loading flow as CargarCheque but for cards, and likewise relies on
    ''' modificarTarjeta being False.
    ''' </summary>
    Private Sub CargarTarjeta()
        dtTarjeta.Rows.Clear()
        Dim rs As SqlClient.SqlDataReader
        rs = Me.sentVentasPunto.DsRecorrerTarjeta(sentFuncion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & " --", Val(TextBox1.Text), EmpCodigo))
        Try
            While rs.Read
                lineaCobro = rs("CODFORMACOBRO")
                codTarjeta = rs("CODTARJETA")
                TipoTarjeta = rs("DESTARJETA")
                Tarjeta = rs("NUMTARJETA")
                ' Installments and expiry are reset for each record, so values left from an
                ' earlier entry are not written into loaded rows.
                cantidadcuotasTar = 0
                vencimientotar = ""
                MakeDatasetTarjeta()
            End While
            dgTarjeta.CaptionText = "Tarjetas"
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            rs.Close()
            Me.MakeStyleTarjeta()
            Me.MostrarDataGridCaja()
        End Try
    End Sub

    ''' <summary>
    ''' Card table keyed on Linea in the same way as dtCheque; its name must match the MappingName
    ''' in MakeStyleTarjeta.
    ''' </summary>
    Private Sub MakeTableTarjeta()
        'crea la tabla

        Me.dtTarjeta = New System.Data.DataTable("dtTarjeta")
        Me.dtTarjeta.Clear()

        Dim PrimaryKey(1) As DataColumn
        Dim clmLinea As New DataColumn("Linea", GetType(System.Int32))
        Dim clmCodTarjeta As New DataColumn("CodTarjeta", GetType(System.Int32))
        Dim clmTipoTarjeta As New DataColumn("TipoTarjeta", GetType(System.String))
        Dim clmNumero As New DataColumn("Numero", GetType(System.String))
        Dim clmcuotas As New DataColumn("Cuotas", GetType(System.Int32))
        Dim clmvencimiento As New DataColumn("Vencimiento", GetType(System.String))

        dtTarjeta.Columns.Add(clmLinea)
        PrimaryKey(0) = clmLinea
        dtTarjeta.PrimaryKey = PrimaryKey
        dtTarjeta.Columns.Add(clmCodTarjeta)
        dtTarjeta.Columns.Add(clmTipoTarjeta)
        dtTarjeta.Columns.Add(clmNumero)
        dtTarjeta.Columns.Add(clmcuotas)
        dtTarjeta.Columns.Add(clmvencimiento)
    End Sub

    ''' <summary>
    ''' Applies the same insert-or-update logic as MakeDatasetCheque, keyed by the Linea of the
    ''' selected payment line.
    ''' </summary>
    Private Sub MakeDatasetTarjeta()
        If modificarTarjeta = True Then
            Dim i As Integer

            For i = 0 To dtTarjeta.Rows.Count - 1
                If dtFormaCobro.Rows(lineaCobro).Item("Linea") = dtTarjeta.Rows(i)("Linea") Then
                    dtTarjeta.Rows(i)("CodTarjeta") = codTarjeta
                    dtTarjeta.Rows(i)("TipoTarjeta") = TipoTarjeta
                    dtTarjeta.Rows(i)("Numero") = Tarjeta
                    ' When no exact match exists, column lookup by name is case-insensitive, so
                    ' cuotas and vencimiento reach the Cuotas and Vencimiento columns.
                    dtTarjeta.Rows(i)("cuotas") = cantidadcuotasTar
                    dtTarjeta.Rows(i)("vencimiento") = vencimientotar
                    Exit For
                End If
            Next

        Else

            Dim idtar As Integer
            Dim drowtar As DataRow
            idtar = dtTarjeta.Rows.Count + 1
            drowtar = dtTarjeta.NewRow
            drowtar("Linea") = lineaCobro
            dtTarjeta.Rows.Add(drowtar)
            dtTarjeta.Rows(idtar - 1).Item("Linea") = lineaCobro


            dtTarjeta.Rows(idtar - 1).Item("CodTarjeta") = codTarjeta
            dtTarjeta.Rows(idtar - 1).Item("TipoTarjeta") = TipoTarjeta
            dtTarjeta.Rows(idtar - 1).Item("Numero") = Tarjeta
            dtTarjeta.Rows(idtar - 1).Item("cuotas") = cantidadcuotasTar
            dtTarjeta.Rows(idtar - 1).Item("vencimiento") = vencimientotar

        End If
    End Sub

    ''' <summary>
    ''' The card grid shows type, number, installments and expiry, with Linea hidden at width 0;
    ''' CodTarjeta gets no column.
    ''' </summary>
    Private Sub MakeStyleTarjeta()
        Dim TableStyle As New System.Windows.Forms.DataGridTableStyle
        Dim ColumnText As DataGridTextBoxColumn

        TableStyle.MappingName = "dtTarjeta"
        TableStyle.AlternatingBackColor = System.Drawing.Color.LightGray

        ColumnText = New DataGridTextBoxColumn
        ColumnText.MappingName = "Linea"
        ColumnText.HeaderText = "Linea"
        ColumnText.Width = 0
        TableStyle.GridColumnStyles.Add(ColumnText)

        ColumnText = New DataGridTextBoxColumn
        ColumnText.MappingName = "TipoTarjeta"
        ColumnText.HeaderText = "Tipo"
        ColumnText.Width = 150
        TableStyle.GridColumnStyles.Add(ColumnText)

        ColumnText = New DataGridTextBoxColumn
        ColumnText.MappingName = "Numero"
        ColumnText.HeaderText = "Numero"
        ColumnText.Width = 150
        TableStyle.GridColumnStyles.Add(ColumnText)

        ColumnText = New DataGridTextBoxColumn
        ColumnText.MappingName = "Cuotas"
        ColumnText.HeaderText = "Cuotas"
        ColumnText.Width = 50
        TableStyle.GridColumnStyles.Add(ColumnText)

        ColumnText = New DataGridTextBoxColumn
        ColumnText.MappingName = "Vencimiento"
        ColumnText.HeaderText = "Vencimiento"
        ColumnText.Width = 100
        TableStyle.GridColumnStyles.Add(ColumnText)


        TableStyle.SelectionBackColor = Color.PaleGreen
        dgTarjeta.ReadOnly = True
        dgTarjeta.TableStyles.Clear()
        dgTarjeta.TableStyles.Add(TableStyle)
    End Sub

    ''' <summary>
    ''' Only card type and number are required; installments come from NumericUpDown2 and expiry
    ''' from TextBox20 without checks. Failures switch to TabPage4 and set aceptar to False.
    ''' </summary>
    Private Sub AgregarTarjeta()

        If TextBox32.Text.Trim() = "" Then
            TabControl1.SelectedTab = TabPage4
            Mensaje("Ingrese un Tipo de Tarjeta")
            aceptar = False
            TextBox32.Focus()
        Else
            If TextBox31.Text.Trim() = "" Then
                TabControl1.SelectedTab = TabPage4
                Mensaje("Ingrese un Numero")
                aceptar = False
                TextBox31.Focus()
            Else
                Dim i As Integer
                codTarjeta = TextBox32.Tag
                TipoTarjeta = Label56.Text.Trim()
                Tarjeta = TextBox31.Text.Trim()
                cantidadcuotasTar = NumericUpDown2.Value
                vencimientotar = TextBox20.Text.Trim()

                ' A card counts as a duplicate when type and number both match an existing row.
                ' As in the cheque check, the edited line is skipped in edit mode.
                For i = 0 To dtTarjeta.Rows.Count - 1
                    If codTarjeta = dtTarjeta.Rows(i)("CodTarjeta") AndAlso (Not modificarTarjeta OrElse dtFormaCobro.Rows(lineaCobro).Item("Linea") <> dtTarjeta.Rows(i)("Linea")) Then
                        If Tarjeta = dtTarjeta.Rows(i)("Numero") Then
                            TabControl1.SelectedTab = TabPage4
                            Mensaje("Ya ha ingresado esta Tarjeta")
                            aceptar = False
                            TextBox31.Focus()
                            Exit Sub
                        End If
                    End If
                Next

                ' Clearing before MakeDatasetTarjeta loses nothing, because all values are already
                ' in the shared fields.
                LimpiarTarjeta()
                MakeDatasetTarjeta()
                MakeStyleTarjeta()
                MostrarDataGridCaja()

            End If
        End If

    End Sub

    ''' <summary>
    ''' Removes the card row linked to the selected payment line. It leaves modificarTarjeta as it
    ''' is, and EliminarFormaCobro resets the flag afterwards.
    ''' </summary>
    Private Sub EliminaTarjeta()
        Dim i As Integer
        Dim linea As Integer
        linea = dtFormaCobro.Rows(lineaCobro).Item("Linea")
        For i = 0 To Me.dtTarjeta.Rows.Count - 1
            If dtTarjeta.Rows(i).Item("Linea") = linea Then
                dtTarjeta.Rows(i).Delete()
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Restores the selected card's code into TextBox32.Tag, the stored type text into TextBox32
    ''' and the number into TextBox31, and fills Label56 from a table lookup. The installments and
    ''' expiry inputs are not touched.
    ''' </summary>
    Private Sub SeleccionaTarjeta()
        Dim rowConsulta As DataRow
        rowConsulta = dtTarjeta.Rows.Find(dtFormaCobro.Rows(lineaCobro).Item("Linea"))
        TextBox32.Tag = rowConsulta("CodTarjeta")
        TextBox32.Text = rowConsulta("TipoTarjeta")
        Label56.Text = sentFuncion.Descripcion_Tabla("DESTARJETA", "TIPOTARJETA", "CODTARJETA", TextBox32.Tag, EmpCodigo)
        TextBox31.Text = rowConsulta("Numero")
    End Sub

#End Region

End Class
End Namespace
