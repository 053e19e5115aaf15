' Keyboard and validation handlers for the sale form's payment-method panel, plus a few discount
' and voucher fields. A payment line is entered as a type code (TextBox23), a currency (TextBox24)
' and amount fields. Pressing Enter in TxtMoneda28 sends the user, according to the type code, to
' the cheque, card or credit-note tab, each with its own Enter chain. Lookup fields share one
' pattern: '*' opens a BuscarCodigo search set up through CodigoBus, DescripcionBus, NumCodigoBus
' and NombretablaBus, and the pick is stored as internal code in Tag, visible number in Text and
' description in a label. Validated handlers check codes, dates and duplicates against the
' database through sentFuncion, and the discount handlers rewrite rows of detVentasPunto and call
' MakeTotales.
Imports MetroFramework
Imports Funcion.Funcion
Imports System.Xml.Serialization
Imports System.Drawing.Printing

Imports System.Xml.Schema
Imports System.Security.Permissions
Imports System.Security.Cryptography.Xml
Imports System.Security.Cryptography
Imports APIShopping.Funciones

Namespace stock
Partial Public Class VentasPunto
    Inherits System.Windows.Forms.Form

    'Algoritmo perteneciente a la Forma de Cobro
#Region "FORMA DE COBRO"

    ''' <summary>
    ''' Checks a cheque number against cheques already received for the same bank, only while
    ''' cmdSalirFormaCobro is enabled and both the bank number and the cheque number are filled.
    ''' </summary>
    Private Sub TextBox27_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox27.Validated
        If Me.cmdSalirFormaCobro.Enabled = True Then
            If Me.TextBox30.Text.Length <> 0 And Me.TextBox27.Text.Length <> 0 Then
                ' Re-derives the bank's internal code from the number in TextBox30, so the check
                ' works even when the number was typed instead of picked with '*'; that Tag is
                ' spliced into the where-clause below.
                TextBox30.Tag = sentFuncion.Descripcion_Tabla("CODBANCO", "BANCO", "NUMBANCO", Me.TextBox30.Text, Empcodigo)
                ' True means a row with this bank code and cheque number already exists; the
                ' message names the bank from Label55 and focus returns to the cheque number, but
                ' the text is kept for the user to change.
                If (sentFuncion.Validar_Tabla_cod_string("NUMCHEQUE", "CAJACHEQUESRECIBIDOS", "CODBANCO = " & Me.TextBox30.Tag & " AND NUMCHEQUE", Me.TextBox27.Text.Trim, Empcodigo) = True) Then
                    Mensaje("Este Cheque ya existe en el Banco " & Me.Label55.Text.Trim)
                    Me.TextBox27.Focus()
                Else
                    Mensaje("Cheque nuevo")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The helper gets the exit button, the text box, its label and the code, description and
    ''' number columns of ESTADOCHEQUE, and whatever string it returns is shown through Mensaje.
    ''' </summary>
    Private Sub TextBox29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox29.Validated

        ''''validamos el codigo del estado         
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdSalirFormaCobro, Me.TextBox29, Me.Label51, "CODESTADO", "ESTADOCHEQUE", "DESESTADO", "NUMESTADO", Empcodigo))

    End Sub

    Private Sub TextBox28_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox28.Validated
        If Me.cmdSalirFormaCobro.Enabled = True Then
            If Me.TextBox28.Text.Trim <> "" Then
                ' IsDate accepts any form the current culture can parse; an unparseable entry is
                ' wiped, so the cheque date ends up either empty or a valid date.
                If IsDate(Me.TextBox28.Text.Trim) = False Then
                    Mensaje("La fecha esta mal escrita")
                    Me.TextBox28.Text = ""
                Else
                End If
            End If
        End If
    End Sub

    Private Sub TextBox32_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox32.Validated
        ''''validamos el codigo de la tarjeta
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdSalirFormaCobro, Me.TextBox32, Me.Label56, "CODTARJETA", "TIPOTARJETA", "DESTARJETA", "NUMTIPOTARJE", Empcodigo))
        'obtener cliente de la tarjeta seleccionada
        codclientetarjeta = sentFuncion.Validar_Tabla("CODCLIENTE", "TIPOTARJETA", "CODTARJETA", TextBox32.Tag, Empcodigo)
        'obtener dias de vencimiento de la tarjeta    
        diasVencimientoTar = sentFuncion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "CODCLIENTE", codclientetarjeta, Empcodigo)

        ' Called last, after codclientetarjeta and diasVencimientoTar have been refreshed for the
        ' chosen card.
        PrimerVencimientoTarjeta()
    End Sub

    Private Sub TextBox33_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox33.Validated

        If Me.cmdSalirFormaCobro.Enabled = True Then
            ' Both fields must be filled because the payment type's internal code in TextBox23.Tag
            ' scopes the duplicate search.
            If Me.TextBox33.Text.Length <> 0 And Me.TextBox23.Text.Length <> 0 Then
                'validar el numero de la nota de credito
                If sentFuncion.Validar_Tabla_Sin_Empresa("NUMNOTACREDITO", "CAJANOTACREDITO", "CODFORMACOBRO = " & Me.TextBox23.Tag & " AND NUMNOTACREDITO", Me.TextBox33.Text.Trim) <> 0 Then
                    Mensaje("Esta Nota de Credito ya existe!")
                    Me.TextBox33.Text = ""
                Else
                    Mensaje("Nota de Credito nueva")
                End If

                'verificamos que la nota de credito no este anulada
                If sentFuncion.Validar_Tabla_Sin_Empresa("ESTADO", "DEVOLUCION", "NUMDEVOLUCION", Me.TextBox33.Text.Trim) = 1 Then
                    Mensaje("La nota de crédito se encuentra anulada")
                    Me.TextBox33.Text = ""
                    Me.TabControl1.SelectedTab = Me.TabPage5
                    Me.TextBox33.Focus()
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Payment type field. Keys not found in StringCadena are swallowed; Enter on an empty field
    ''' abandons the payment entry, otherwise it moves on to the currency.
    ''' </summary>
    Private Sub TextBox23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox23.KeyPress

        Dim keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                If Me.TextBox23.Text.Trim = "" Then
                    LimpiarFormaCobro()
                    Me.cmdSalirFormaCobro.Focus()
                Else
                    Me.TextBox24.Focus()
                End If

            End If

            ' '*' (ASCII 42) opens the lookup; the four ...Bus fields are assigned before
            ' ShowDialog and name the table and its code, description and number columns.
            If keyascii = 42 Then
                Dim formBuscar As New BuscarCodigo
                CodigoBus = "CODFORCOBRO"
                DescripcionBus = "DESFORCOBRO"
                NumCodigoBus = "NUMFORCOBRO"
                NombretablaBus = "TIPOFORMACOBRO"
                ' Limits the search to payment types with CAJA = 1, followed by a company
                ' condition.
                formBuscar.sentencia_where = "CAJA = 1 AND CODEMPRESA = "
                formBuscar.Text = "Tipo Forma de Cobro"
                formBuscar.ShowDialog()
                If formBuscar.DialogResult = Windows.Forms.DialogResult.OK Then
                    ' On OK the chosen internal code goes into Tag, and the visible number and
                    ' description are read back from TIPOFORMACOBRO by that code; every lookup
                    ' field in this file follows this Tag/Text/Label split.
                    Dim fila As parametros = formBuscar.ResultadoBusqueda
                    Me.TextBox23.Tag = fila.CodBuscar
                    Me.TextBox23.Text = sentFuncion.Descripcion_Tabla("NUMFORCOBRO", "TIPOFORMACOBRO", "CODFORCOBRO", fila.CodBuscar, Empcodigo)
                    Me.Label48.Text = sentFuncion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "CODFORCOBRO", fila.CodBuscar, Empcodigo)
                End If
                formBuscar.Dispose()
                ' Marking the key handled keeps the '*' itself out of the text box.
                e.Handled = True
            End If
        End If

        ' A rejected key was zeroed above, so marking it handled stops it from reaching the text
        ' box.
        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Currency field, with the same filter and lookup pattern against MONEDA. Enter jumps straight
    ''' to TxtMoneda28, skipping TxtMoneda30 and TxtMoneda29, which stay reachable with the arrow
    ''' keys.
    ''' </summary>
    Private Sub TextBox24_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress

        Dim keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                TxtMoneda28.Focus()

            End If

            If keyascii = 42 Then
                Dim formBuscar As New BuscarCodigo
                Dim Funcion As New Funcion.Funcion
                CodigoBus = "CODMONEDA"
                DescripcionBus = "DESMONEDA"
                NumCodigoBus = "NUMMONEDA"
                NombretablaBus = "MONEDA"
                formBuscar.Text = "Moneda"
                formBuscar.ShowDialog()
                If formBuscar.DialogResult = Windows.Forms.DialogResult.OK Then
                    Dim fila As parametros = formBuscar.ResultadoBusqueda
                    Me.TextBox24.Tag = fila.CodBuscar
                    Me.TextBox24.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", fila.CodBuscar, Empcodigo)
                    Me.Label45.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", fila.CodBuscar, Empcodigo)
                End If
                formBuscar.Dispose()
                e.Handled = True
            End If
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub


    ''' <summary>
    ''' No key filter is applied here, so keyascii is 0 only for a null character; Enter moves on to
    ''' TxtMoneda29.
    ''' </summary>
    Private Sub TxtMoneda30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda30.KeyPress
        'funcion tipo cambio
        Dim keyascii As Short = Asc(e.KeyChar)


        If keyascii = 13 Then
            TxtMoneda29.Focus()
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtMoneda29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda29.KeyPress
        ''''cantidad
        Dim keyascii As Short = Asc(e.KeyChar)


        If keyascii = 13 Then
            TxtMoneda28.Focus()
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Enter on the last amount field uses the payment type code's text to decide which detail tab,
    ''' if any, must be filled next.
    ''' </summary>
    Private Sub TxtMoneda28_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda28.KeyPress

        Dim keyascii As Short = Asc(e.KeyChar)


        If keyascii = 13 Then
            Select Case Me.TextBox23.Text.Trim
                ' A cheque always opens the cheque tab at the bank field and fills the customer
                ' field with the sale's codCliente in Tag and Cliente in Text, overwriting any
                ' earlier entry.
                Case "CHE"
                    Me.TabControl1.SelectedTab = Me.TabPage3
                    Me.TextBox30.Focus()
                    Me.TextBox26.Tag = Me.codCliente
                    Me.TextBox26.Text = Me.Cliente

                ' The card and credit note tabs open only while their key field is still empty;
                ' once it is filled, Enter leaves focus where it is.
                Case "TAR"
                    If Me.TextBox32.Text.Trim = "" Then
                        Me.TabControl1.SelectedTab = Me.TabPage4
                        Me.TextBox32.Focus()
                    End If
                Case "NC"
                    If Me.TextBox33.Text.Trim = "" Then
                        Me.TabControl1.SelectedTab = Me.TabPage5
                        Me.TextBox33.Focus()
                    End If
                Case "NC2"
                    If Me.TextBox33.Text.Trim = "" Then
                        Me.TabControl1.SelectedTab = Me.TabPage5
                        Me.TextBox33.Focus()
                    End If


                ' Other codes that still start with "NC" (ordinal, so case-sensitive), such as
                ' "NC3", are treated as credit notes; any remaining code needs no detail, so
                ' leftover cheque, card and credit note data is cleared and focus goes to the
                ' accept button.
                Case Else
                    If Me.TextBox23.Text.Trim.StartsWith("NC", StringComparison.Ordinal) Then
                        If Me.TextBox33.Text.Trim = "" Then
                            Me.TabControl1.SelectedTab = Me.TabPage5
                            Me.TextBox33.Focus()
                        End If
                    Else
                        LimpiarCheque()
                        LimpiarTarjeta()
                        LimpiarNotaCredito()
                        Me.cmdAceptaFormaCobro.Focus()
                    End If


            End Select


        End If

        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Bank field of the cheque tab, looked up against BANCO; Enter moves to the cheque number. The
    ''' Tag set here is recomputed later in TextBox27_Validated.
    ''' </summary>
    Private Sub TextBox30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox30.KeyPress

        Dim keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                Me.TextBox27.Focus()
            End If

            If keyascii = 42 Then
                Dim formBuscar As New BuscarCodigo
                Dim Funcion As New Funcion.Funcion
                CodigoBus = "CODBANCO"
                DescripcionBus = "DESBANCO"
                NumCodigoBus = "NUMBANCO"
                NombretablaBus = "BANCO"
                formBuscar.Text = "Banco"
                formBuscar.ShowDialog()
                If formBuscar.DialogResult = Windows.Forms.DialogResult.OK Then
                    Dim fila As parametros = formBuscar.ResultadoBusqueda
                    Me.TextBox30.Tag = fila.CodBuscar
                    Me.TextBox30.Text = sentFuncion.Descripcion_Tabla("NUMBANCO", "BANCO", "CODBANCO", fila.CodBuscar, Empcodigo)
                    Me.Label55.Text = sentFuncion.Descripcion_Tabla("DESBANCO", "BANCO", "CODBANCO", fila.CodBuscar, Empcodigo)
                End If
                formBuscar.Dispose()
                e.Handled = True
            End If
        End If


        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' The cheque number takes only keys found in StringCadena; Enter moves to the cheque state.
    ''' </summary>
    Private Sub TextBox27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox27.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                Me.TextBox29.Focus()
            End If

        End If

        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Cheque state lookup against ESTADOCHEQUE; Enter moves to the customer field TextBox26.
    ''' </summary>
    Private Sub TextBox29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox29.KeyPress

        Dim keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                Me.TextBox26.Focus()
            End If

            If keyascii = 42 Then
                Dim formBuscar As New BuscarCodigo
                Dim Funcion As New Funcion.Funcion
                CodigoBus = "CODESTADO"
                DescripcionBus = "DESESTADO"
                NumCodigoBus = "NUMESTADO"
                NombretablaBus = "ESTADOCHEQUE"

                formBuscar.Text = "Estado"
                formBuscar.ShowDialog()
                If formBuscar.DialogResult = Windows.Forms.DialogResult.OK Then
                    Dim fila As parametros = formBuscar.ResultadoBusqueda
                    Me.TextBox29.Tag = fila.CodBuscar
                    Me.TextBox29.Text = sentFuncion.Descripcion_Tabla("NUMESTADO", "ESTADOCHEQUE", "CODESTADO", fila.CodBuscar, Empcodigo)
                    Me.Label51.Text = sentFuncion.Descripcion_Tabla("DESESTADO", "ESTADOCHEQUE", "CODESTADO", fila.CodBuscar, Empcodigo)
                End If
                formBuscar.Dispose()
                e.Handled = True

            End If
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox26_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox26.KeyPress

        Dim keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                Me.TextBox28.Focus()
            End If
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' The cheque date has its own allowed set: digits, '/', '*', backspace, Enter and space.
    ''' </summary>
    Private Sub TextBox28_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox28.KeyPress

        Dim keyascii As Short = Asc(e.KeyChar)


        Dim cadenaaux As String
        cadenaaux = "0123456789/*" & Chr(8) & Chr(13) & " "

        If InStr(cadenaaux, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            ' Enter ends the cheque entry by switching to TabPage2 and focusing the accept button.
            If keyascii = 13 Then
                Me.TabControl1.SelectedTab = Me.TabPage2
                Me.cmdAceptaFormaCobro.Focus()
            End If

            If keyascii = 42 Then
                ' '*' writes the date 30 days after the current moment in ToShortDateString form,
                ' and the star itself is swallowed.
                TextBox28.Text = Now.AddDays(30).ToShortDateString
                e.Handled = True
            End If
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If


    End Sub

    ''' <summary>
    ''' Card type lookup against TIPOTARJETA; Enter moves to TextBox31.
    ''' </summary>
    Private Sub TextBox32_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox32.KeyPress

        Dim keyascii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                Me.TextBox31.Focus()
            End If

            If keyascii = 42 Then
                Dim formBuscar As New BuscarCodigo
                Dim Funcion As New Funcion.Funcion
                CodigoBus = "CODTARJETA"
                DescripcionBus = "DESTARJETA"
                NumCodigoBus = "NUMTIPOTARJE"
                NombretablaBus = "TIPOTARJETA"
                formBuscar.Text = "Tipo Tarjeta"
                formBuscar.ShowDialog()
                If formBuscar.DialogResult = Windows.Forms.DialogResult.OK Then
                    Dim fila As parametros = formBuscar.ResultadoBusqueda
                    Me.TextBox32.Tag = fila.CodBuscar
                    Me.TextBox32.Text = sentFuncion.Descripcion_Tabla("NUMTIPOTARJE", "TIPOTARJETA", "CODTARJETA", fila.CodBuscar, Empcodigo)
                    Me.Label56.Text = sentFuncion.Descripcion_Tabla("DESTARJETA", "TIPOTARJETA", "CODTARJETA", fila.CodBuscar, Empcodigo)
                End If
                formBuscar.Dispose()
                e.Handled = True
            End If
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' No key filter here; Enter moves to NumericUpDown2.
    ''' </summary>
    Private Sub TextBox31_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox31.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)

        If keyascii = 13 Then
            Me.NumericUpDown2.Focus()
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Enter ends the credit note entry the same way the cheque date does.
    ''' </summary>
    Private Sub TextBox33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)

        If keyascii = 13 Then
            Me.TabControl1.SelectedTab = Me.TabPage2
            Me.cmdAceptaFormaCobro.Focus()
        End If


        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down cycle through the five payment fields TextBox23, TextBox24, TxtMoneda30,
    ''' TxtMoneda29 and TxtMoneda28, wrapping from the last back to the first and the other way
    ''' round.
    ''' </summary>
    Private Sub TextBox23_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox23.KeyDown
        If e.KeyCode = Keys.Up Then
            Me.TxtMoneda28.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            Me.TextBox24.Focus()
        End If
    End Sub

    Private Sub TextBox24_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox24.KeyDown

        If e.KeyCode = Keys.Up Then
            Me.TextBox23.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            Me.TxtMoneda30.Focus()
        End If

    End Sub

    Private Sub TxtMoneda30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda30.KeyDown
        If e.KeyCode = Keys.Up Then
            Me.TextBox24.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            Me.TxtMoneda29.Focus()
        End If
    End Sub

    Private Sub TxtMoneda29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda29.KeyDown
        If e.KeyCode = Keys.Up Then
            Me.TxtMoneda30.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            Me.TxtMoneda28.Focus()
        End If
    End Sub

    Private Sub TxtMoneda28_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda28.KeyDown
        If e.KeyCode = Keys.Up Then
            Me.TxtMoneda29.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            Me.TextBox23.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The cheque fields form their own wrapping cycle: TextBox30, TextBox27, TextBox29, TextBox26,
    ''' TextBox28.
    ''' </summary>
    Private Sub TextBox30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox30.KeyDown
        If e.KeyCode = Keys.Up Then
            Me.TextBox28.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            Me.TextBox27.Focus()
        End If
    End Sub

    Private Sub TextBox27_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox27.KeyDown
        If e.KeyCode = Keys.Up Then
            Me.TextBox30.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            Me.TextBox29.Focus()
        End If
    End Sub

    Private Sub TextBox29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox29.KeyDown

        If e.KeyCode = Keys.Up Then
            Me.TextBox27.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            Me.TextBox26.Focus()
        End If
    End Sub

    Private Sub TextBox26_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox26.KeyDown

        If e.KeyCode = Keys.Up Then
            Me.TextBox29.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            Me.TextBox28.Focus()
        End If
    End Sub

    Private Sub TextBox28_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox28.KeyDown
        If e.KeyCode = Keys.Up Then
            Me.TextBox26.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            Me.TextBox30.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Both arrows from the card type go to TextBox31.
    ''' </summary>
    Private Sub TextBox32_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox32.KeyDown
        If e.KeyCode = Keys.Up Then
            Me.TextBox31.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            Me.TextBox31.Focus()
        End If
    End Sub

    ''' <summary>
    ''' From TextBox31, Down leaves the text boxes for NumericUpDown2.
    ''' </summary>
    Private Sub TextBox31_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox31.KeyDown
        If e.KeyCode = Keys.Up Then
            Me.TextBox32.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            Me.NumericUpDown2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The accept and delete buttons only delegate to AgregarFormaCobro and EliminarFormaCobro.
    ''' </summary>
    Private Sub cmdAceptaFormaCobro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptaFormaCobro.Click
        AgregarFormaCobro()
    End Sub

    Private Sub cmdEliminaFormaCobro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminaFormaCobro.Click
        EliminarFormaCobro()
    End Sub

    Private Sub Panel3_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel3.VisibleChanged
        ' Hiding the panel clears payment, cheque, card and credit note entry and resets the modify
        ' flags, so the next opening starts with new entries.
        If Me.Panel3.Visible = False Then
            LimpiarFormaCobro()
            LimpiarCheque()
            LimpiarTarjeta()
            LimpiarNotaCredito()
            modificarFormaCobro = False
            modificarCheque = False
            modificarTarjeta = False
            modificarNotaCredito = False
        Else
            ' Showing the panel always starts on the first tab.
            Me.TabControl1.SelectedIndex = 0
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Percentage discount on the whole sale, applied only while cmdGrabar is enabled; an empty
    ''' field becomes 0 so that CDec below gets a number.
    ''' </summary>
    Private Sub TxtMoneda17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda17.Validated
        If Me.cmdGrabar.Enabled = True Then
            If Me.TxtMoneda17.Text.Length = 0 Then Me.TxtMoneda17.Text = 0
            Dim porcDescuento As Decimal = CDec(Me.TxtMoneda17.Text)
            ' Above the allowed PorcientoDescuento the field is reset to 0 and porcDescuento
            ' becomes 0, so the loop below then writes zero discounts into every row instead of
            ' keeping older ones.
            If porcDescuento > Me.PorcientoDescuento Then
                Me.PorcientoDescuento = Math.Round(Me.PorcientoDescuento, 2)
                Mensaje("UD. necesita autorización para realizar un Descuento mayor a  " & PorcientoDescuento & " % !!...")
                Me.TxtMoneda17.TextoSQL(0)
                porcDescuento = 0
                Me.TxtMoneda17.Focus()
            End If
            ' When CALCDESC is 1 only the totals are recalculated; otherwise each detail row first
            ' gets its share of the discount.
            If CALCDESC = 1 Then
                Me.MakeTotales()
            Else
                If Me.detVentasPunto.Rows.Count > 0 Then
                    Dim contador As Integer
                    Dim Descuento, precioU, Cantidad As Decimal
                    For contador = 0 To Me.detVentasPunto.Rows.Count - 1 Step 1
                        Cantidad = detVentasPunto.Rows(contador)("cantidad")
                        precioU = detVentasPunto.Rows(contador)("precioventabruto")
                        ' Example: quantity 3, gross unit price 10.00 and 5 percent give Descuento
                        ' 3*10*5/100 = 1.50 and net unit price 10.00 - 0.50 = 9.50, each rounded
                        ' to canDecimales places.
                        Descuento = (Cantidad * precioU * porcDescuento) / 100
                        Descuento = Math.Round(Descuento, canDecimales)
                        detVentasPunto.Rows(contador)("Descuento") = Descuento
                        detVentasPunto.Rows(contador)("precioventaneto") = detVentasPunto.Rows(contador)("precioventabruto") - Math.Round((precioU * porcDescuento) / 100, canDecimales)
                        ' MakeTotales runs inside the loop, once per row, so the last pass
                        ' reflects every updated row.
                        Me.MakeTotales()
                    Next
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Enter on either radio button moves to TextBox3.
    ''' </summary>
    Private Sub RadioButton1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton1.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)

        If keyascii = 13 Then
            Me.TextBox3.Focus()
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub RadioButton2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton2.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)

        If keyascii = 13 Then
            Me.TextBox3.Focus()
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Courtesy discount as an amount, compared with the invoice total in TxtMoneda12: with a total
    ''' of 100, a discount of 120 is reset to 0 while 100 is allowed. Totals are recalculated in
    ''' either case.
    ''' </summary>
    Private Sub TxtMoneda31_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda31.Validated
        If Me.cmdGrabar.Enabled = True Then

            If Me.TxtMoneda31.Text.Length = 0 Then Me.TxtMoneda31.Text = 0
            Dim DescuentoGen, TotalF As Decimal
            TotalF = Me.TxtMoneda12.Text
            DescuentoGen = Me.TxtMoneda31.Text

            'validacion que esta de mas puesto que implicaria despues que algunos productos tengan descuento individual y otros no
            'la validacion actual permite realizar este ultimo en pendiente comercial
            If DescuentoGen > TotalF Then
                Mensaje("No puede realizar un descuento de gentileza mayor al Total de factura!!...")
                Me.TxtMoneda31.TextoSQL(0)
                Me.TxtMoneda31.Focus()
            End If
            MakeTotales()
        End If
    End Sub

    Private Sub TxtMoneda31_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda31.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If keyascii = 13 Then
            Me.cmdGrabar.Focus()
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Both arrows from the courtesy discount go to TextBox17.
    ''' </summary>
    Private Sub TxtMoneda31_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda31.KeyDown
        Select Case e.KeyCode
            Case 38 'arriba
                Me.TextBox17.Focus()
            Case 40 'bajo
                Me.TextBox17.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda32_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda32.Validated
        If Me.TxtMoneda32.Text = "" Then Me.TxtMoneda32.Text = 0
        ' Val stops at the first non-numeric character, so "12/5" counts as 12 and "150" is
        ' rejected as over 100; focus is forced back, but the value is kept.
        If Val(Me.TxtMoneda32.Text) > 100 Or Val(Me.TxtMoneda32.Text) < 0 Then
            Mensaje("Ingrese un descuento correcto (0 al 100)")
            Me.TxtMoneda32.Focus()
        End If
    End Sub

    ''' <summary>
    ''' MoverLinea receives True when the field gains focus and False when it loses it.
    ''' </summary>
    Private Sub TxtMoneda32_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda32.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TxtMoneda32_LostFocus(sender As Object, e As EventArgs) Handles TxtMoneda32.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub TxtMoneda32_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda32.KeyDown
        Select Case e.KeyCode
            Case 38 'arriba
                Me.TextBox9.Focus()
            Case 40 'bajo
                Me.TxtMoneda4.Focus()
            Case 37 'Izquierdo
                Me.TxtMoneda3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Allowed keys are digits, '/', backspace, Enter and '*', so no decimal point or minus sign
    ''' can be typed; Enter moves to TxtMoneda4.
    ''' </summary>
    Private Sub TxtMoneda32_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda32.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        Dim cadenaaux As Object
        cadenaaux = "0123456789/" & Chr(8) & Chr(13) & "*"
        If InStr(cadenaaux, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                Me.TxtMoneda4.Focus()
            End If
        End If

        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Brings the voucher panel Panel4 in front of the form with an empty TextBox3 and focus on the
    ''' first radio button.
    ''' </summary>
    Private Sub llamarcomprobante()
        Me.Panel4.Visible = True
        Me.Panel4.BringToFront()
        Me.TextBox3.Text = ""
        Me.RadioButton1.Focus()
    End Sub

    ''' <summary>
    ''' Accepting sets opcion to 1 and returns focus to TextBox9, leaving the radio choice as
    ''' picked.
    ''' </summary>
    Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
        opcion = 1
        Me.Panel4.Visible = False
        Me.Panel4.SendToBack()
        Me.TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Leaving sets opcion to 0, resets the choice to RadioButton1 and re-enables GroupBox4 and
    ''' cmdCobro before hiding the panel.
    ''' </summary>
    Private Sub cmdSalir_Click(sender As Object, e As EventArgs) Handles cmdSalir.Click
        opcion = 0
        Me.RadioButton1.Checked = True
        Me.GroupBox4.Enabled = True
        Me.cmdCobro.Enabled = True
        Me.Panel4.Visible = False
        Me.Panel4.SendToBack()
        Me.TextBox9.Focus()
    End Sub


End Class
End Namespace
