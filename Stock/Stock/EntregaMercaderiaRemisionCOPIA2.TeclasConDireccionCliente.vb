' Handles the keyboard for a delivery-with-remission form. KeyPress handlers filter the characters
' each box accepts, move focus along a fixed order on Enter, and open table lookups when "*" is
' pressed. Lookups pass their result through the shared fields Campo_clave_tablas,
' Campo_numero_tablas and Campo_descripcion_tablas; a control's Tag receives the internal key and
' its Text the visible number. Other handlers check the delivered quantity in TxtMoneda13 before
' running Calculos or CalculosOriginal, and validate the voucher type in TextBox3 before loading
' NroTimbrado. ClienteTieneDireccion asks the database whether a sale's client has an address.
' Option Compare Text makes InStr and comparisons such as CargarSINOP = "NO" case-insensitive.
Option Compare Text

Imports System.Data.SqlClient

Namespace stock
Partial Public Class EntregaMercaderiaRemisionCOPIA2
    Inherits System.Windows.Forms.Form

#Region "Leave_KeyPress_KeyDown"


    ''' <summary>
    ''' Most handlers here share one pattern: the key code goes into KeyAscii, a rejected key is set
    ''' to 0, and the closing check turns 0 into e.Handled = True so the character never reaches the
    ''' box. This box accepts letters, accented vowels, digits, / &amp; # @, space, backspace, Enter
    ''' and "*". Enter jumps to TxtMoneda13, and "*" opens the branch lookup.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim StringLetra_sin_adicionales As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(StringLetra_sin_adicionales, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda13.Focus()
            End If
            If KeyAscii = 42 Then
                ' Zeroing the key first keeps the asterisk out of the box, because the text is
                ' replaced right after.
                KeyAscii = 0
                buscar_tabla("SUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "DESSUCURSAL")
                ' The lookup's key is matched against NUMSUCURSAL, not CODSUCURSAL. Text gets that
                ' number back and Tag gets the matching CODSUCURSAL.
                TextBox8.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Campo_clave_tablas, EmpCodigo)
                TextBox8.Tag = sentFuncion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Campo_clave_tablas, EmpCodigo)
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' On Enter, an empty box asks whether to save. A filled box moves on to TxtMoneda4.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If TextBox9.Text = "" Then
                ' Button2 is the default, so pressing Enter again on the dialog answers No and
                ' leaves focus in TextBox9.
                If MessageBox.Show("Desea grabar la Entrega con Remisión?", "ATENCIÓN", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    cmdGrabar.Focus()
                Else
                    TextBox9.Focus()
                End If
            Else
                TxtMoneda4.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter moves to TextBox15. "*" opens the LINEA lookup and binds the box to the number it
    ''' finds.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox15.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA")
            ' Old bindings are removed first. WinForms does not allow two bindings on the same
            ' Text property, so a second "*" press would fail without this.
            TextBox14.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", Campo_clave_tablas, EmpCodigo)
            ' Text is bound to column NUMCODIGO of the table named "Table" in the returned
            ' DataSet. Tag separately keeps the raw lookup key.
            TextBox14.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox14.Text = TextBox14.Text.Trim
            TextBox14.Tag = Campo_clave_tablas
            ' The asterisk is marked handled here, so it is not typed into the box after the
            ' binding fills it.
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same LINEA lookup and binding steps as TextBox14. Enter continues the chain to TextBox16.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox16.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA")
            TextBox15.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", Campo_clave_tablas, EmpCodigo)
            TextBox15.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox15.Text = TextBox15.Text.Trim
            TextBox15.Tag = Campo_clave_tablas
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Uses the same character set as TextBox8. Enter goes to TextBox2, and "*" uses
    ''' Buscar_Tabla_Ultimo, which reports number and description as well as key.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim StringLetra_sin_adicionales As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(StringLetra_sin_adicionales, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "")
                ' A key of 0 counts as no selection. Tag, Text and Label31 then keep their
                ' previous values.
                If Campo_clave_tablas = 0 Then
                Else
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
    ''' RUBRO lookup with the same binding steps as TextBox14. Enter moves to TextBox19.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox19.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO")
            TextBox18.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", Campo_clave_tablas, EmpCodigo)
            TextBox18.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox18.Text = TextBox18.Text.Trim
            TextBox18.Tag = Campo_clave_tablas
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same RUBRO lookup as TextBox18. Enter leads into TextBox18, so the order runs 14, 15, 16,
    ''' 18, 19.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox18.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO")
            TextBox16.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", Campo_clave_tablas, EmpCodigo)
            TextBox16.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox16.Text = TextBox16.Text.Trim
            TextBox16.Tag = Campo_clave_tablas
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Characters are filtered by StringCadena. The "*" branch below sits outside the filter, but
    ''' it is reached only when StringCadena accepts "*", because a rejected key has already been
    ''' zeroed.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox20.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Dim ds As New DataSet
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            TextBox19.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ' Val turns the lookup key into a number before it is passed as the search value.
            ds = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(Campo_clave_tablas), EmpCodigo)
            TextBox19.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox19.Text = TextBox19.Text.Trim
            ' Unlike TextBox20, this handler does not set Tag, so Tag keeps whatever it held
            ' before.
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same voucher-type lookup as TextBox19. Enter moves to TextBox22.
    ''' </summary>
    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox22.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Dim ds As New DataSet
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            TextBox21.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(Campo_clave_tablas), EmpCodigo)
            TextBox21.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox21.Text = TextBox21.Text.Trim
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Looks up a sale in VENTAS by NUMVENTA. Tag keeps the key and Text is bound to the number;
    ''' Enter moves to TextBox21.
    ''' </summary>
    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox21.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            buscar_tabla("VENTAS", "NUMVENTA", "CODVENTA", "NUMVENTA")
            TextBox20.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMVENTA", "VENTAS", "CODVENTA", Val(Campo_clave_tablas), EmpCodigo)
            TextBox20.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox20.Text = TextBox20.Text.Trim
            TextBox20.Tag = Campo_clave_tablas
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same sale lookup as TextBox20. This is the last box of its chain, and Enter sends focus to
    ''' Button2.
    ''' </summary>
    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Button2.Focus()
        End If
        If KeyAscii = 42 Then
            Dim ds As New DataSet
            buscar_tabla("VENTAS", "NUMVENTA", "CODVENTA", "NUMVENTA")
            TextBox22.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMVENTA", "VENTAS", "CODVENTA", Val(Campo_clave_tablas), EmpCodigo)
            TextBox22.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox22.Text = TextBox22.Text.Trim
            TextBox22.Tag = Campo_clave_tablas
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' On Enter, an unchecked box sends focus to TextBox9 so remission data can be typed. A checked
    ''' box goes straight to cmdGrabar.
    ''' </summary>
    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If CheckBox1.Checked = False Then
                TextBox9.Focus()
            Else
                cmdGrabar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
    End Sub
    ''' <summary>
    ''' Enter stores the typed quantity in the shared field cantEntrega, compares it with
    ''' TxtMoneda14, and then runs one of two calculation routines.
    ''' </summary>
    Private Sub TxtMoneda13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim disponible As Decimal
        If KeyAscii = 13 Then
            cantEntrega = CDec(TxtMoneda13.Text)

            disponible = CDec(TxtMoneda14.Text)
            ' When CargarSINOP is "NO" (any letter case), the quantity must equal the prepared
            ' amount. For example, if 10 is prepared and 8 is typed, a message appears, the box is
            ' reset to 10 through Text and TextoSQL, and focus returns here.
            If CargarSINOP = "NO" Then
                If cantEntrega <> disponible Then
                    Mensaje("Debe de entregar la cantidad preparada." & vbCrLf & "Verifique!")
                    TxtMoneda13.Text = CStr(disponible)
                    TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                    TxtMoneda13.Focus()
                    ' Leaving here skips the final check, so this Enter is not marked handled.
                    Exit Sub
                End If
            End If

            ' The same flag that requires an exact quantity also selects Calculos. Any other value
            ' of CargarSINOP uses CalculosOriginal.
            If CargarSINOP = "NO" Then
                Calculos()
            Else
                CalculosOriginal()
            End If

            ' txtFocus gets the text "linea" before it takes focus. The Enter key is then
            ' swallowed.
            txtFocus.Text = "linea"
            txtFocus.Focus()
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Only digits, backspace, Enter and space get through. Enter moves to TextBox30.
    ''' </summary>
    Private Sub TextBox29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim SoloNumeros As String = "0123456789" & Chr(8) & Chr(13) & " "
        If InStr(SoloNumeros, Chr(KeyAscii)) = 0 Then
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
    Private Sub TextBox30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox30.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' 48 to 57 are the codes of "0" to "9".
        If KeyAscii >= 48 And KeyAscii <= 57 Then
            ' A slash is appended before the third and sixth character. For example, typing eight
            ' digits in a row yields "nn/nn/nnnn". Only a digit triggers the slash at those
            ' lengths, so a typed "/" or Enter adds none.
            If (TextBox30.Text.Length = 2 Or TextBox30.Text.Length = 5) Then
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
    Private Sub TextBox31_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox31.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii >= 48 And KeyAscii <= 57 Then
            ' Uses the same slash mask as TextBox30: a slash is appended when the text is 2 or 5
            ' characters long and the key is a digit.
            If (TextBox31.Text.Length = 2 Or TextBox31.Text.Length = 5) Then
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
    ''' Picks a vehicle with Buscar_Tabla_Ultimo. Tag gets its key and Text its number, and a key of
    ''' 0 changes nothing. Enter moves to TextBox33.
    ''' </summary>
    Private Sub TextBox32_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox32.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox33.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("VEHICULOS", "DESVEHICULO", "CODVEHICULO", "NUMVEHICULO", "Vehiculo", "")
            If Campo_clave_tablas = 0 Then
            Else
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
    ''' Same pattern as TextBox32 for drivers. Enter moves to TextBox37.
    ''' </summary>
    Private Sub TextBox33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox37.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("CHOFERES", "DESCHOFER", "CODCHOFER", "NUMCHOFER", "Chofer", "")
            If Campo_clave_tablas = 0 Then
            Else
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
    ''' Voucher-type lookup through Buscar_Tabla_Ultimo. Enter starts the chain 29, 30, 31, 32, 33,
    ''' 37, 38.
    ''' </summary>
    Private Sub TextBox35_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox35.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox29.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", "")
            If Campo_clave_tablas = 0 Then
            Else
                TextBox35.Tag = Campo_clave_tablas
                TextBox35.Text = Campo_numero_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Branch lookup like TextBox8. Here Label59 also shows the branch description, and Enter moves
    ''' to TextBox38.
    ''' </summary>
    Private Sub TextBox37_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox37.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim StringLetra_sin_adicionales As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(StringLetra_sin_adicionales, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox38.Focus()
            End If
            If KeyAscii = 42 Then
                KeyAscii = 0
                buscar_tabla("SUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "DESSUCURSAL")
                ' Three separate queries read CODSUCURSAL, NUMSUCURSAL and DESSUCURSAL for the row
                ' whose NUMSUCURSAL equals the lookup key.
                TextBox37.Tag = sentFuncion.Descripcion_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Campo_clave_tablas, EmpCodigo)
                TextBox37.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Campo_clave_tablas, EmpCodigo)
                Label59.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Campo_clave_tablas, EmpCodigo)
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Characters are filtered by StringNumero. Enter and "*" are both consumed here rather than
    ''' typed.
    ''' </summary>
    Private Sub TextBox38_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox38.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringNumero, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' A filled order number skips ahead to TextBox9. An empty one moves to TextBox39.
                If TextBox38.Text.Trim <> "" Then
                    TextBox9.Focus()
                Else
                    TextBox39.Focus()
                End If
                KeyAscii = 0
            End If
            If KeyAscii = 42 Then
                ' The search runs only when TextBox4.Tag holds a positive sale key. A zero Tag
                ' leaves the box unchanged.
                If TextBox4.Tag > 0 Then
                    ' Lists transfer orders of that sale joined to their voucher type. The
                    ' description column is the order date in SQL Server style 103 (dd/mm/yyyy).
                    ' The filter text ends at "OT.CODEMPRESA = " with no value, so it is complete
                    ' only once the lookup appends one.
                    Buscar_Tabla_Ultimo("ORDENTRANSFERENCIA OT inner join TIPOCOMPROBANTE TC on OT.CODCOMPROBANTE = TC.CODCOMPROBANTE ", "convert(varchar(10), OT.FECHA, 103)", "OT.CODORDENTRANSFER", "OT.NUMORDEN", "Buscar Orden de Transferencia", "OT.CODVENTA = " & TextBox4.Tag & " and OT.CODEMPRESA = ", "", "", "TC.NUMTIPOCOMPRO", "Tipo Comprobante")

                    If Campo_clave_tablas <> 0 Then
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
    ''' Enter sends focus to TxtMoneda13, where the quantity check runs.
    ''' </summary>
    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda13.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
    End Sub

    Private Sub GroupBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up goes back to TextBox4. Down goes to cmdGrabar only when the box is checked; otherwise
    ''' focus stays on the box.
    ''' </summary>
    Private Sub CheckBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                If CheckBox1.Checked Then
                    cmdGrabar.Focus()
                Else
                    CheckBox1.Focus()
                End If
            Case Else

        End Select
    End Sub
#End Region

#Region "Validating y Validate"

    ''' <summary>
    ''' Runs after TextBox3 passes validation. The dependent-code check's result is shown through
    ''' Mensaje, then the voucher type is checked further and NroTimbrado is loaded.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "VENTAS = 1 AND NUMTIPOCOMPRO", EmpCodigo))
        If TextBox3.Text.Length > 0 Then
            If Not TextBox3.Tag = 0 Then
                ' A value of 1 in the OTROS column marks a voucher type that cannot be used for
                ' remissions. The box is cleared and the handler returns before the timbrado
                ' lookup.
                If sentFuncion.Validar_Tabla("OTROS", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo) = 1 Then
                    Mensaje("Este tipo de comprobante no se puede utilizar para realizar remisiones.")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    Exit Sub
                End If
                ' An empty description means no type with this number exists. The box is cleared
                ' and refocused.
                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)
                If Label20.Text = "" Then
                    ' Unlike the OTROS case, this branch does not return, so the lookup below
                    ' still runs with Tag set to 0.
                    Mensaje("Este comprobante no tiene un rango de numero asignado")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox3.Focus()
                End If
            End If
        End If

        ' The printer name is reset on every validation, before the data for this voucher type,
        ' machine, company and branch is read.
        nomImpresora = ""
        Try
            ' Any failure, including CLng on a non-numeric Tag, is swallowed by the outer Try and
            ' leaves NroTimbrado unchanged.
            dr = sentdetpc.Ultimo(CLng(TextBox3.Tag), IpMaquina, EmpCodigo, SucCodigo)
            Try
                While dr.Read
                    ' Every row overwrites NroTimbrado, so the last row wins. With no rows, the
                    ' earlier value stays.
                    NroTimbrado = CStr(dr.Item("nrotimbrado"))
                End While
            Catch
            Finally
                ' The reader is closed in Finally even if reading a row fails.
                dr.Close()
            End Try

        Catch

        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Returns True only when the client of sale codVenta has a non-blank address.
    ''' </summary>
    Public Function ClienteTieneDireccion(ByVal codVenta As Long) As Boolean
        ' Isnull and rtrim turn a NULL or all-space address into "". For example, an address of "
        ' " returns False. codVenta is a Long, so only digits and a sign reach the SQL text.
        Dim direccion As String = sentFuncion.ExecuteScalar("Select Isnull(rtrim(direccion),'') from clientes c where exists (select 1 from ventas v where " & vbCrLf & "codventa = " & codVenta & " and c.codcliente = v.codcliente)")

        Return (direccion <> "")
    End Function

End Class
End Namespace
