' Keyboard handling for a stock delivery-with-remission form: each KeyPress handler filters
' characters, moves focus to the next field on Enter (code 13), and on an asterisk (code 42) runs
' a table lookup and copies the chosen key, number or description into the box, its Tag or a
' label. Lookups pass their result back through the shared values Campo_clave_tablas,
' Campo_numero_tablas and Campo_descripcion_tablas, which each handler reads right after the call,
' so no other lookup may run in between. Focus moves in chains such as TextBox14, 15, 16, 18, 19,
' 20, 21, 22, then Button2, and TextBox29, 30, 31, 32, 33, 37, then 40. TextBox3_Validated checks
' the chosen voucher type, sets the venta/transf flags and reads nrotimbrado into Timbrado.
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class EntregaMercaderiaRemisionCOPIA2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reader opened in TextBox3_Validated and closed in that method's Finally block, so it never
    ''' stays open between validations.
    ''' </summary>
    Dim dr As SqlDataReader
    Dim numero As String
    Dim con As Integer
    ''' <summary>
    ''' Holds nrotimbrado from the last row read by TextBox3_Validated; it keeps its old value when
    ''' the read fails or returns no rows.
    ''' </summary>
    Dim Timbrado As String

    ''' <summary>
    ''' WithEvents lets Handles clauses in this class bind directly to these controls' events.
    ''' </summary>
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Rejects any key outside the whitelist; Enter jumps to TxtMoneda13 and an asterisk opens the
    ''' branch lookup.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim strlista As Object
        ' Allowed set: Spanish letters including ñ and accented vowels, the symbols / & # @,
        ' digits, backspace, Enter, space and the asterisk that triggers the lookup.
        strlista = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " *"
        ' InStr returns 0 when the typed character is not in the list; setting KeyAscii to 0 marks
        ' the key as rejected for the final check.
        If InStr(strlista, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda13.Focus()
            End If
            If KeyAscii = 42 Then
                ' Cleared first so that the asterisk itself is swallowed and never appears in the
                ' box.
                KeyAscii = 0

                buscar_tabla("SUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "DESSUCURSAL")
                ' This call and the next one differ only in the first column name: one fills Text
                ' with the branch number and the other fills Tag with its code, both looked up
                ' from Campo_clave_tablas.
                TextBox8.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Campo_clave_tablas, EmpCodigo, True)
                TextBox8.Tag = sentFuncion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Campo_clave_tablas, EmpCodigo, True)
            End If
        End If
        ' Every handler ends this way: a zero KeyAscii becomes e.Handled = True, which stops the
        ' TextBox from inserting the character.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then

            ' Enter on an empty box is treated as the end of data entry, so the user is asked to
            ' save; MessageBoxDefaultButton.Button2 makes No the default answer.
            If TextBox9.Text = "" Then

                If MessageBox.Show("Desea grabar la Entrega con Remisión?", "ATENCIÓN", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                    ' Yes only moves focus to the save button; nothing is saved until cmdGrabar is
                    ' activated.
                    cmdGrabar.Focus()

                Else

                    TextBox9.Focus()

                End If

            Else

                ' A non-empty box continues to TxtMoneda4 instead of asking about saving.
                TxtMoneda4.Focus()

            End If

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' On an asterisk, runs the line lookup and rebinds the box's Text to the NUMCODIGO column of
    ''' the DataSet returned for the chosen key; Tag keeps that key.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox15.Focus()
        End If
        ' This check is not limited by a whitelist, so an asterisk always starts the lookup here.
        If KeyAscii = 42 Then

            Dim dt As New DataSet
            buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA")
            ' Bindings must be cleared before adding one, because a second binding on the same
            ' Text property throws an ArgumentException.
            TextBox14.DataBindings.Clear()
            dt.Dispose()
            dt.Clear()
            dt = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", Campo_clave_tablas, EmpCodigo)
            ' "Table.NUMCODIGO" binds to column NUMCODIGO of the DataSet's table named Table; the
            ' bound value is then trimmed into Text.
            TextBox14.DataBindings.Add(New Binding("Text", dt, "Table.NUMCODIGO"))
            TextBox14.Text = TextBox14.Text.Trim
            TextBox14.Tag = Campo_clave_tablas
            ' Swallows the asterisk so it is not typed after the lookup result.
            e.Handled = True

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same line lookup as TextBox14, with Enter moving on to TextBox16.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox16.Focus()
        End If
        If KeyAscii = 42 Then

            Dim dt As New DataSet
            buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA")
            TextBox15.DataBindings.Clear()
            dt.Dispose()
            dt.Clear()
            dt = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", Campo_clave_tablas, EmpCodigo)
            TextBox15.DataBindings.Add(New Binding("Text", dt, "Table.NUMCODIGO"))
            TextBox15.Text = TextBox15.Text.Trim
            TextBox15.Tag = Campo_clave_tablas
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim strlista As Object
        strlista = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " *"
        If InStr(strlista, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TextBox17.Tag = Campo_clave_tablas
                    TextBox17.Text = Campo_numero_tablas
                    Label31.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Category lookup on RUBRO, bound the same way as the line boxes; Enter moves on to TextBox19.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox19.Focus()
        End If
        If KeyAscii = 42 Then

            Dim dt As New DataSet
            buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO")
            TextBox18.DataBindings.Clear()
            dt.Dispose()
            dt.Clear()
            dt = sentFuncion.DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", Campo_clave_tablas, EmpCodigo)
            TextBox18.DataBindings.Add(New Binding("Text", dt, "Table.NUMCODIGO"))
            TextBox18.Text = TextBox18.Text.Trim
            TextBox18.Tag = Campo_clave_tablas
            e.Handled = True

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same RUBRO lookup as TextBox18; Enter moves on to TextBox18, which makes TextBox16 come
    ''' before TextBox18 in the focus chain.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox18.Focus()
        End If
        If KeyAscii = 42 Then
            Dim dt As New DataSet
            buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO")
            TextBox16.DataBindings.Clear()
            dt.Dispose()
            dt.Clear()
            dt = sentFuncion.DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", Campo_clave_tablas, EmpCodigo)
            TextBox16.DataBindings.Add(New Binding("Text", dt, "Table.NUMCODIGO"))
            TextBox16.Text = TextBox16.Text.Trim
            TextBox16.Tag = Campo_clave_tablas
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Keys are filtered against StringCadena; because the asterisk test below runs after this
        ' filter, the lookup only fires when StringCadena contains an asterisk, otherwise KeyAscii
        ' is already 0.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox20.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Dim dtventa As New DataSet
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            TextBox19.DataBindings.Clear()
            dtventa.Dispose()
            dtventa.Clear()
            ' Val turns the shared key into a number before the query; unlike the VENTAS boxes,
            ' this handler does not copy the key into Tag.
            dtventa = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(Campo_clave_tablas), EmpCodigo)
            TextBox19.DataBindings.Add(New Binding("Text", dtventa, "Table.NUMCODIGO"))
            TextBox19.Text = TextBox19.Text.Trim

            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Voucher type lookup identical to TextBox19's, with Enter moving on to TextBox22.
    ''' </summary>
    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox22.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Dim dtventa As New DataSet
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            TextBox21.DataBindings.Clear()
            dtventa.Dispose()
            dtventa.Clear()
            dtventa = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(Campo_clave_tablas), EmpCodigo)
            TextBox21.DataBindings.Add(New Binding("Text", dtventa, "Table.NUMCODIGO"))
            TextBox21.Text = TextBox21.Text.Trim

            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Looks up a sale in VENTAS by its code, binds the sale number into Text and keeps the sale
    ''' code in Tag.
    ''' </summary>
    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox21.Focus()
        End If
        If KeyAscii = 42 Then
            Dim dtventa As New DataSet
            buscar_tabla("VENTAS", "NUMVENTA", "CODVENTA", "NUMVENTA")
            TextBox20.DataBindings.Clear()
            dtventa.Dispose()
            dtventa.Clear()
            dtventa = sentFuncion.DsRecorrerTabla("NUMVENTA", "VENTAS", "CODVENTA", Val(Campo_clave_tablas), EmpCodigo)
            TextBox20.DataBindings.Add(New Binding("Text", dtventa, "Table.NUMCODIGO"))
            TextBox20.Text = TextBox20.Text.Trim
            TextBox20.Tag = Campo_clave_tablas
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same sale lookup as TextBox20; Enter ends this chain at Button2.
    ''' </summary>
    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Button2.Focus()
        End If
        If KeyAscii = 42 Then
            Dim dtventa As New DataSet
            buscar_tabla("VENTAS", "NUMVENTA", "CODVENTA", "NUMVENTA")
            TextBox22.DataBindings.Clear()
            dtventa.Dispose()
            dtventa.Clear()
            dtventa = sentFuncion.DsRecorrerTabla("NUMVENTA", "VENTAS", "CODVENTA", Val(Campo_clave_tablas), EmpCodigo)
            TextBox22.DataBindings.Add(New Binding("Text", dtventa, "Table.NUMCODIGO"))
            TextBox22.Text = TextBox22.Text.Trim
            TextBox22.Tag = Campo_clave_tablas
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter goes to cmdGrabar when the box is checked and back to TextBox9 when it is not.
    ''' </summary>
    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            If Not CheckBox1.Checked Then
                TextBox9.Focus()
            Else
                cmdGrabar.Focus()

            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    End Sub
    ''' <summary>
    ''' Enter runs Calculos, puts the marker text "linea" in txtFocus and focuses it; the Enter key
    ''' itself is swallowed.
    ''' </summary>
    Private Sub TxtMoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Calculos()
            txtFocus.Text = "linea"
            txtFocus.Focus()
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Only digits, backspace, Enter and space are accepted; Enter moves on to TextBox30.
    ''' </summary>
    Private Sub TextBox29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim strlista As String
        strlista = "0123456789" & vbBack & vbCr & " "
        If InStr(strlista, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox30.Focus()

            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Date-style input: before a digit is added at length 2 or 5, a slash is appended, so typing
    ''' 1,2,0,3,2,4 gives "12/03/24". Other keys pass through unfiltered.
    ''' </summary>
    Private Sub TextBox30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox30.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii >= 48 And KeyAscii <= 57 Then
            ' Length is checked before the typed digit goes in, so the slash lands at positions 3
            ' and 6.
            If TextBox30.Text.Length = 2 Or TextBox30.Text.Length = 5 Then
                TextBox30.AppendText("/")
            End If
        End If
        If KeyAscii = 13 Then
            TextBox31.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same slash insertion as TextBox30; Enter moves on to TextBox32.
    ''' </summary>
    Private Sub TextBox31_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox31.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii >= 48 And KeyAscii <= 57 Then
            If TextBox31.Text.Length = 2 Or TextBox31.Text.Length = 5 Then
                TextBox31.AppendText("/")
            End If
        End If
        If KeyAscii = 13 Then
            TextBox32.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Vehicle lookup; as with TextBox19, the asterisk branch only runs when StringCadena allows
    ''' the asterisk.
    ''' </summary>
    Private Sub TextBox32_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox32.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox33.Focus()

            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("VEHICULOS", "DESVEHICULO", "CODVEHICULO", "NUMVEHICULO", "Vehiculo", "", "", "", "", "", "", "", "", "", "", "")
            ' A zero key is treated as no selection, so the box keeps its previous Text and Tag.
            If Not Campo_clave_tablas = 0 Then
                TextBox32.Tag = Campo_clave_tablas
                TextBox32.Text = Campo_numero_tablas
            End If
            KeyAscii = 0

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Driver lookup built the same way as the vehicle one; Enter moves on to TextBox37.
    ''' </summary>
    Private Sub TextBox33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox37.Focus()

            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("CHOFERES", "DESCHOFER", "CODCHOFER", "NUMCHOFER", "Chofer", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox33.Tag = Campo_clave_tablas
                TextBox33.Text = Campo_numero_tablas
            End If
            KeyAscii = 0

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Voucher type lookup limited to types with REMISION = 1; the filter ends with an open
    ''' CODEMPRESA comparison passed to Buscar_Tabla_Ultimo.
    ''' </summary>
    Private Sub TextBox35_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox35.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox32.Focus()

            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", " REMISION = 1 " & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox35.Tag = Campo_clave_tablas
                TextBox35.Text = Campo_numero_tablas
            End If
            KeyAscii = 0

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox37_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox37.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Uses the same whitelist as TextBox8; the asterisk fills Tag with the branch code, Text
        ' with its number and Label59 with its description.
        Dim strlista As Object
        strlista = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " *"
        If InStr(strlista, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox40.Focus()
            End If
            If KeyAscii = 42 Then
                KeyAscii = 0

                buscar_tabla("SUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "DESSUCURSAL")
                TextBox37.Tag = sentFuncion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Campo_clave_tablas, EmpCodigo, True)
                TextBox37.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Campo_clave_tablas, EmpCodigo, True)
                Label59.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Campo_clave_tablas, EmpCodigo, True)
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter skips to TextBox9 when a transfer order is entered, otherwise goes to TextBox39; the
    ''' asterisk lookup needs StringNumero to accept the asterisk.
    ''' </summary>
    Private Sub TextBox38_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox38.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringNumero, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                If Not TextBox38.Text.Trim = "" Then
                    TextBox9.Focus()
                Else
                    TextBox39.Focus()
                End If
                KeyAscii = 0
            End If
            If KeyAscii = 42 Then
                ' Orders are only searched once TextBox4.Tag holds a sale code above zero, because
                ' the filter uses that code through CLng.
                If Me.TextBox4.Tag > 0 Then
                    ' Joins transfer orders with voucher types, shows the date formatted with
                    ' style 103 (dd/mm/yyyy) as the description, and adds the voucher number as an
                    ' extra column.
                    Buscar_Tabla_Ultimo("ORDENTRANSFERENCIA OT inner join TIPOCOMPROBANTE TC on OT.CODCOMPROBANTE = TC.CODCOMPROBANTE ", "convert(varchar(10), OT.FECHA, 103)", "OT.CODORDENTRANSFER", "OT.NUMORDEN", "Buscar Orden de Transferencia", "OT.CODVENTA = " & CLng(Me.TextBox4.Tag) & " and OT.CODEMPRESA = ", "", "", "TC.NUMTIPOCOMPRO", "Tipo Comprobante", "", "", "", "", "", "")
                    If Not Campo_clave_tablas = 0 Then
                        TextBox38.Text = Campo_numero_tablas
                        TextBox38.Tag = Campo_clave_tablas
                        Label61.Text = Campo_descripcion_tablas
                    End If
                End If
                KeyAscii = 0
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to TxtMoneda13, where pressing Enter again runs Calculos.
    ''' </summary>
    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda13.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Bound to TxtMoneda4.KeyPress but has no body, so every key reaches the box unchanged.
    ''' </summary>
    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress

    End Sub
    Private Sub GroupBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up goes back to TextBox4; Down goes to cmdGrabar only when the box is checked and otherwise
    ''' keeps focus on CheckBox1.
    ''' </summary>
    Private Sub CheckBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox4.Focus()
            Case System.Windows.Forms.Keys.Down
                If Me.CheckBox1.Checked Then
                    cmdGrabar.Focus()
                Else
                    Me.CheckBox1.Focus()
                End If
        End Select
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The result of the shared validation helper is passed to Mensaje before the checks below,
        ' which rely on TextBox3.Tag and Label20.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        If TextBox3.Text.Length > 0 Then
            If Not TextBox3.Tag = 0 Then
                ' Yields the voucher code only if some VENTAS row uses it; the next query does the
                ' same against TRANFERENCIA, and each result serves as a usage flag.
                Dim ventas As Integer = sentFuncion.ExecuteScalar("SELECT  CODCOMPROBANTE FROM TIPOCOMPROBANTE TC WHERE EXISTS (SELECT DISTINCT CODCOMPROBANTE FROM VENTAS V WHERE V.CODCOMPROBANTE = TC.CODCOMPROBANTE ) AND TC.CODCOMPROBANTE = " & CLng(TextBox3.Tag))
                Dim transferencia As Integer = sentFuncion.ExecuteScalar("SELECT  CODCOMPROBANTE FROM TIPOCOMPROBANTE TC WHERE EXISTS (SELECT DISTINCT CODCOMPROBANTE FROM TRANFERENCIA T WHERE T.CODCOMPROBANTE = TC.CODCOMPROBANTE ) AND TC.CODCOMPROBANTE = " & CLng(TextBox3.Tag))
                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo, True)
                ' An empty description causes the no-number-range message and resets the code,
                ' label and focus.
                If Label20.Text = "" Then
                    Mensaje("Este comprobante no tiene un rango de numero asignado")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                End If
                venta = 0
                transf = 0
                ' Sales take priority: if the type appears in both tables, venta becomes 1 and
                ' transf stays 0.
                If ventas > 0 Then
                    venta = 1
                ElseIf transferencia > 0 Then
                    transf = 1
                End If
                ' A type used in neither table is rejected for this screen and the fields are
                ' cleared as above.
                If venta = 0 And transf = 0 Then
                    Mensaje("Este comprobante no se puede utilizar en esta PANTALLA")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                End If
            End If
        End If

        ' Cleared before each lookup of the latest numbering data.
        nomImpresora = ""

        Try
            ' Runs even when the code was just reset, passing the current Tag with machine IP,
            ' company and branch; the While loop keeps the nrotimbrado of the last row read.
            dr = sentdetpc.Ultimo(TextBox3.Tag, IpMaquina, EmpCodigo, SucCodigo)

            Try
                While dr.Read()
                    Timbrado = dr.Item("nrotimbrado")
                End While
            Catch
            Finally
                ' Finally closes the reader even if a row lacks nrotimbrado, and the outer empty
                ' Catch hides errors from Ultimo itself.
                dr.Close()
            End Try
        Catch
        End Try

    End Sub

End Class
End Namespace
