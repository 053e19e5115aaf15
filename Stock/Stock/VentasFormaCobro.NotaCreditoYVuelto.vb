' Handles the payment part of the sales collection dialog: the payment lines in detFormaCobro, the
' credit-note number for each line in dtNotaCredito, the card details in dtTarjeta, and the amount
' entered against importeTotal with the change that results. Clicking a grid row loads that line
' into the edit controls, takes its converted amount off importeIngresado and sets the edit flag
' for its payment type, so the line is then re-entered rather than counted twice. lineaCobro and
' the modificar flags are shared state read by most methods here. While a line is being edited,
' lineaCobro is a row index into detFormaCobro; while adding, it carries a LINEA value.
' MakeTableNotaCredito must run before the credit-note methods, which rely on the table's Linea
' key and name.
Imports System.Drawing
Imports Funcion.Funcion
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Data
Imports System.Data.Common
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Namespace Stock
Partial Public Class VentasFormaCobro
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The grid and accept handlers compare this with 0 and 1: at 0 rows cannot be picked for
    ''' editing, and at 1 a shortfall blocks acceptance.
    ''' </summary>
    Public modificar As Integer
    Public detFormaCobro As DataTable
    Public dtTarjeta As DataTable
    Public dtNotaCredito As DataTable
    ''' <summary>
    ''' Set to False when a credit-note entry fails validation.
    ''' </summary>
    Dim aceptar As Boolean
    Dim NumNotaCredito As String
    Dim CodTarjeta As Long
    Dim cotizacion1 As New TxtMoneda.TxtMoneda
    Dim cotizacion2 As New TxtMoneda.TxtMoneda
    Dim TxtImporteIngresado As New TxtMoneda.TxtMoneda
    Dim TxtMonedaVuelto As New TxtMoneda.TxtMoneda
    Public importeTotal As Decimal
    Dim importeIngresado As Decimal
    Dim canDecimalesRedondeoFormaCobro As Integer
    ''' <summary>
    ''' Holds a row index into detFormaCobro while a line is being edited, and a LINEA value while a
    ''' new credit note is being added, so read it according to modificarNotaCredito and
    ''' modificarFormaCobro.
    ''' </summary>
    Dim lineaCobro As Integer
    Private vuelto As Decimal
    Private modificarFormaCobro As Boolean
    Private modificarCheque As Boolean
    Private modificarTarjeta As Boolean
    ''' <summary>
    ''' When True, MakeDatasetNotaCredito updates the existing row for the edited line instead of
    ''' adding a row.
    ''' </summary>
    Private modificarNotaCredito As Boolean

    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents dgFormaPago As System.Windows.Forms.DataGrid
    Friend WithEvents cmdEliminaFormaPago As System.Windows.Forms.Button
    Friend WithEvents dgNotaCredito As System.Windows.Forms.DataGrid
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdSalirFormaCobro As System.Windows.Forms.Button

    Private Sub SeleccionaTarjeta()
        ' Rows.Find needs dtTarjeta to be keyed on the line; if no card row matches, drforma is
        ' Nothing and the next line throws, which the grid click handler catches and rolls back.
        Dim drforma As DataRow = dtTarjeta.Rows.Find(detFormaCobro.Rows(lineaCobro).Item("LINEA"))
        TextBox32.Tag = drforma.Item("CodTarjeta")
        TextBox32.Text = sentFuncion.Descripcion_Tabla("NUMTIPOTARJE", "TIPOTARJETA", "CODTARJETA", TextBox32.Tag, EmpCodigo)
        Label68.Text = sentFuncion.Descripcion_Tabla("DESTARJETA", "TIPOTARJETA", "CODTARJETA", TextBox32.Tag, EmpCodigo)
        TextBox31.Text = drforma.Item("Numero")
    End Sub

    ''' <summary>
    ''' Rebuilds dtNotaCredito from the given rows; the style and grid refresh in Finally run even
    ''' if loading stops partway through.
    ''' </summary>
    Private Sub CargarNotaCredito(ByVal detNotaCredito As DataTable)
        Dim detNC As DataTable = detNotaCredito
        dtNotaCredito.Rows.Clear()
        Try
            Dim i As Int32
            For i = 0 To detNC.Rows.Count - 1
                ' Here lineaCobro takes the LINEA value itself, which is only right for the add
                ' branch of MakeDatasetNotaCredito.
                Me.lineaCobro = detNC.Rows(i).Item("LINEA")
                Me.NumNotaCredito = detNC.Rows(i).Item("NUMERO")
                MakeDatasetNotaCredito()
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            MakeStyleNotaCredito()
            MostrarDataGridFormaPago()
        End Try
    End Sub

    Private Sub MakeTableNotaCredito()
        ' The name "dtNotaCredito" must match the MappingName in MakeStyleNotaCredito, or the grid
        ' ignores the style.
        dtNotaCredito = New DataTable("dtNotaCredito")
        dtNotaCredito.Clear()
        Dim pk(1) As DataColumn
        Dim Codigo As New DataColumn("Linea", GetType(System.Int32))
        Dim Numero As New DataColumn("Numero", GetType(System.String))
        dtNotaCredito.Columns.Add(Codigo)
        pk(0) = Codigo
        ' With Linea as primary key, adding a second row with the same Linea raises a constraint
        ' error, and SeleccionaNotaCredito can look rows up with Rows.Find.
        dtNotaCredito.PrimaryKey = pk
        dtNotaCredito.Columns.Add(Numero)
    End Sub

    Private Sub MakeDatasetNotaCredito()
        If modificarNotaCredito = True Then
            Dim j As Int32
            For j = 0 To dtNotaCredito.Rows.Count - 1
                ' In edit mode lineaCobro is a row index, so the LINEA of that detFormaCobro row
                ' identifies which credit note to overwrite.
                If detFormaCobro.Rows(lineaCobro).Item("LINEA") = dtNotaCredito.Rows(j).Item("Linea") Then
                    dtNotaCredito.Rows(j).Item("Numero") = Me.NumNotaCredito
                    Exit For
                End If
            Next
        Else
            Dim fila As DataRow
            Dim listar As Integer
            ' The new row will be the last one, at index Count, which is listar - 1.
            listar = dtNotaCredito.Rows.Count + 1
            fila = dtNotaCredito.NewRow
            fila("Linea") = Me.lineaCobro
            dtNotaCredito.Rows.Add(fila)
            dtNotaCredito.Rows(listar - 1).Item("Linea") = Me.lineaCobro
            dtNotaCredito.Rows(listar - 1).Item("Numero") = Me.NumNotaCredito
        End If
    End Sub

    Private Sub MakeStyleNotaCredito()
        Dim cm As New DataGridTableStyle
        cm.MappingName = "dtNotaCredito"
        cm.AlternatingBackColor = Color.LightGray
        Dim Codigo As New DataGridTextBoxColumn
        Codigo.MappingName = "Linea"
        Codigo.HeaderText = "Linea"
        ' A width of zero keeps the key column in the grid but hidden.
        Codigo.Width = 0
        cm.GridColumnStyles.Add(Codigo)
        Codigo = New DataGridTextBoxColumn
        Codigo.MappingName = "Numero"
        Codigo.HeaderText = "Numero"
        Codigo.Width = 300
        cm.GridColumnStyles.Add(Codigo)
        cm.SelectionBackColor = Color.PaleGreen
        Me.dgNotaCredito.ReadOnly = True
        ' Clearing first lets this run on every refresh without adding the same mapping twice.
        Me.dgNotaCredito.TableStyles.Clear()
        Me.dgNotaCredito.TableStyles.Add(cm)
    End Sub

    Private Sub AgregarNotaCredito()
        If TextBox33.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage5
            Mensaje("Ingrese un Numero", Me.WinPopup1)
            Me.aceptar = False
            TextBox33.Focus()
        Else
            Me.NumNotaCredito = TextBox33.Text
            Dim j As Int32
            For j = 0 To dtNotaCredito.Rows.Count - 1
                ' A repeated number is rejected; when editing, only a match on another line
                ' counts, so saving a line unchanged keeps its own number.
                If Me.NumNotaCredito = dtNotaCredito.Rows(j).Item("Numero") AndAlso (Not modificarNotaCredito OrElse detFormaCobro.Rows(Me.lineaCobro).Item("LINEA") <> dtNotaCredito.Rows(j).Item("LINEA")) Then
                    TabControl1.SelectedTab = TabPage5
                    Mensaje("Ya ha ingresado este Número", Me.WinPopup1)
                    Me.aceptar = False
                    TextBox33.Focus()
                    Exit Sub
                End If
            Next
            LimpiarNotaCredito()
            Dim lineaIndice As Integer = Me.lineaCobro
            ' When a line changed to NC is being edited without an existing credit note, the add
            ' branch needs the LINEA value, so the index is swapped for it here and restored
            ' after.
            If modificarFormaCobro = True And modificarNotaCredito = False Then Me.lineaCobro = detFormaCobro.Rows(lineaIndice).Item("LINEA")
            MakeDatasetNotaCredito()
            Me.lineaCobro = lineaIndice
            MakeStyleNotaCredito()
            MostrarDataGridFormaPago()
        End If
    End Sub

    Private Sub EliminaNotaCredito()
        ' lineaCobro is a row index here; the credit note is matched on that line's LINEA value.
        Dim CodForma As Integer = detFormaCobro.Rows(Me.lineaCobro).Item("LINEA")
        Dim j As Int32
        For j = 0 To dtNotaCredito.Rows.Count - 1
            If dtNotaCredito.Rows(j).Item("Linea") = CodForma Then
                ' Delete removes a row that is still in the Added state right away, shifting later
                ' indexes, so the loop stops at the first match.
                dtNotaCredito.Rows(j).Delete()
                Exit For
            End If
        Next
    End Sub
    Private Sub SeleccionaNotaCredito()
        Dim drforma As DataRow = dtNotaCredito.Rows.Find(detFormaCobro.Rows(lineaCobro).Item("LINEA"))
        TextBox33.Text = drforma.Item("Numero")
    End Sub

    Private Sub CalcularVuelto()
        vuelto = importeIngresado - importeTotal
        ' diferencia is how much is still owed and is forced to 0 when there is change. Example:
        ' total 100, entered 120 gives vuelto 20 and diferencia 0; entered 80 gives vuelto -20 and
        ' diferencia 20.
        diferencia = importeTotal - importeIngresado
        TxtImporteIngresado.TextoSQL(importeIngresado)
        TxtMonedaVuelto.TextoSQL(vuelto)
        If vuelto >= 0 Then
            diferencia = 0
        End If
        Label74.Text = TxtImporteIngresado.Text
        Label73.Text = TxtMonedaVuelto.Text
        ' The Tag keeps the TxtMonedaBase value of the change, next to the formatted text.
        Label73.Tag = TxtMonedaVuelto.TxtMonedaBase
    End Sub

    Private Sub dgFormaPago_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgFormaPago.MouseUp
        Dim linea As Integer
        Dim importeAnterior As Decimal
        If modificar = 0 Then
            cmdAceptar.Focus()
            Exit Sub
        End If
        Try
            ' While a line is already being edited the selection stays on it; a new row can be
            ' picked only after that edit ends.
            If modificarFormaCobro = True Then
                dgFormaPago.Select(lineaCobro)
                Exit Try
            End If
            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            ' The previous line and amount are kept so the Catch block can restore them if loading
            ' the clicked row fails, for example when a click outside any row gives a row of -1.
            linea = lineaCobro
            importeAnterior = importeIngresado
            lineaCobro = hti.Row
            dgFormaPago.Select(hti.Row)
            modificarFormaCobro = True
            TextBox5.Tag = detFormaCobro.Rows(lineaCobro).Item("CODFORCOBRO")
            TextBox5.Text = detFormaCobro.Rows(lineaCobro).Item("NUMFORCOBRO")
            Label60.Text = sentFuncion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "CODFORCOBRO", TextBox5.Tag, EmpCodigo)
            TextBox24.Tag = detFormaCobro.Rows(lineaCobro).Item("CODMONEDA")
            TextBox24.Text = detFormaCobro.Rows(lineaCobro).Item("NUMMONEDA")
            Label55.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", TextBox24.Tag, EmpCodigo)
            TxtMoneda36.TextoSQL(CDec(detFormaCobro.Rows(lineaCobro).Item("COTIZACION1")))
            TxtMoneda34.TextoSQL(CDec(detFormaCobro.Rows(lineaCobro).Item("COTIZACION2")))
            TextBox1.Tag = detFormaCobro.Rows(lineaCobro).Item("NUMCAJA")
            TextBox1.Text = detFormaCobro.Rows(lineaCobro).Item("NUMEROCAJA")
            CodTipoCobro = TextBox5.Tag
            TipoCobro = TextBox5.Text.Trim
            NumCaja = TextBox1.Tag
            NumeroCaja = TextBox1.Text.Trim
            codmoneda = TextBox24.Tag
            Moneda = TextBox24.Text.Trim
            ' The module-level rate fields are loaded from the edit boxes because the conversion
            ' below reads cotizacion1.
            cotizacion1.TextoSQL(CDec(TxtMoneda36.Text))
            cotizacion2.TextoSQL(CDec(TxtMoneda34.Text))

            DecimalMonedaPago()

            TxtMoneda32.TextoSQL(CDec(detFormaCobro.Rows(lineaCobro).Item("IMPORTE")))
            TxtImporteFormaCobro.TextoSQL(CDec(TxtMoneda32.Text))
            ' Amounts in a currency with no decimals are rounded to whole units; otherwise
            ' CANDECIMALESIMPORTE decimals are kept.
            If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", NumMoneda, EmpCodigo) = 0 Then
                canDecimalesRedondeoFormaCobro = 0
            Else
                canDecimalesRedondeoFormaCobro = CANDECIMALESIMPORTE
            End If
            ' Takes off this line's amount converted as IMPORTE × cotizacion1 / TxtMonedaC1, so
            ' saving the line again adds it back once. Example: 10 at rate 40 over 1 takes 400 off
            ' importeIngresado.
            importeIngresado = importeIngresado - CType(Math.Round(CType(CType(TxtImporteFormaCobro.Text, Decimal) * CType(cotizacion1.Text, Decimal) / CType(TxtMonedaC1.Text, Decimal), Decimal), canDecimalesRedondeoFormaCobro), Decimal)
            CalcularVuelto()
            TxtImporteIngresado.TextoSQL(importeIngresado)

            ' The type code decides which detail to load and which edit flag to set, which later
            ' makes the detail routines update the row rather than add one.
            Select Case TextBox5.Text.Trim
                Case "CHE"
                    SeleccionaCheque()
                    Me.modificarCheque = True
                Case "TAR"
                    SeleccionaTarjeta()
                    Me.modificarTarjeta = True
                Case "NC"
                    SeleccionaNotaCredito()
                    Me.modificarNotaCredito = True
            End Select
            cmdEliminaFormaPago.Enabled = True
        Catch ex As Exception
            lineaCobro = linea
            importeIngresado = importeAnterior
            modificarFormaCobro = False
            CalcularVuelto()
        Finally
            TextBox5.Focus()
        End Try
    End Sub
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        MostrarDataGridFormaPago()
    End Sub


    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        ' Only a shortfall blocks acceptance; an amount above the total is allowed and shows as
        ' change.
        If (CDec(Label74.Text) < CDec(Label75.Text)) And modificar = 1 Then
            Mensaje("El Total de Forma de Cobro debe ser igual al Total de Factura", Me.WinPopup1)
            TextBox5.Focus()
        Else
            cmdSalirFormaCobro.Focus()
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Characters not in StringCadena are dropped by setting KeyAscii to 0, which marks the key
        ' as handled below.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox26.Focus()
            ' Pressing '*' opens the lookup form, set up through the shared CodigoBus,
            ' DescripcionBus, NumCodigoBus and NombretablaBus values for the ESTADOCHEQUE table.
            If KeyAscii = 42 Then
                Dim frmBuscar As New BuscarCodigo
                Dim funcionBuscar As New Funcion.Funcion
                CodigoBus = "CODESTADO"
                DescripcionBus = "DESESTADO"
                NumCodigoBus = "NUMESTADO"
                NombretablaBus = "ESTADOCHEQUE"
                frmBuscar.Text = "Estado"
                frmBuscar.ShowDialog()
                If frmBuscar.DialogResult = System.Windows.Forms.DialogResult.OK Then
                    Dim resultado As parametros = frmBuscar.ResultadoBusqueda
                    TextBox2.Tag = resultado.CodBuscar
                    TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMESTADO", "ESTADOCHEQUE", "CODESTADO", resultado.CodBuscar, EmpCodigo)
                    Label2.Text = sentFuncion.Descripcion_Tabla("DESESTADO", "ESTADOCHEQUE", "CODESTADO", resultado.CodBuscar, EmpCodigo)
                End If
                frmBuscar.Dispose()
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox27.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TextBox26.Focus()
        End If
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' Displays the text that descripcion_rango returns, then turns the typed number into its
        ' code in the Tag, or asks again when the box is empty.
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label2, "NUMESTADO", "ESTADOCHEQUE", "DESESTADO", EmpCodigo), Nothing)
        If TextBox2.Text <> "" Then
            TextBox2.Tag = sentFuncion.Descripcion_Tabla("CODESTADO", "ESTADOCHEQUE", "NUMESTADO", TextBox2.Text.Trim, EmpCodigo)
        Else
            Mensaje("Ingrese Estado.", Nothing)
            TextBox2.Focus()
        End If
    End Sub

    Private Sub SeleccionaTexto(ByRef textbox As TextBox)
        textbox.SelectionStart = 0
        textbox.SelectionLength = Len(textbox.Text)
        textbox.Focus()
    End Sub

    Private Sub cmdSalirFormaCobro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalirFormaCobro.Click
        ' Closing here returns OK without checking the balance; that check is done only in
        ' cmdAceptar_Click.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub


    Private Sub TextBox31_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TxtMoneda32_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
End Namespace
