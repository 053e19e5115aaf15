' Manages the cheque, deposit, card and credit-note entry fields of the receipt-cancellation form,
' and recalculates the receipt balance. MakeTablaDepositos builds the detDeposito table and
' MakeDatasetDepositos puts it in the shared myDataSet, so they must run in that order. Agregarche
' does the same for detCheque, then styles and binds DgCheque. verificaformapago shows or clears
' the entry fields for the payment-type code in TextBox51; the KeyPress and Validated handlers
' then move focus, look up bank and card codes, and reject duplicate cheques. The cheque and
' deposit entries share TextBox7, 8, 11, 13 and 14, and the flag EstadoFP decides whether shown
' values are kept or cleared.
Option Explicit On
Imports JalreNix
Imports System.Threading.Thread
Imports System.Globalization.CultureInfo
Namespace Stock
Partial Public Class CobroClienteAnular : Inherits System.Windows.Forms.Form

#Region " INICIO PROGRAMA"

#Region "Procedimiento Para crear tabla del cheque"
    ''' <summary>
    ''' Builds the grid style for the cheque table, so DgCheque shows only these seven columns in
    ''' this order; a column such as CodBanco, which CargarLineaChe reads, stays hidden. Widths are
    ''' in pixels.
    ''' </summary>
    Private Sub MakeStyleCheque()
        Dim MiGri As New DataGridTableStyle()
        MiGri.MappingName = "detcheque"
        MiGri.AlternatingBackColor = System.Drawing.Color.LightGray
        Dim CS As DataGridTextBoxColumn
        CS = New DataGridTextBoxColumn()
        CS.MappingName = "Lin"
        CS.Width = 20
        MiGri.GridColumnStyles.Add(CS)
        CS = New DataGridTextBoxColumn()
        CS.MappingName = "NumBanco"
        CS.Width = 60
        MiGri.GridColumnStyles.Add(CS)
        CS = New DataGridTextBoxColumn()
        CS.MappingName = "DesBanco"
        CS.Width = 90
        MiGri.GridColumnStyles.Add(CS)
        CS = New DataGridTextBoxColumn()
        CS.MappingName = "NumeroCheque"
        CS.Width = 90
        MiGri.GridColumnStyles.Add(CS)
        CS = New DataGridTextBoxColumn()
        CS.MappingName = "Importe"
        CS.Width = 90
        MiGri.GridColumnStyles.Add(CS)
        CS = New DataGridTextBoxColumn()
        CS.MappingName = "Vencimiento"
        CS.Width = 60
        MiGri.GridColumnStyles.Add(CS)
        CS = New DataGridTextBoxColumn()
        CS.MappingName = "Librador"
        CS.Width = 200
        MiGri.GridColumnStyles.Add(CS)
        MiGri.SelectionBackColor = Color.PaleGreen
        ' The style collection is cleared before the add, so each call through Agregarche replaces
        ' the style rather than adding a second one with the same mapping name.
        DgCheque.ReadOnly = True
        DgCheque.TableStyles.Clear()
        DgCheque.TableStyles.Add(MiGri)
    End Sub
#End Region

#Region "Procedimiento Para crear tabla de depositos"
    ''' <summary>
    ''' Replaces the detDeposito field with a new, empty table on every call, so any rows in the
    ''' previous table are no longer reachable through the field.
    ''' </summary>
    Private Sub MakeTablaDepositos()
        Dim Columna As DataColumn
        ' Crear una nueva instancia de la tabla.
        detDeposito = New DataTable("detDeposito")
        ' Definir una columna de la tabla.
        Columna = New DataColumn("Lin", GetType(System.Int64))
        Dim NumBanco As DataColumn = New DataColumn("NumBanco", GetType(System.String))
        Dim DesBanco As DataColumn = New DataColumn("DesBanco", GetType(System.String))
        Dim CodBanco As DataColumn = New DataColumn("CodBanco", GetType(System.Int64))
        Dim CtaBancaria As DataColumn = New DataColumn("CtaBancaria", GetType(System.String))
        Dim NumeroDeposito As DataColumn = New DataColumn("NumeroDeposito", GetType(System.String))
        Dim CodMoneda As DataColumn = New DataColumn("CodMoneda", GetType(System.Int64))
        Dim Moneda As DataColumn = New DataColumn("Moneda", GetType(System.String))
        Dim Importe As DataColumn = New DataColumn("Importe", GetType(System.Decimal))
        Dim ImpRecibo As DataColumn = New DataColumn("ImpRecibo", GetType(System.Decimal))
        Dim Cotizacion1 As DataColumn = New DataColumn("Cotizacion1", GetType(System.Decimal))
        Dim Cotizacion2 As DataColumn = New DataColumn("Cotizacion2", GetType(System.Decimal))
        Dim CantidadDecimales As DataColumn = New DataColumn("CantidadDecimales", GetType(System.Int64))
        Dim Emision As DataColumn = New DataColumn("Emision", GetType(System.String))
        Dim Responsable As DataColumn = New DataColumn("Responsable", GetType(System.String))
        Dim LineaFP As DataColumn = New DataColumn("LineaFP", GetType(System.Int64))
        Dim CodTipoFP As DataColumn = New DataColumn("CodTipoFP", GetType(System.Int64))
        Dim CodCredito As DataColumn = New DataColumn("CodCredito", GetType(System.Int64))

        ' Agregar las columnas a la tabla.
        detDeposito.Columns.Add(Columna)
        ' The columns are added in a different order from their declarations (CodTipoFP comes
        ' second), so positional access to a row follows this Add order.
        detDeposito.Columns.Add(CodTipoFP)
        detDeposito.Columns.Add(NumBanco)
        detDeposito.Columns.Add(DesBanco)
        detDeposito.Columns.Add(NumeroDeposito)
        detDeposito.Columns.Add(CodBanco)
        detDeposito.Columns.Add(CtaBancaria)
        detDeposito.Columns.Add(CodMoneda)
        detDeposito.Columns.Add(Moneda)
        detDeposito.Columns.Add(Importe)
        detDeposito.Columns.Add(ImpRecibo)
        detDeposito.Columns.Add(Cotizacion1)
        detDeposito.Columns.Add(Cotizacion2)
        detDeposito.Columns.Add(CantidadDecimales)
        detDeposito.Columns.Add(Emision)
        detDeposito.Columns.Add(Responsable)
        detDeposito.Columns.Add(LineaFP)
        detDeposito.Columns.Add(CodCredito)
    End Sub
#End Region

#Region "Procedimiento para agregar la tabla cheque al dataset"
    ''' <summary>
    ''' A table is added only if the dataset has no table of that name yet, because a second Add
    ''' under the same name would throw. Repeated calls from Agregarche therefore leave the first
    ''' detCheque in place.
    ''' </summary>
    Private Sub MakeDatasetCheque()
        Dim EstadoDet1 As Boolean
        EstadoDet1 = myDataSet.Tables.Contains("detCheque") = False
        If EstadoDet1 = True Then
            myDataSet.Tables.Add(detCheque)
        End If
    End Sub
#End Region

#Region "Procedimiento para agregar la tabla de depositos al dataset"
    ''' <summary>
    ''' Same guard as MakeDatasetCheque; MakeTablaDepositos must have run first, or detDeposito is
    ''' Nothing when it is added.
    ''' </summary>
    Private Sub MakeDatasetDepositos()
        Dim EstadoDet1 As Boolean
        EstadoDet1 = myDataSet.Tables.Contains("detDeposito") = False
        If EstadoDet1 = True Then
            myDataSet.Tables.Add(detDeposito)
        End If
    End Sub
#End Region

#Region " PROCEDIMIENTO PARA ACEPTAR EL CHEQUE"
    ''' <summary>
    ''' Rebinds the cheque grid, then returns focus to the bank field so the next cheque can be
    ''' typed in.
    ''' </summary>
    Private Sub AceptaChe()
        Agregarche()
        TextBox7.Focus()
    End Sub
#End Region

#Region " PROCEDIMIENTO PARA AGREGAR EL CHEQUE"
    ''' <summary>
    ''' The table must be in myDataSet before DataSource is set; otherwise Tables("detCheque")
    ''' returns Nothing and the grid shows nothing.
    ''' </summary>
    Public Sub Agregarche()
        MakeDatasetCheque()
        MakeStyleCheque()
        DgCheque.DataSource = myDataSet.tables("detCheque")
    End Sub
#End Region

#Region "Agregar una linea Nueva en el dg cheque"
    ''' <summary>
    ''' Clears only the entry fields and leaves the rows already in detCheque unchanged.
    ''' </summary>
    Public Sub AgregarNuevaChe()

        LimpiarChe()
        TextBox7.Focus()
    End Sub
#End Region

#Region " Procedimiento Para limpiar  cheques "
    ''' <summary>
    ''' Clears and shows the cheque fields. Unlike limpiarDEP, it leaves TextBox7.Tag and credito as
    ''' they were and does not touch TextBox31 or TxtMoneda4.
    ''' </summary>
    Private Sub limpiarChe()
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox11.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""
        TextBox7.Visible = True
        TextBox8.Visible = True
        TextBox11.Visible = True
        TextBox13.Visible = True
        TextBox14.Visible = True
        Label60.Visible = True
        Label61.Visible = True
        Label63.Visible = True
        Label64.Visible = True
        TextBox7.Focus()

    End Sub
#End Region

#Region "PROCEDIMIENTO PARA MOSTRAR UNA LINEA DEL Cheque"
    ''' <summary>
    ''' LineaChe is 1-based, so LineaChe = 3 loads row index 2; a value of 0 or one above the row
    ''' count throws. A DBNull in any of these columns fails the conversion to the Text property.
    ''' </summary>
    Public Sub CargarLineaChe()

        TextBox7.Text = detCheque.Rows(LineaChe - 1).Item("NumBanco")
        TextBox7.Tag = detCheque.Rows(LineaChe - 1).Item("CodBanco")
        TextBox8.Text = detCheque.Rows(LineaChe - 1).Item("DesBanco")
        TextBox11.Text = detCheque.Rows(LineaChe - 1).Item("NumeroCheque")
        TextBox13.Text = detCheque.Rows(LineaChe - 1).Item("Vencimiento")
        TextBox14.Text = detCheque.Rows(LineaChe - 1).Item("Librador")
        TextBox7.Focus()
        ' Sets EstadoChe to 2 only after all fields are filled from the row.
        EstadoChe = 2
    End Sub
#End Region

#Region " Procedimiento Para limpiar  Depositos "
    ''' <summary>
    ''' Resets the bank code in Tag to 0 and credito to 0, and re-enables TxtMoneda4, which the DEP
    ''' branch of verificaformapago disables when EstadoFP is 2.
    ''' </summary>
    Private Sub limpiarDEP()
        TextBox7.Text = ""
        TextBox7.Tag = 0
        TextBox8.Text = ""
        TextBox11.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""
        TextBox31.Text = ""
        TextBox7.Visible = True
        TextBox8.Visible = True
        TextBox11.Visible = True
        TextBox13.Visible = True
        TextBox14.Visible = True
        TextBox31.Visible = True
        Label60.Visible = True
        Label33.Visible = True
        Label21.Visible = True
        Label31.Visible = True
        Label32.Visible = True
        TxtMoneda4.Enabled = True
        credito = 0
        TextBox7.Focus()

    End Sub
#End Region

#Region "Proc. Para Verificar las formas de Pago"
    ''' <summary>
    ''' Routes on the trimmed payment-type code, accepting both text and numeric codes: CHE or 2 for
    ''' cheque, TAR or 4 for card, NC or 3 for credit note, EFE or 1 for cash. DEP has no numeric
    ''' alias. When EstadoFP is 2, the fields are only made visible and keep their values; in every
    ''' other case they are cleared first.
    ''' </summary>
    Private Sub verificaformapago()
        Select Case TextBox51.Text.Trim
            Case "CHE"
                If EstadoFP = 2 Then
                    TextBox7.Visible = True
                    TextBox8.Visible = True
                    TextBox11.Visible = True
                    TextBox13.Visible = True
                    TextBox14.Visible = True
                    Label60.Visible = True
                    Label61.Visible = True
                    Label63.Visible = True
                    Label64.Visible = True
                    TextBox7.Focus()
                Else
                    limpiarChe()
                    TextBox7.Focus()
                    ' New cheques default the due date to today in the current culture's short
                    ' format, which TextBox13_Validated later accepts through IsDate, and default
                    ' the drawer to the text shown in Label10.
                    TextBox13.Text = Now.ToShortDateString
                    TextBox14.Text = Label10.Text
                End If
            Case "TAR"
                If EstadoFP = 2 Then
                    TextBox15.Visible = True
                    TextBox16.Visible = True
                    TextBox22.Visible = True
                    Label17.Visible = True
                    Label18.Visible = True
                    Label17.Text = "Tarjeta"
                    Label18.Text = "Número Tarjeta"
                    TextBox15.Focus()
                Else
                    limpiarTarjeta()
                    TextBox15.Focus()
                End If
            Case "NC"
                If EstadoFP = 2 Then
                    TextBox26.Visible = True
                    TextBox27.Visible = True
                    TextBox28.Visible = True
                    Label17.Visible = True
                    Label18.Visible = True
                    Label17.Text = "Comprobante"
                    Label18.Text = " Número"
                    TextBox26.Focus()
                Else
                    limpiarNC()
                    TextBox26.Focus()
                End If
            ' Cash needs no extra fields, so focus goes straight to the save button.
            Case "EFE"
                'ES EFECTIVO
                cmdGrabar2.Focus()


            Case "DEP"
                If EstadoFP = 2 Then
                    TextBox7.Visible = True
                    TextBox8.Visible = True
                    TextBox11.Visible = True
                    TextBox13.Visible = True
                    TextBox14.Visible = True
                    TextBox31.Visible = True
                    ' When EstadoFP is 2, the deposit's amount field TxtMoneda4 is locked;
                    ' limpiarDEP unlocks it again.
                    TxtMoneda4.Enabled = False
                    Label60.Visible = True
                    Label33.Visible = True
                    Label21.Visible = True
                    Label31.Visible = True
                    Label32.Visible = True
                    TextBox7.Focus()
                Else
                    limpiarDEP()
                    TextBox7.Focus()
                    TextBox13.Text = Now.ToShortDateString
                    TextBox14.Text = Label10.Text
                End If
            Case "2"
                If EstadoFP = 2 Then
                    TextBox7.Visible = True
                    TextBox8.Visible = True
                    TextBox11.Visible = True
                    TextBox13.Visible = True
                    TextBox14.Visible = True
                    Label60.Visible = True
                    Label61.Visible = True
                    Label63.Visible = True
                    Label64.Visible = True
                    TextBox7.Focus()
                Else
                    limpiarChe()
                    TextBox7.Focus()
                    TextBox13.Text = Now.ToShortDateString
                    TextBox14.Text = Label10.Text
                End If

            Case "4"
                If EstadoFP = 2 Then
                    TextBox15.Visible = True
                    TextBox16.Visible = True
                    TextBox22.Visible = True
                    Label17.Visible = True
                    Label18.Visible = True
                    Label17.Text = "Tarjeta"
                    Label18.Text = "Número Tarjeta"
                    TextBox15.Focus()
                Else
                    limpiarTarjeta()
                    TextBox15.Focus()
                End If
            Case "3"
                If EstadoFP = 2 Then
                    TextBox26.Visible = True
                    TextBox27.Visible = True
                    TextBox28.Visible = True
                    Label17.Visible = True
                    Label18.Visible = True
                    Label17.Text = "Comprobante"
                    Label18.Text = "Número"
                    TextBox26.Focus()
                Else
                    limpiarNC()
                    TextBox26.Focus()
                End If
            Case "1"
                'ES EFECTIVO
                cmdGrabar2.Focus()
            ' Any other code, including an empty one, gets only the free-text observation field.
            Case Else
                If EstadoFP = 2 Then
                    TextBox29.Visible = True
                    Label17.Visible = True
                    Label17.Text = "Observación"
                    TextBox29.Focus()
                Else
                    TextBox29.Text = ""
                    TextBox29.Visible = True
                    Label17.Text = "Observación"
                    Label17.Visible = True
                    TextBox29.Focus()

                End If

        End Select


    End Sub

#End Region

#Region "Events of Objects"

    ''' <summary>
    ''' On Enter, only the exact untrimmed text "CHE" goes to the cheque number field. Every other
    ''' code, including the numeric cheque code "2", goes to TextBox31, which is used by deposits.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            If TextBox51.Text = "CHE" Then
                TextBox11.Focus()
            Else
                TextBox31.Focus()
            End If
        End If
        ' '*' (ASCII 42) opens the bank search. The chosen key comes back in Campo_clave_tablas
        ' and is used to reload the bank row, and TextBox7 is rebound to that row's NUMCODIGO
        ' column. Old bindings are cleared first, because a second Text binding on the same
        ' control would throw. Handled keeps the '*' out of the text.
        If KeyAscii = 42 Then
            Dim Tb As DataSet = New DataSet
            MdBuscador.Buscar_Tabla("BANCO", "DESBANCO", "CODBANCO", _
                "NUMBANCO", "", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            TextBox7.DataBindings.Clear()
            Tb.Dispose()
            Tb.Clear()
            Tb = sentFuncion.DsRecorrerTabla("NUMBANCO", "BANCO", "CODBANCO", _
               Val(Campo_clave_tablas), EmpCodigo)
            TextBox7.DataBindings.Add(New Binding("Text", Tb, "Table.NUMCODIGO"))
            TextBox7.Text = TextBox7.Text.Trim
            e.Handled = True
        End If
        ' A null character is swallowed here, as in the other KeyPress handlers in this file.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Uppercases the bank number and resolves it to its internal code, stored in Tag; a result of
    ''' 0 means not found. The duplicate-cheque checks in TextBox13_Validated read this Tag. Empty
    ''' text leaves Tag unchanged and the description blank.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Dim descripcion As String, codigo As Long
        TextBox7.Text = TextBox7.Text.ToUpper
        TextBox8.Text = ""
        If TextBox7.Text.Length > 0 Then
            codigo = sentFuncion.Validar_Tabla("CODBANCO", "BANCO", "NUMBANCO", TextBox7.Text, EmpCodigo)
            TextBox7.Tag = codigo

            If codigo = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox7.Focus()
            Else
                descripcion = sentFuncion.Descripcion_Tabla("DESBANCO", "BANCO", "NUMBANCO", TextBox7.Text, EmpCodigo)
                TextBox8.Text = descripcion
            End If
        End If

    End Sub
    Private Sub TextBox11_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox13.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox13_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox14.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Checks the due date first. Empty text is allowed, but non-empty text that IsDate rejects
    ''' returns focus and stops, so no duplicate lookup runs on a bad date.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Dim Creid As String
        Dim Creid2 As String
        If TextBox13.Text.Trim <> "" Then
            If IsDate(TextBox13.Text) = False Then
                Mensaje("No ha ingresado una fecha correcta")
                TextBox13.Focus()
                Exit Sub
            End If
        End If
        ' The duplicate checks run only while the save button is enabled and a cheque number has
        ' been entered.
        If Me.cmdGrabar.Enabled = True Then
            If TextBox11.Text.Trim <> "" Then
                'Verifica que no halla ingresado 2 veces un mismo cheque
                Creid = funcion.Validar_Tabla("CODBANCO", "CHEQUERECIBIDO", "CODCREDITO IS NULL AND RTRIM(NUMCHEQUE) = '" & TextBox11.Text.Trim.Replace("'", "''") & "' AND CODMONEDA = " & Val(TextBox50.Tag) & " " & _
                " AND  FECHAVCTO <= CAST('" & TextBox13.Text.Trim.Replace("'", "''") & "' AS DATETIME)" & _
                " AND CODBANCO", Val(TextBox7.Tag), EmpCodigo)

                ' Runs the same search against the cash-box cheque table.
                Creid2 = funcion.Validar_Tabla("CODBANCO", "CAJACHEQUESRECIBIDOS", "CODCREDITO IS NULL AND RTRIM(NUMCHEQUE) = '" & TextBox11.Text.Trim.Replace("'", "''") & "' AND CODMONEDA = " & Val(TextBox50.Tag) & "" & _
                                "AND FECHAVCTO <= CAST('" & TextBox13.Text.Trim.Replace("'", "''") & "' AS DATETIME) " & _
                                " AND CODBANCO", Val(TextBox7.Tag), EmpCodigo)

                ' The number is accepted only if both lookups return a value whose Val is 0. A hit
                ' in either table clears the number and returns focus to it.
                If Val(Creid) = 0 And Val(Creid2) = 0 Then
                    'Se graba la linea
                Else
                    Mensaje("Cheque ya existe! Verifique!")
                    TextBox11.Text = ""
                    TextBox11.Focus()
                    Exit Sub
                End If

                If TextBox11.Text.Trim <> "" Then
                    ' A third check against received cheques uses CODCOBRANZA IS NULL instead of
                    ' CODCREDITO IS NULL, so a cheque with no collection code is also rejected.
                    Creid = funcion.Validar_Tabla("CODBANCO", "CHEQUERECIBIDO", "CODCOBRANZA IS NULL AND RTRIM(NUMCHEQUE) = '" & TextBox11.Text.Trim.Replace("'", "''") & "' AND CODMONEDA = " & Val(TextBox50.Tag) & "" & _
                                "AND FECHAVCTO <= CAST('" & TextBox13.Text.Trim.Replace("'", "''") & "' AS DATETIME)" & _
                                " AND CODBANCO", Val(TextBox7.Tag), EmpCodigo)
                    If Val(Creid) <> 0 Then
                        Mensaje("Cheque ya existe! Verifique!")
                        TextBox11.Text = ""
                        TextBox11.Focus()
                        Exit Sub
                    Else
                        'Se graba la linea
                        Exit Sub
                    End If
                    'Verifica que el cheque no se halla cobrado
                End If
            Else
                'No se hace ninguna verificacion de cheques 
                Exit Sub
            End If
        Else
            ' Every path in this handler ends in Exit Sub or a message; no row is written here.
            Exit Sub
        End If
    End Sub
    Private Sub TextBox14_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Enter on the drawer field cycles back to the bank field rather than moving forward.
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        ' Leaving the drawer field always moves focus to the save button, even after a Tab.
        cmdGrabar2.Focus()
    End Sub

#Region " Procedimiento Para limpiar Tarjeta "
    ''' <summary>
    ''' Clears and shows the card fields and resets the labels they share with the credit-note
    ''' entry. TextBox15.Tag is not reset here; TextBox15_Validated overwrites it.
    ''' </summary>
    Private Sub limpiarTarjeta()
        TextBox15.Text = ""
        TextBox16.Text = ""
        TextBox22.Text = ""
        TextBox15.Visible = True
        TextBox16.Visible = True
        TextBox22.Visible = True
        Label17.Visible = True
        Label18.Visible = True
        Label17.Text = "Tarjeta"
        Label18.Text = "Número Tarjeta"
        TextBox15.Focus()
    End Sub
#End Region
    Private Sub TextBox15_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox16.Focus()
        End If
        ' The card search returns the card number in Campo_numero_tablas, unlike the bank search,
        ' which returns a key and rebinds. TextBox15_Validated then turns that number into the
        ' code.
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("TIPOTARJETA", "DESTARJETA", "CODTARJETA", _
                "NUMTIPOTARJE", "Buscar Tarjeta", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            TextBox15.Text = Campo_numero_tablas
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same lookup pattern as the bank field: uppercase, code into Tag (0 means not found),
    ''' description into TextBox22.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        Dim descripcion As String, codigo As Long

        TextBox15.Text = TextBox15.Text.ToUpper
        TextBox22.Text = ""
        If TextBox15.Text.Length > 0 Then
            codigo = sentFuncion.Validar_Tabla("CODTARJETA", "TIPOTARJETA", "NUMTIPOTARJE", TextBox15.Text, EmpCodigo)
            TextBox15.Tag = codigo

            If codigo = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox15.Focus()
            Else
                descripcion = sentFuncion.Descripcion_Tabla("DESTARJETA", "TIPOTARJETA", "NUMTIPOTARJE", TextBox15.Text, EmpCodigo)
                TextBox22.Text = descripcion
            End If
        End If
    End Sub
    Private Sub TextBox16_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Enter on the card number goes straight to the save button.
        If KeyAscii = 13 Then
            cmdGrabar2.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' After the exchange rate in TxtMoneda5 changes, the proposed amount is recalculated.
    ''' </summary>
    Private Sub TxtMoneda5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.Validated
        'AL SALIR DE CAMBIO SE ACTUALIZA EL SALDO DEL RECIBO 
        SaldoRecibo()
    End Sub

#Region " Procedimiento para ACTUALIZAR EL SALDO DEL RECIBO"
    ''' <summary>
    ''' Does nothing when TextBox50 is empty or EstadoFP is 2. Otherwise it converts the invoice
    ''' total to receipt currency, subtracts each detFormaCobro row (Importe times Cotizacion1,
    ''' rounded), and divides by TxtMoneda5 to get the amount still owed, which goes in TxtMoneda4.
    ''' Example: 1000 × rate 1 with one row of 200 × 1 leaves 800; at TxtMoneda5 = 5 with 2
    ''' decimals, TxtMoneda4 becomes 160.00.
    ''' </summary>
    Private Sub SaldoRecibo()
        Dim ImporteADescontar As Decimal
        Dim Resultado As Decimal
        Dim Cantidaddecimal As Integer
        Dim TotalFacturas As Decimal
        If TextBox50.Text.Length > 0 Then
            If EstadoFP <> 2 Then
                If TxtMoneda1.Text.Length = 0 Then
                    ' An empty invoice total is treated as 0 so the implicit string-to-number
                    ' conversions below do not fail. TxtMoneda25 and TxtMoneda5 get no such
                    ' default; an empty value fails conversion, and a TxtMoneda5 of 0 throws on
                    ' the decimal division.
                    TxtMoneda1.Text = 0
                End If
                ImporteADescontar = 0
                Resultado = 0
                Cantidaddecimal = DecimalMoneda(TextBox50.Tag)

                ' Rounds to the receipt's decimals (cantdecimalRecibo), while TxtMoneda4 below
                ' uses the decimals of the currency in TextBox50.Tag.
                ImporteADescontar = Math.Round((TxtMoneda1.Text * TxtMoneda25.Text), cantdecimalRecibo)


                Dim importe As Decimal
                importe = 0
                If detFormaCobro.Rows.Count > 0 Then
                    Dim Reg As Integer
                    For Reg = 0 To detFormaCobro.Rows.Count - 1
                        importe = 0
                        importe = detFormaCobro.Rows(Reg).Item("Importe")
                        importe = importe * detFormaCobro.Rows(Reg).Item("Cotizacion1")

                        importe = Math.Round(importe, cantdecimalRecibo)
                        ImporteADescontar = ImporteADescontar - importe

                    Next

                End If
                TotalFacturas = TxtMoneda1.Text
                Resultado = Math.Round((ImporteADescontar / TxtMoneda25.Text), cantdecimalRecibo)
                TxtMoneda4.Text = Math.Round((ImporteADescontar / TxtMoneda5.Text), Cantidaddecimal)
                ' When nothing was deducted, Resultado equals the invoice total and that total is
                ' kept. Otherwise TotalFacturas becomes the invoice total minus TxtMoneda4; in the
                ' example, 1000 − 160 = 840.
                If TotalFacturas = Resultado Then
                Else
                    TotalFacturas = TxtMoneda1.Text - TxtMoneda4.Text
                End If
                ' A negative figure, for example when TxtMoneda4 exceeds the invoice total, sets
                ' the proposed amount to 0.
                If TotalFacturas < 0 Then
                    TxtMoneda4.Text = 0
                End If
                TxtMoneda4.TextoText(TxtMoneda4.Text)
            End If
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Shows only the payment-type panel; the cheque and debit panels are hidden.
    ''' </summary>
    Private Sub cmdFormaCobro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFormaCobro.Click
        PanelFP.Visible = True
        Panelcheque.Visible = False
        PanelDebitos.Visible = False
    End Sub

    ''' <summary>
    ''' While saving is enabled, a TextBox12 value of "0" is treated as an advance receipt. The
    ''' debit panel stays closed and focus goes back to the payment type. Otherwise the invoice
    ''' totals are recalculated before the debit panel is shown on top.
    ''' </summary>
    Private Sub cmdDebitos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDebitos.Click
        'VERIFICA SI EL USUARIO INGRESA AQUI POR ABRIR EL RECIBO
        'EN VEZ DE APRETAR NUEVO
        If TextBox12.Text = "0" And Me.cmdGrabar.Enabled = True Then
            Mensaje("Usted esta Ingresando un Recibo Anticipado")
            TextBox51.Focus()
        Else

            TotalFacturas()
            PanelFP.Visible = False
            Panelcheque.Visible = False
            PanelDebitos.Visible = True
            PanelDebitos.BringToFront()
            TextBox17.Focus()
        End If
    End Sub

#Region " Procedimiento Para limpiar Nota de Credito "
    ''' <summary>
    ''' Unlike limpiarTarjeta, this also resets the document code in TextBox26.Tag to 0. The two
    ''' share Label17 and Label18, so their captions are set back to the credit-note wording.
    ''' </summary>
    Private Sub limpiarNC()
        Label17.Text = "Comprobante"
        Label18.Text = "Número"
        Label17.Visible = True
        Label18.Visible = True
        TextBox26.Visible = True
        TextBox27.Visible = True
        TextBox28.Visible = True
        TextBox26.Text = ""
        TextBox26.Tag = 0
        TextBox27.Text = ""
        TextBox28.Text = ""
        TextBox26.Focus()
    End Sub
#End Region

#End Region

#End Region

End Class
End Namespace
