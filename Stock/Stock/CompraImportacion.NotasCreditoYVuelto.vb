' Handles the card and credit-note details attached to payment lines on the import purchase form,
' and keeps the change and remaining difference up to date. Adding a card or note checks the
' inputs and rejects duplicates. It then writes a row into dtTarjeta or dtNotaCredito, restyles
' that grid and redraws the payment grid. Clicking a row of dgFormaPago switches the form into
' modify mode: the row is loaded into the inputs, its converted amount is taken out of
' importeIngresado, and the totals are recalculated. The handlers share lineaPago, the modificar*
' flags and the importeIngresado/importeTotal/vuelto/diferencia fields. Hiding Panel6 resets them
' back to add mode.
Imports Funcion
Imports System.Data.SqlClient
Imports vb = Microsoft.VisualBasic
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Namespace Stock
Partial Public Class CompraImportacion
    Inherits System.Windows.Forms.Form

#Region "Declaraciones Generales"

#End Region

#Region "Tarjeta"

    Private Sub AgregarTarjeta()

        ' Empty inputs switch to the card tab, clear aceptar and return before any field or table
        ' is touched.
        If Me.TextBox32.Text.Trim = "" Then
            Me.TabControl1.SelectedTab = Me.TabPage4
            Mensaje("Ingrese un Tipo de Tarjeta", Me.WinPopup1)
            aceptar = False
            Me.TextBox32.Focus()
            Exit Sub
        End If


        If Me.TextBox31.Text.Trim = "" Then
            Me.TabControl1.SelectedTab = Me.TabPage4
            Mensaje("Ingrese un Numero", Me.WinPopup1)
            aceptar = False
            Me.TextBox31.Focus()
            Exit Sub
        End If

        ' The card is copied into fields before LimpiarTarjeta clears the inputs. A duplicate
        ' means the same card type and the same number; in that case the method returns without
        ' adding anything.
        CodTarjeta = Me.TextBox32.Tag
        TipoTarjeta = Me.Label56.Text.Trim
        Tarjeta = Me.TextBox31.Text.Trim
        Dim cont As Integer
        For cont = 0 To Me.dtTarjeta.Rows.Count - 1
            If Me.CodTarjeta = dtTarjeta.Rows(cont)("CodTarjeta") Then
                If Me.Tarjeta = dtTarjeta.Rows(cont)("Numero") Then
                    Me.TabControl1.SelectedTab = Me.TabPage4
                    Mensaje("Ya ha ingresado esta Tarjeta", Me.WinPopup1)
                    Me.TextBox31.Focus()
                    Exit Sub
                End If
            End If
        Next

        LimpiarTarjeta()
        MakeDatasetTarjeta()
        MakeStyleTarjeta()
        MostrarDataGridFormaPago()

    End Sub

    Private Sub EliminaTarjeta()

        ' Payment lines are matched through the LIN value of the selected dgFormaPago row. Only
        ' the first matching detail row is deleted, and the loop stops at once so it never walks
        ' past a removed row.
        Dim Linea As Integer = Me.detFormaPago.Rows(Me.lineaPago)("LIN")

        Dim cont As Integer
        For cont = 0 To Me.dtTarjeta.Rows.Count - 1
            If Me.dtTarjeta.Rows(cont)("Linea") = Linea Then
                Me.dtTarjeta.Rows(cont).Delete()
                Exit For
            End If
        Next

    End Sub

    Private Sub SeleccionaTarjeta()

        Dim dr As DataRow
        ' The lookup uses the table's primary key. If no row has this LIN, dr is Nothing and the
        ' next line throws; dgFormaPago_MouseUp catches this and rolls back its changes.
        dr = Me.dtTarjeta.Rows.Find(Me.detFormaPago.Rows(Me.lineaPago)("LIN"))

        Me.TextBox32.Tag = dr("CodTarjeta")
        Me.TextBox32.Text = dr("TipoTarjeta")
        Me.Label68.Text = funcion.Descripcion_Tabla("DESTARJETA", "TIPOTARJETA", "CODTARJETA", Me.TextBox32.Tag, EmpCodigo)
        Me.TextBox31.Text = dr("Numero")

    End Sub

#End Region

#Region "NotaCredito"

    Private Sub CargarNotaCredito()

        ' Val returns 0 when TextBox1 is not numeric, so the query is made with 0.
        Dim dtNotaCred As DataTable = sentComprasImportacion.DsRecorrerNotaCredito(Val(TextBox1.Text))

        Me.dtNotaCredito.Rows.Clear()
        Try

            Dim cont As Integer
            For cont = 0 To dtNotaCred.Rows.Count - 1

                ' Each stored CODPAGO is placed in lineaPago so MakeDatasetNotaCredito can use it
                ' as the row's Linea. Each row is appended only while modificarNotaCredito is
                ' False. After the loop, lineaPago still holds the last loaded code.
                Me.lineaPago = dtNotaCred.Rows(cont)("CODPAGO")
                Me.NumNotaCredito = dtNotaCred.Rows(cont)("NUMNOTACREDITO")

                Me.MakeDatasetNotaCredito()

            Next

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' These run even after an error, so the grid always shows whatever rows were loaded
            ' before it.
            Me.MakeStyleNotaCredito()
            Me.MostrarDataGridFormaPago()
        End Try

    End Sub

    Private Sub MakeTableNotaCredito()

        'Se crean DataTable con sus atributos
        'Creacion de tabla
        Me.dtNotaCredito = New DataTable("dtNotaCredito")
        Me.dtNotaCredito.Clear()

        Dim columna(1) As DataColumn
        Dim codFormaPago As New DataColumn("Linea", GetType(Integer))
        Dim numero As New DataColumn("Numero", GetType(String))

        Me.dtNotaCredito.Columns.Add(codFormaPago)
        columna(0) = codFormaPago
        Me.dtNotaCredito.PrimaryKey = columna

        Me.dtNotaCredito.Columns.Add(numero)

    End Sub

    Private Sub MakeDatasetNotaCredito()
        ' In modify mode, the existing row whose Linea equals the selected payment line's LIN gets
        ' the new number. Otherwise a new row is appended.
        If Me.modificarNotaCredito = True Then

            Dim contCheque As Integer
            For contCheque = 0 To dtNotaCredito.Rows.Count - 1
                If Me.detFormaPago.Rows(Me.lineaPago)("LIN") = Me.dtNotaCredito.Rows(contCheque)("Linea") Then
                    Me.dtNotaCredito.Rows(contCheque)("Numero") = Me.NumNotaCredito
                    Exit For
                End If
            Next

        Else

            Dim fila As DataRow
            Dim contFilas As Integer
            ' The count is taken before Add, so contFilas - 1 is the index of the appended row.
            ' For example, with 2 rows contFilas is 3 and the new row sits at index 2.
            contFilas = Me.dtNotaCredito.Rows.Count + 1
            fila = Me.dtNotaCredito.NewRow()
            fila("Linea") = Me.lineaPago
            Me.dtNotaCredito.Rows.Add(fila)

            Me.dtNotaCredito.Rows(contFilas - 1)("Linea") = Me.lineaPago
            Me.dtNotaCredito.Rows(contFilas - 1)("Numero") = Me.NumNotaCredito

        End If

    End Sub

    Private Sub MakeStyleNotaCredito()
        'se crea una instancia de la clase TableStyle
        Dim myTableStyle As New DataGridTableStyle
        myTableStyle.MappingName = "dtNotaCredito"
        myTableStyle.AlternatingBackColor = Color.LightGray

        'se crean las columnas de DataGridTableStyle
        Dim Linea As New DataGridTextBoxColumn
        Linea.MappingName = "Linea"
        Linea.HeaderText = "Linea"
        ' Width 0 hides the key column but keeps it bound.
        Linea.Width = 0
        myTableStyle.GridColumnStyles.Add(Linea)

        Dim numero As New DataGridTextBoxColumn
        numero.MappingName = "Numero"
        numero.HeaderText = "Numero"
        numero.Width = 300

        myTableStyle.GridColumnStyles.Add(numero)

        'color de fila seleccionada
        myTableStyle.SelectionBackColor = Color.PaleGreen

        Me.dgNotaCredito.ReadOnly = True
        ' Clearing first lets this run on every add or load without stacking styles for the same
        ' MappingName.
        Me.dgNotaCredito.TableStyles.Clear()
        Me.dgNotaCredito.TableStyles.Add(myTableStyle)

    End Sub

    Private Sub AgregarNotaCredito()
        If Me.TextBox33.Text.Trim = "" Then
            Me.TabControl1.SelectedTab = Me.TabPage5
            Mensaje("Ingrese un Numero", Me.WinPopup1)
            aceptar = False
            Me.TextBox33.Focus()
            Exit Sub
        End If

        Me.NumNotaCredito = Me.TextBox33.Text
        Dim cont As Integer
        For cont = 0 To Me.dtNotaCredito.Rows.Count - 1
            ' A matching number counts as a duplicate unless it belongs to the row being edited.
            ' Re-saving a note under its own number is allowed, but using a number already held by
            ' another line is rejected.
            If Me.NumNotaCredito = dtNotaCredito.Rows(cont)("Numero") AndAlso Not (Me.modificarNotaCredito AndAlso Me.dtNotaCredito.Rows(cont)("Linea") = Me.detFormaPago.Rows(Me.lineaPago)("LIN")) Then
                Me.TabControl1.SelectedTab = Me.TabPage5
                Mensaje("Ya ha ingresado este Número", Me.WinPopup1)
                Me.TextBox33.Focus()
                Exit Sub
            End If
        Next

        LimpiarNotaCredito()
        MakeDatasetNotaCredito()
        MakeStyleNotaCredito()
        MostrarDataGridFormaPago()

    End Sub

    Private Sub EliminaNotaCredito()

        Dim Linea As Integer = Me.detFormaPago.Rows(Me.lineaPago)("LIN")

        Dim cont As Integer
        For cont = 0 To Me.dtNotaCredito.Rows.Count - 1
            If Me.dtNotaCredito.Rows(cont)("Linea") = Linea Then
                Me.dtNotaCredito.Rows(cont).Delete()
                Exit For
            End If
        Next

    End Sub

    Private Sub SeleccionaNotaCredito()

        Dim dr As DataRow
        ' Finding the row by LIN relies on Linea being the primary key. A missing row leaves dr as
        ' Nothing and the next line throws.
        dr = Me.dtNotaCredito.Rows.Find(Me.detFormaPago.Rows(Me.lineaPago)("LIN"))

        Me.TextBox33.Text = dr("Numero")

    End Sub

#End Region

#Region "Otros"

    Private Sub CalcularVuelto()

        ' With RadioButton1 checked, an overpayment counts as change. For example, total 100 and
        ' entered 120 give vuelto 20 and diferencia -20, which is then raised to 0. Otherwise
        ' there is no change, and diferencia is whatever is still owed.
        If Me.RadioButton1.Checked Then
            Me.vuelto = Me.importeIngresado - importeTotal
            Me.diferencia = importeTotal - Me.importeIngresado
        Else
            Me.vuelto = 0
            Me.diferencia = Me.importeTotal - Me.importeIngresado
        End If
        ' The change is displayed before the clamp below, which only affects diferencia.
        Me.TxtMoneda37.TextoSQL(vuelto)

        If Me.diferencia < 0 Then Me.diferencia = 0

    End Sub

#End Region

#Region "EventosGraficos"

    Private Sub dgFormaPago_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim senderGrid As DataGrid
        Dim ht As DataGrid.HitTestInfo
        Dim LineaActual As Integer
        Dim descuentoIngresado As Decimal = 0

        Try
            ' While a line is already being edited, a click just re-selects that line, so the user
            ' cannot switch rows mid-edit. Finally still focuses TextBox5.
            If Me.modificarFormaPago = True Then
                Me.dgFormaPago.Select(Me.lineaPago)
                Exit Try
            End If

            senderGrid = CType(sender, DataGrid)
            ht = senderGrid.HitTest(e.X, e.Y)
            ' The previous line is kept so the catch block can restore it. ht.Row is -1 for a
            ' click outside the rows, and Rows(-1) then throws into the catch.
            LineaActual = Me.lineaPago
            Me.lineaPago = ht.Row
            Me.dgFormaPago.Select(ht.Row)

            Me.modificarFormaPago = True

            Me.TextBox5.Tag = Me.detFormaPago.Rows(Me.lineaPago)("CODTIPOPAGO")
            Me.TextBox5.Text = Me.detFormaPago.Rows(Me.lineaPago)("NUMTIPOPAGO")
            Me.Label60.Text = funcion.Descripcion_Tabla("DESTIPOPAGO", "TIPOPAGO", "CODTIPOPAGO", Me.TextBox5.Tag, EmpCodigo)

            Me.TextBox24.Tag = Me.detFormaPago.Rows(Me.lineaPago)("CODMONEDA")
            Me.TextBox24.Text = Me.detFormaPago.Rows(Me.lineaPago)("NUMMONEDA")
            Me.Label55.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Me.TextBox24.Tag, EmpCodigo)

            Me.TxtMoneda36.TextoSQL(CDec(Me.detFormaPago.Rows(Me.lineaPago)("COTIZACION1")))
            Me.TxtMoneda34.TextoSQL(CDec(Me.detFormaPago.Rows(Me.lineaPago)("COTIZACION2")))

            Me.CodTipoPago = Me.TextBox5.Tag
            Me.TipoPago = Me.TextBox5.Text.Trim
            Me.codmoneda = Me.TextBox24.Tag
            Me.Moneda = Me.TextBox24.Text.Trim
            Me.cotizacion1.TextoSQL(CDec(Me.TxtMoneda36.Text))
            Me.cotizacion2.TextoSQL(CDec(Me.TxtMoneda34.Text))

            DecimalMonedaPago()
            Me.TxtMoneda32.TextoSQL(CDec(Me.detFormaPago.Rows(Me.lineaPago)("IMPORTE")))
            Me.importeFormaPago.TextoSQL(CDec(Me.TxtMoneda32.Text))


            ' Amounts are rounded to whole units when TextBox6's currency has 0 decimals, and
            ' otherwise to Principal.CANDECIMALESIMPORTE places.
            If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Me.TextBox6.Text.Trim, EmpCodigo) = 0 Then
                Me.canDecimalesRedondeoFormaPago = 0
            Else
                Me.canDecimalesRedondeoFormaPago = Principal.CANDECIMALESIMPORTE
            End If

            'Descuenta al importe ingresado la forma de pago seleccionada
            'para el nuevo calculo de vuelto y diferencia
            descuentoIngresado = Math.Round((CDec(Me.importeFormaPago.Text) * CDec(Me.cotizacion1.Text) / CDec(Me.TxtMoneda1.Text)), Me.canDecimalesRedondeoFormaPago)
            ' The line's amount is converted with cotizacion1 and TxtMoneda1 and taken out of the
            ' entered total while the line is edited. For example, importe 100, cotizacion1 7 and
            ' TxtMoneda1 1 remove 700.
            Me.importeIngresado -= descuentoIngresado

            CalcularVuelto()
            Me.TxtMoneda33.TextoSQL(Me.importeIngresado)

            ' The type code picks which detail table feeds the inputs. The matching modify flag is
            ' set only after its Selecciona call succeeds.
            Select Case Me.TextBox5.Text.Trim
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

            Me.cmdEliminaFormaPago.Enabled = True

        Catch ex As Exception
            ' The edit is rolled back: the line is restored, the subtracted amount is added back
            ' (0 if the failure came before it was computed) and the totals are recalculated.
            Me.lineaPago = LineaActual
            Me.importeIngresado += descuentoIngresado
            Me.modificarFormaPago = False
            CalcularVuelto()
        Finally
            Me.TextBox5.Focus()
        End Try

    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The payment grid is refreshed only while the payment panel is showing.
        If Not Me.Panel6.Visible Then
            Exit Sub
        End If

        MostrarDataGridFormaPago()
    End Sub


    Private Sub Panel6_VisibleChanged1(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not Panel6.Visible Then
            ' Hiding the panel clears every input and resets all four modify flags, so the next
            ' opening starts in add mode.
            limpiarFormaDePago()
            LimpiarCheque()
            LimpiarTarjeta()
            LimpiarNotaCredito()
            Me.modificarFormaPago = False
            Me.modificarCheque = False
            Me.modificarTarjeta = False
            Me.modificarNotaCredito = False
        Else
            Panel6.BringToFront()
            ' The popup is raised after the panel so messages stay on top. Setting SelectedIndex
            ' to 0 can fire TabControl1_SelectedIndexChanged, which redraws the grid.
            WinPopup1.BringToFront()
            Me.TabControl1.SelectedIndex = 0
            TextBox5.Focus()
        End If


    End Sub

    Private Sub TxtMoneda33_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Label74 mirrors the entered total written by dgFormaPago_MouseUp and shows "0" for
        ' non-numeric text.
        If IsNumeric(TxtMoneda33.Text) Then
            Label74.Text = TxtMoneda33.Text
        Else
            Label74.Text = "0"
        End If
    End Sub

    Private Sub TxtMoneda37_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Label73 mirrors the change that CalcularVuelto writes into TxtMoneda37.
        If IsNumeric(TxtMoneda37.Text) Then
            Label73.Text = TxtMoneda37.Text
        Else
            Label73.Text = "0"
        End If
    End Sub

    Private Sub TxtMoneda12_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If IsNumeric(TxtMoneda12.Text) Then
            ' Every change to the total updates importeTotal and recalculates the change and
            ' difference; non-numeric text counts as 0.
            Me.importeTotal = TxtMoneda12.Text
            Label75.Text = TxtMoneda12.Text
            CalcularVuelto()
        Else
            Me.importeTotal = 0
            Label75.Text = "0"
            CalcularVuelto()
        End If

    End Sub

    Private Sub FlatCheckBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The box is checked on focus only while TextBox1 is empty.
        If TextBox1.Text = "" Then FlatCheckBox1.Checked = True
    End Sub

    Private Sub TxtMoneda11_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        ' This runs only while TextBox1 is empty. TxtMoneda11 is added onto TxtMoneda12, for
        ' example 1000 + 50 = 1050. Writing TxtMoneda12 fires its TextChanged handler, which
        ' updates importeTotal and the change.
        If Me.TextBox1.Text.Trim = "" Then
            If IsNumeric(TxtMoneda11.Text) Then
                Dim total As Decimal = CDec(TxtMoneda12.Text) + CDec(TxtMoneda11.Text)
                TxtMoneda12.Text = total
                TxtMoneda12.TextoSQL(TxtMoneda12.Text)
            End If
        End If
    End Sub
#End Region

End Class
End Namespace
