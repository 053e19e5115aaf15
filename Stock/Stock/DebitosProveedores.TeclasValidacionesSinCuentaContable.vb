' Handles keyboard entry and validation for the supplier debit form's header fields: supplier,
' voucher type, currency, responsible, branch, voucher number, dates and amounts. Each KeyPress
' handler takes the key's character code, sets it to zero when the key is outside the box's
' allowed set, moves focus along a fixed Enter chain, may open a lookup or helper on '*', and
' swallows the key whenever the code ends as zero. Validated handlers act only while cmdGrabar is
' enabled; they resolve the typed number to an internal code kept in the box's Tag and show its
' description in a label. Amount keystrokes call totales, which rebuilds the total in TxtMoneda7
' and regenerates installments, while CargaFacturaCobrar fills the installment grid and the
' ...Predeterminado routines bind default currency, cost centre and expense type. Option Compare
' Text makes the string comparisons here ignore case, including the InStr key filters and the
' cmdGrabar caption checks.
Option Compare Text

Namespace stock
    Partial Public Class DebitosProveedores
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Supplier number box. Enter jumps to TxtMoneda9, and '*' opens the supplier lookup. Keys
        ''' outside the allowed set are discarded, for example '-' or '.', whose InStr result is 0.
        ''' </summary>
        Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

            Dim tecla As Short
            tecla = Asc(e.KeyChar)
            ' Because of Option Compare Text, InStr matches case-insensitively here. Backspace,
            ' Enter, space and '*' must be in the set, or editing, moving on and opening the
            ' lookup would all be blocked.
            Dim valores As String = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" + vbBack + Chr(13) + " *"

            If InStr(valores, Chr(tecla)) = 0 Then
                tecla = 0
            End If
            If tecla = 13 Then
                TxtMoneda9.Focus()
            End If
            If tecla = 42 Then   ' * Buscador
                ' The lookup's result is read back from MdBuscador.Campo_numero_tablas; a value of
                ' 0 means nothing was chosen.
                MdBuscador.Buscar_Tabla_Ultimo("PROVEEDOR", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscador de Proveedores", "", "", "", "", "", "", "", "", "", "", "", "", "")
                If (MdBuscador.Campo_numero_tablas <> 0) Then
                    TextBox2.Text = MdBuscador.Campo_numero_tablas
                    ' The Tag keeps the internal supplier code, and the label is then fetched by
                    ' that code (CODPROVEEDOR). TextBox2_Validated instead fetches it by the typed
                    ' number (NUMPROVEEDOR).
                    TextBox2.Tag = sentFuncion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", TextBox2.Text, Principal.EmpCodigo, True)
                    Label10.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "PROVEEDOR", "CODPROVEEDOR", TextBox2.Tag, Principal.EmpCodigo, True)
                Else
                    ' When no supplier is chosen, the number, Tag and name are all cleared, so no
                    ' stale code from an earlier choice stays in the Tag.
                    TextBox2.Tag = 0
                    TextBox2.Text = ""
                    Label10.Text = ""
                End If
                ' Zeroing the code makes the '*' be swallowed below, so it never lands in the
                ' box's text.
                tecla = 0
            End If
            If tecla = 0 Then
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' Voucher type box with no character filter, so every key except '*' reaches the text.
        ''' Enter goes to TextBox6, and '*' fills number, Tag and description the same way as the
        ''' supplier box.
        ''' </summary>
        Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

            Dim tecla As Short
            tecla = Asc(e.KeyChar)

            If tecla = 13 Then
                TextBox6.Focus()
            End If
            If tecla = 42 Then   ' * Buscador
                MdBuscador.Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "RTRIM(DESCOMPROBANTE)", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscador Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_numero_tablas <> "0" Then
                    TextBox3.Text = MdBuscador.Campo_numero_tablas
                    TextBox3.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, Principal.EmpCodigo, True)
                    Label11.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESCOMPROBANTE)", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, Principal.EmpCodigo, True)
                Else
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label11.Text = ""
                End If
                tecla = 0
            End If
            If tecla = 0 Then
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' Currency box. The lookup result is copied straight from MdBuscador's key, number and
        ''' description fields, with no second database query. If nothing is chosen, the current
        ''' currency is left untouched rather than cleared.
        ''' </summary>
        Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress

            Dim tecla As Short
            tecla = Asc(e.KeyChar)

            If tecla = 42 Then '* buscador
                MdBuscador.Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox4.Tag = MdBuscador.Campo_clave_tablas
                    TextBox4.Text = MdBuscador.Campo_numero_tablas
                    Label16.Text = MdBuscador.Campo_descripcion_tablas
                End If
                tecla = 0
            End If
            If tecla = 13 Then
                TxtMoneda1.Focus()
            End If

            If tecla = 0 Then
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' Responsible box. Enter goes to TextBox1. The lookup is given NUMRESPONSABLE as both its
        ''' key column and its number column.
        ''' </summary>
        Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
            Dim tecla As Short
            tecla = Asc(e.KeyChar)

            If tecla = 13 Then
                TextBox1.Focus()
            End If
            If tecla = 42 Then '* buscador
                MdBuscador.Buscar_Tabla_Ultimo("RESPONSABLE", "DESRESPONSABLE", "NUMRESPONSABLE", "NUMRESPONSABLE", "Responsable", "", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox5.Tag = MdBuscador.Campo_clave_tablas
                    TextBox5.Text = MdBuscador.Campo_numero_tablas
                    Label17.Text = MdBuscador.Campo_descripcion_tablas
                End If
                tecla = 0
            End If

            If tecla = 0 Then
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' Voucher number box. Its set adds '-' but has no '*', so a number like 0001-00001234 can
        ''' be typed, while '*' is discarded. Enter goes to TextBox7.
        ''' </summary>
        Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
            Dim tecla As Short
            tecla = Asc(e.KeyChar)
            Dim valores As String = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789-" + vbBack + Chr(13) + " "

            If InStr(valores, Chr(tecla)) = 0 Then
                tecla = 0
            End If
            If tecla = 13 Then
                TextBox7.Focus()
            End If

            If tecla = 0 Then
                e.Handled = True
            End If

        End Sub

        ''' <summary>
        ''' Date box accepting only digits, '/', space, Backspace, Enter and '*'. Enter moves to
        ''' TextBox5.
        ''' </summary>
        Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
            Dim tecla As Short
            tecla = Asc(e.KeyChar)
            Dim valores As String = "/0123456789" + vbBack + Chr(13) + " *"

            If InStr(valores, Chr(tecla)) = 0 Then
                tecla = 0
            End If
            If tecla = 13 Then
                TextBox5.Focus()
            End If
            If tecla = 42 Then
                ' '*' loads today's date from funFecha. The key is marked handled here directly,
                ' because tecla is still 42 and the zero check below would not catch it.
                TextBox7.Text = funFecha()
                Mensaje("Fecha de hoy cargada como fecha Hasta")
                e.Handled = True
            End If
            If tecla = 0 Then
                e.Handled = True
            End If
        End Sub


        ''' <summary>
        ''' Discount box. A KeyPress fires before the character is inserted, so totales here sees
        ''' the box's content as it was before this keystroke. The Enter that leaves the box
        ''' therefore recalculates with the finished value.
        ''' </summary>
        Private Sub TxtMoneda3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
            Dim tecla As Short
            tecla = Asc(e.KeyChar)

            If tecla = 13 Then
                TxtMoneda8.Focus()
            End If
            totales()

            If tecla = 0 Then
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' Exempt amount box. Keys.Enter has the value 13, so this test is the same as the Chr(13)
        ''' tests used elsewhere.
        ''' </summary>
        Private Sub TxtMoneda6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
            Dim tecla As Short
            tecla = Asc(e.KeyChar)

            If tecla = Keys.Enter Then
                TxtMoneda9.Focus()
            End If
            totales()

            If tecla = 0 Then
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' Total box. Enter leads to saving when RadioButton1 is checked, or to installment entry
        ''' through NumericUpDown1 when RadioButton2 is checked. If neither is checked, focus stays
        ''' here.
        ''' </summary>
        Private Sub TxtMoneda7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda7.KeyPress
            Dim tecla As Short
            tecla = Asc(e.KeyChar)

            If tecla = Keys.Enter Then
                If RadioButton1.Checked = True Then
                    cmdGrabar.Focus()
                ElseIf RadioButton2.Checked = True Then
                    NumericUpDown1.Focus()
                End If

            End If

            If tecla = 0 Then
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' Tax amount box. Enter moves to the total, and totales refreshes it on every key.
        ''' </summary>
        Private Sub TxtMoneda8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda8.KeyPress
            Dim tecla As Short
            tecla = Asc(e.KeyChar)

            If tecla = 13 Then
                TxtMoneda7.Focus()
            End If


            totales()

            If tecla = 0 Then
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' Taxed amount box. '*' opens frmmagicIVA as a modal dialog, handing it the current mIVA
        ''' table and, through its Tag, the number of decimals.
        ''' </summary>
        Private Sub TxtMoneda9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda9.KeyPress
            Dim tecla As Short
            tecla = Asc(e.KeyChar)
            If tecla = 13 Then
                TxtMoneda8.Focus()
            End If
            If tecla = 42 Then
                Dim frg As New frmmagicIVA
                frg.mIva = mIVA
                frg.Tag = candecimales
                frg.ShowDialog()
                If frg.DialogResult = Windows.Forms.DialogResult.OK Then
                    Dim parametros As parametros
                    parametros = frg.ImporteTotal
                    ' TxtMoneda8 takes the tax figure only when the taxed total is non-zero.
                    ' TxtMoneda9 and mIVA take theirs only when the taxed total is non-zero.
                    If parametros.TotalGrabada <> 0 Then
                        TxtMoneda8.Text = parametros.TotalImpuesto
                        ' The text is read back as Decimal and rounded to candecimales before
                        ' being redisplayed. Decimal.Round rounds halves to even, so with 2
                        ' decimals 2.125 becomes 2.12, while 21.456 becomes 21.46.
                        Dim importeformateado As Decimal = TxtMoneda8.Text
                        importeformateado = Decimal.Round(importeformateado, candecimales)
                        TxtMoneda8.TextoText(importeformateado)
                    End If
                    If parametros.TotalGrabada <> 0 Then
                        TxtMoneda9.Text = parametros.TotalGrabada
                        Dim importeformateado As Decimal = TxtMoneda9.Text
                        importeformateado = Decimal.Round(importeformateado, candecimales)
                        TxtMoneda9.TextoText(importeformateado)
                        ' Keeping the dialog's table in mIVA means the next '*' reopens the dialog
                        ' with the breakdown entered this time.
                        mIVA = parametros.MagicIVATable
                    End If
                End If
                ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
                ' here after its values are read.
                frg.Dispose()
            End If
            ' Recalculating after the dialog makes the total include any tax and taxed amounts it
            ' just wrote.
            totales()
            If tecla = 0 Then
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' TxtMoneda1 and TxtMoneda2 only chain focus: TxtMoneda1 to TxtMoneda2, then TxtMoneda2 to
        ''' the exempt amount box.
        ''' </summary>
        Private Sub TxtMoneda1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
            Dim tecla As Short
            tecla = Asc(e.KeyChar)
            If tecla = 13 Then
                TxtMoneda2.Focus()
            End If
            If tecla = 0 Then
                e.Handled = True
            End If
        End Sub

        Private Sub TxtMoneda2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
            Dim tecla As Short
            tecla = Asc(e.KeyChar)

            If tecla = Keys.Enter Then
                TxtMoneda6.Focus()
            End If
            If tecla = 0 Then
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' Installment due date box. Enter puts "linea" into textfocus2 before moving focus there.
        ''' '*' loads today's date and is marked handled directly, as in TextBox7.
        ''' </summary>
        Private Sub TextBox25_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
            Dim tecla As Short
            tecla = Asc(e.KeyChar)
            If tecla = 13 Then
                textfocus2.Text = "linea"
                textfocus2.Focus()
            End If
            If tecla = 42 Then   'Teclapara la fecha de hoy
                TextBox25.Text = funFecha()
                Mensaje("Fecha de hoy cargada como fecha Hasta")
                e.Handled = True
            End If
            If tecla = 0 Then
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' First due date box. Enter goes to TxtMoneda16. totales regenerates installments only
        ''' while this box is not blank.
        ''' </summary>
        Private Sub TextBox22_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
            Dim tecla As Short
            tecla = Asc(e.KeyChar)
            If tecla = 13 Then
                TxtMoneda16.Focus()
            End If
            If tecla = 42 Then
                TextBox22.Text = funFecha()
                Mensaje("Fecha de hoy cargada como fecha Hasta")
                e.Handled = True
            End If
            If tecla = 0 Then
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' TxtMoneda25 and NumericUpDown1 continue the installment chain: from TxtMoneda25 to
        ''' NumericUpDown1, then from NumericUpDown1 to TextBox22.
        ''' </summary>
        Private Sub TxtMoneda25_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda25.KeyPress
            Dim tecla As Short
            tecla = Asc(e.KeyChar)
            If tecla = 13 Then
                NumericUpDown1.Focus()
            End If
            If tecla = 0 Then
                e.Handled = True
            End If
        End Sub

        Private Sub NumericUpDown1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
            Dim tecla As Short
            tecla = Asc(e.KeyChar)
            If tecla = 13 Then
                TextBox22.Focus()
            End If
            If tecla = 0 Then
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' Branch box, the first in its chain (Enter goes to the supplier box). It filters keys
        ''' like the supplier box, but its '*' lookup copies key, number and description directly
        ''' and leaves the box untouched when nothing is chosen.
        ''' </summary>
        Private Sub TextBox17_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress

            Dim tecla As Short
            tecla = Asc(e.KeyChar)
            ''Esta variable 'valores' define las condiciones a validar para poder rescribir en el TEXTBOX
            Dim valores As String = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" + vbBack + Chr(13) + " *"
            If InStr(valores, Chr(tecla)) = 0 Then
                tecla = 0
            End If

            If tecla = 13 Then
                TextBox2.Focus()
            End If

            If tecla = 42 Then
                MdBuscador.Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox17.Tag = MdBuscador.Campo_clave_tablas
                    TextBox17.Text = MdBuscador.Campo_numero_tablas
                    Label9.Text = MdBuscador.Campo_descripcion_tablas
                End If
                tecla = 0
            End If

            If tecla = 0 Then
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' TxtMoneda16 and TxtMoneda13 both send Enter to the installment due date box.
        ''' </summary>
        Private Sub txtmoneda16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda16.KeyPress
            Dim tecla As Short
            tecla = Asc(e.KeyChar)
            If tecla = 13 Then
                TextBox25.Focus()
            End If
            If tecla = 0 Then
                e.Handled = True
            End If
        End Sub

        Private Sub txtmoneda13_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
            Dim tecla As Short
            tecla = Asc(e.KeyChar)
            If tecla = 13 Then
                TextBox25.Focus()
            End If
            If tecla = 0 Then
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' Fills the installment grid for the record whose number is in TextBox8. Val gives 0 for
        ''' non-numeric text and 12 for "12abc". Each reader row is placed in the entry boxes,
        ''' numbered, appended by MakeDataSetCobranza, and then the boxes are cleared for the next
        ''' row.
        ''' </summary>
        Public Sub CargaFacturaCobrar()
            myDataSet2 = New DataSet()
            dr = sentDebitosProveedores.drfaccob(Val(TextBox8.Text))

            ' The table must be built before rows are appended, and the entry boxes are cleared so
            ' the first row does not mix with leftover values.
            MakeTableFpago()
            limpiaFormaPago()
            Try
                While dr.Read()
                    TxtMoneda16.Text = dr("cuota")
                    TxtMoneda16.TextoText(TxtMoneda16.Text)
                    TxtMoneda13.Text = dr("importe")
                    TxtMoneda13.TextoText(TxtMoneda13.Text)
                    TextBox25.Text = dr("vencimiento")
                    ' cuentacuota is a form field that is not reset here. The row read while it is
                    ' 0 gets number 0 and sets fechaPV from its due date. For example, starting at
                    ' 0, three rows are numbered 0, 1 and 2, leaving cuentacuota at 3.
                    If cuentacuota = 0 Then
                        NumericUpDown1.Value = 0
                        fechaPV = TextBox25.Text
                    Else
                        NumericUpDown1.Value = cuentacuota
                    End If
                    cuentacuota = cuentacuota + 1
                    MakeDataSetCobranza()
                    limpiaFormaPago()
                End While
            Finally
                ' The Finally block closes the reader and binds the grid to detCobranza even if
                ' reading fails. Any exception still propagates after the grid is bound.
                dr.Close()
                MakeDataStyleCobranza()
                DgCuotas.DataSource = myDataSet2.tables("detCobranza")
            End Try
        End Sub

        ''' <summary>
        ''' Runs only when saving is enabled and the button reads "&amp;Grabar". An unknown number
        ''' shows a message and returns focus, keeping the user in the box with Tag 0.
        ''' </summary>
        Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
            If cmdGrabar.Enabled = False Then Exit Sub
            If cmdGrabar.Text = "&Grabar" Then
                TextBox2.Text = TextBox2.Text.ToUpper
                Label10.Text = ""
                TextBox2.Tag = sentFuncion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", TextBox2.Text, Principal.EmpCodigo, True)
                If TextBox2.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    TextBox2.Focus()
                Else
                    Label10.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "PROVEEDOR", "NUMPROVEEDOR", TextBox2.Text, Principal.EmpCodigo, True)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Unlike the supplier check, this runs under either button caption. A type must first
        ''' exist, and it is then rejected when Validar_NumCodigo returns True for the condition
        ''' OTROS = 1.
        ''' </summary>
        Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
            If cmdGrabar.Enabled = False Then Exit Sub
            TextBox3.Text = TextBox3.Text.ToUpper()
            Label11.Text = ""
            TextBox3.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, Principal.EmpCodigo, True)
            If TextBox3.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox3.Focus()
                Exit Sub
            End If

            ' The typed number is trimmed and single quotes are doubled before being placed inside
            ' the SQL text. The company code is passed separately to complete the condition ending
            ' in CODEMPRESA =.
            If sentFuncion.Validar_NumCodigo("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO = '" & Replace(TextBox3.Text.Trim(), "'", "''") & "' AND OTROS = 1 AND CODEMPRESA = ", Principal.EmpCodigo) = True Then
                Mensaje("Tipo de comprobante no esta definido para este Movimiento")
                TextBox3.Tag = 0
                TextBox3.Text = ""
                TextBox3.Focus()
                Exit Sub
            End If
            Label11.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, Principal.EmpCodigo, True)

        End Sub


        ''' <summary>
        ''' Currency check for "&amp;Grabar" only. Once the currency is found, DecimalMoneda runs
        ''' before MonedaCotizacion.
        ''' </summary>
        Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
            If cmdGrabar.Enabled = False Then Exit Sub
            If cmdGrabar.Text = "&Grabar" Then
                Dim Descripcion As String

                TextBox4.Text = TextBox4.Text.ToUpper
                TextBox4.Text = TextBox4.Text.ToUpper
                Label16.Text = ""

                TextBox4.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox4.Text, Principal.EmpCodigo, True)
                If TextBox4.Tag = 0 Then
                    Mensaje("Codigo no existe...Verifique!!!")
                    TextBox4.Focus()
                Else
                    Descripcion = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox4.Text, Principal.EmpCodigo, True)
                    Label16.Text = Descripcion
                    DecimalMoneda()
                    MonedaCotizacion()
                End If

            End If

        End Sub

        ''' <summary>
        ''' Duplicate check for purchase vouchers, run for both "&amp;Grabar" and "&amp;GrabarMod.".
        ''' It needs a voucher type and a number. It searches COMPRAS for the same number, voucher
        ''' type code and supplier code by appending those conditions after the company code. An
        ''' unresolved Tag arrives here as 0.
        ''' </summary>
        Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
            If cmdGrabar.Enabled = False Then Exit Sub
            If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&GrabarMod." Then
                If TextBox3.Text.Trim() = "" Then
                    Mensaje("Ingrese el Tipo de Comprobante")
                    TextBox3.Focus()
                    Exit Sub
                End If
                If TextBox6.Text.Trim() = "" Then
                    Mensaje("Ingrese Numero de Comprobante")
                    TextBox6.Focus()
                    Exit Sub
                End If
                Dim nCodVenta As Long
                Dim nCodComprobante As Long = TextBox3.Tag
                Dim nCodProveedor As Long = TextBox2.Tag

                nCodVenta = sentFuncion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", TextBox6.Text.Trim(), Principal.EmpCodigo.ToString() & " AND CODCOMPROBANTE = " & nCodComprobante & " AND CODPROVEEDOR = " & nCodProveedor & "", True)

                ' A match only warns and returns focus; the number stays in the box.
                If nCodVenta > 0 Then
                    Mensaje("Comprobante de Compras ya Existe")
                    TextBox6.Focus()
                End If

            End If
        End Sub

        ''' <summary>
        ''' Responsible check that runs under any button caption. A description of "0" is taken as
        ''' not found, and in that case the box and its label are cleared.
        ''' </summary>
        Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
            If Not cmdGrabar.Enabled Then Exit Sub
            Dim Descripcion As String
            TextBox5.Text = TextBox5.Text.ToUpper()
            Label17.Text = ""
            Descripcion = sentFuncion.Descripcion_Tabla("DESRESPONSABLE", "RESPONSABLE", "NUMRESPONSABLE", TextBox5.Text.Trim(), Principal.EmpCodigo, True)
            If Descripcion = "0" Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox5.Text = ""
                TextBox5.Focus()
                Label17.Text = ""
                Exit Sub
            End If
            Label17.Text = Descripcion
        End Sub

        ''' <summary>
        ''' An empty branch is allowed and skips the check. A branch that is not found leaves Tag at
        ''' 0 and returns focus; the label is not updated here.
        ''' </summary>
        Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
            If cmdGrabar.Enabled = False Then Exit Sub
            If TextBox17.Text.Length = 0 Then
                Exit Sub
            End If
            TextBox17.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, Principal.EmpCodigo, True)
            If TextBox17.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox17.Focus()
            End If
        End Sub

        ''' <summary>
        ''' Rejects a blank discount, returning focus to the box.
        ''' </summary>
        Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
            If cmdGrabar.Enabled = False Then Exit Sub
            If TxtMoneda3.Text = "" Then
                Mensaje("Debe ingresar un monto de descuento")
                TxtMoneda3.Focus()
                Exit Sub
            End If

        End Sub

        ''' <summary>
        ''' Rejects a blank exempt amount, returning focus to the box.
        ''' </summary>
        Private Sub TxtMoneda6_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
            If cmdGrabar.Enabled = False Then Exit Sub

            If TxtMoneda6.Text = "" Then
                Mensaje("Debe cargar un monto para Total Exenta")
                TxtMoneda6.Focus()
                Exit Sub
            End If
        End Sub

        ''' <summary>
        ''' Rejects a blank taxed amount, returning focus to the box.
        ''' </summary>
        Private Sub TxtMoneda9_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
            If cmdGrabar.Enabled = False Then Exit Sub

            If TxtMoneda9.Text = "" Then
                Mensaje("Debe ingresar un Total Gravada")
                TxtMoneda9.Focus()
                Exit Sub
            End If


        End Sub

        ''' <summary>
        ''' Recalculates the total once the tax box loses focus with its final value.
        ''' </summary>
        Private Sub TxtMoneda8_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

            totales()

        End Sub

        ''' <summary>
        ''' Computes total = exempt + taxed + tax − discount into TxtMoneda7. For example, 100 + 200
        ''' + 42 − 10 gives 332. Blank boxes count as 0, and text that does not convert to Decimal
        ''' raises an exception.
        ''' </summary>
        Private Sub totales()
            Dim tot1 As Decimal
            Dim tot2 As Decimal
            Dim exenta As Decimal
            Dim ivaa As Decimal

            'Exenta
            If TxtMoneda6.Text.Length = 0 Then
                TxtMoneda6.TxtMonedaBase = 0
            End If
            'Gravada
            If TxtMoneda9.Text.Length = 0 Then
                TxtMoneda9.TxtMonedaBase = 0
            End If

            If TxtMoneda6.Text <> "" Then
                exenta = TxtMoneda6.Text
            End If
            If TxtMoneda9.Text <> "" Then
                tot2 = TxtMoneda9.Text
            End If

            'descuento
            If TxtMoneda3.Text.Trim() <> "" Then
                tot1 = TxtMoneda3.Text
            Else
                tot1 = 0
            End If

            'Iva
            If TxtMoneda8.Text.Trim() <> "" Then
                ivaa = TxtMoneda8.Text
            Else
                ivaa = 0
            End If

            ' The Decimal locals start at 0, so exempt or taxed amounts left blank simply add
            ' nothing.
            Dim total As Decimal = exenta + tot2 + ivaa - tot1

            TxtMoneda7.Text = total
            TxtMoneda7.TextoText(TxtMoneda7.Text)
            ' Expects detcobranza to exist already. When it has rows and a first due date is set,
            ' GeneraCuotas rebuilds the installments from the new total.
            If detcobranza.Rows.Count <> 0 Then
                If TextBox22.Text.Trim() <> "" Then
                    GeneraCuotas()
                End If

            End If

        End Sub

        ''' <summary>
        ''' Binds Label16 and TextBox4's Text and Tag to the default currency returned by
        ''' Predeterminado, ranked by PRIORIDAD, then loads its exchange rate. Any error is
        ''' swallowed by the empty Catch. Either way, Finally warns when no currency number ended up
        ''' in the box.
        ''' </summary>
        Private Sub MonedaPredeterminada()

            Try
                Dim PredeterminadoDS As New DataSet
                'se mandan 3 parametros Codigo, numero y descripcion_codtabla, numerotbla y desripcion
                PredeterminadoDS = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")

                ' Clearing the old bindings first matters, because adding a second binding for the
                ' same property throws, which would happen on any repeat call.
                TextBox4.DataBindings.Clear()
                Label16.DataBindings.Clear()
                Label16.DataBindings.Add(New Binding("Text", PredeterminadoDS, "Table.DESMONEDA"))
                TextBox4.DataBindings.Add(New Binding("Text", PredeterminadoDS, "Table.NUMMONEDA"))
                TextBox4.DataBindings.Add(New Binding("Tag", PredeterminadoDS, "Table.CODMONEDA"))

                ' The Tag already holds the bound row's CODMONEDA at this point, so codmoneda is
                ' set before MonedaCotizacion runs.
                codmoneda = TextBox4.Tag
                MonedaCotizacion()


            Catch

            Finally
                If TextBox4.Text = "" Then
                    Mensaje("No existe una moneda predeterminada, por favor ingrese una")
                End If
            End Try

        End Sub

        ''' <summary>
        ''' Same binding pattern for the default cost centre (TextBox12 and Label29), ranked by
        ''' PRIORIDAD, with no follow-up call. It warns when nothing was bound.
        ''' </summary>
        Private Sub CentroCostoPredeterminada()

            Try
                Dim PredeterminadoDS As New DataSet
                'se mandan 3 parametros Codigo, numero y descripcion_codtabla, numerotbla y desripcion
                PredeterminadoDS = sentFuncion.Predeterminado("CODCENTRO", "NUMCENTRO", "DESCENTRO", "CENTROCOSTO", Principal.EmpCodigo, "PRIORIDAD")

                TextBox12.DataBindings.Clear()
                Label29.DataBindings.Clear()
                Label29.DataBindings.Add(New Binding("Text", PredeterminadoDS, "Table.DESCENTRO"))
                TextBox12.DataBindings.Add(New Binding("Text", PredeterminadoDS, "Table.NUMCENTRO"))
                TextBox12.DataBindings.Add(New Binding("Tag", PredeterminadoDS, "Table.CODCENTRO"))


            Catch

            Finally
                If TextBox12.Text = "" Then
                    Mensaje("No existe un centro de costo predeterminado, por favor ingrese uno")
                End If
            End Try

        End Sub

        ''' <summary>
        ''' Same pattern for the default expense type (TextBox1 and Label21), but this one passes
        ''' the PREDETERMINADO column instead of PRIORIDAD.
        ''' </summary>
        Private Sub TipoGastoPredeterminado()

            Try
                Dim PredeterminadoDS As New DataSet
                'se mandan 3 parametros Codigo, numero y descripcion_codtabla, numerotbla y desripcion
                PredeterminadoDS = sentFuncion.Predeterminado("CODTIPOGASTODET", "NUMTIPOGASTODET", "DESTIPOGASTODET", "TIPOGASTODET", Principal.EmpCodigo, "PREDETERMINADO")

                TextBox1.DataBindings.Clear()
                Label21.DataBindings.Clear()
                Label21.DataBindings.Add(New Binding("Text", PredeterminadoDS, "Table.DESTIPOGASTODET"))
                TextBox1.DataBindings.Add(New Binding("Text", PredeterminadoDS, "Table.NUMTIPOGASTODET"))
                TextBox1.DataBindings.Add(New Binding("Tag", PredeterminadoDS, "Table.CODTIPOGASTODET"))

            Catch

            Finally
                If TextBox1.Text = "" Then
                    Mensaje("No existe un Tipo de Gasto predeterminado, por favor ingrese uno")
                End If
            End Try

        End Sub


    End Class
End Namespace
