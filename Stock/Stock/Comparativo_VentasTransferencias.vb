' A Windows Forms screen that builds a sort clause from four ranked criteria, looks up a
' currency's exchange rate and decimal settings, and handles keyboard entry and lookup for a
' branch field. The four combo boxes are filled with the same four options, and must be chosen in
' order (1, then 2, and so on) with no repeats. ArmarOrden turns the selections and their check
' boxes into an ORDER BY fragment appended to the shared condiciones string. MonedaCotizacion and
' DecimalMoneda both read the currency code from TextBox19.Tag, so that Tag must be set before
' either is called.
Imports Reportes.Funcion.Funcion
Imports System.Data.SqlClient
Imports Reportes

Namespace Stock
Partial Public Class Comparativo_VentasTransferencias
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ArmarOrden only appends to this string and never resets it, so anything the caller has
    ''' already placed here stays in front of the ORDER BY.
    ''' </summary>
    Dim condiciones As String
    ''' <summary>
    ''' Set by DecimalMoneda: 0 when the currency's DECIMALES column reads "0", otherwise
    ''' CANDECIMALESIMPORTE.
    ''' </summary>
    Dim canDecimales As Integer

    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents lblDescripSucursalHasta As System.Windows.Forms.Label
    Friend WithEvents lblDescripSucursalDesde As System.Windows.Forms.Label
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents CheckBox7 As vbWindowsUI.FlatCheckBox
    Friend WithEvents ComboBox4 As vbWindowsUI.FlatComboBox
    Friend WithEvents CheckBox6 As vbWindowsUI.FlatCheckBox
    Friend WithEvents CheckBox5 As vbWindowsUI.FlatCheckBox
    Friend WithEvents CheckBox4 As vbWindowsUI.FlatCheckBox
    Friend WithEvents ComboBox3 As vbWindowsUI.FlatComboBox
    Friend WithEvents ComboBox2 As vbWindowsUI.FlatComboBox
    Friend WithEvents ComboBox1 As vbWindowsUI.FlatComboBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents Textbox22 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Fetches the rate for company EmpCodigo, the currency in TextBox19.Tag and the date in
    ''' Fecha2, and writes it into TxtMoneda1.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dt As New DataTable
            ' Only the first row is read; if the date has no rate, Rows(0) throws and the
            ' Catch clears the box, leaving the Finally check to report it.
            dt = funcion.Moneda_Cotizacion(EmpCodigo, TextBox19.Tag, Fecha2.FechaCadena).Tables("Table")
            TxtMoneda1.TextoSQL(dt.Rows(0).Item("COTIZACION1VENTA")) 'LA OPERACION ES DIRECTA

        Catch ex As Exception
            TxtMoneda1.Text = ""
        Finally
            ' OrElse keeps CDbl from running on an empty box, and a zero rate is reported the same
            ' way as a missing one.
            If TxtMoneda1.Text = "" OrElse CDbl(TxtMoneda1.Text) = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Two separate settings: the box's display decimals follow the company-wide DecimalPrincipal
    ''' flag, while canDecimales follows the chosen currency's own DECIMALES value, compared as the
    ''' string "0".
    ''' </summary>
    Private Sub DecimalMoneda()
        If Not funcion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox19.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE

        End If
    End Sub

    ''' <summary>
    ''' Setting Sorted after adding reorders the list alphabetically (COMPROBANTE, FECHA, PRODUCTO,
    ''' PROVEEDOR). The handlers clear the boxes and call these loaders again, so the four lists
    ''' stay identical.
    ''' </summary>
    Private Sub cargarcombobox1()
        Me.ComboBox1.Items.Add("FECHA")
        Me.ComboBox1.Items.Add("PROVEEDOR")
        Me.ComboBox1.Items.Add("COMPROBANTE")
        Me.ComboBox1.Items.Add("PRODUCTO")

        Me.ComboBox1.Sorted = True
    End Sub

    Private Sub cargarcombobox2()
        Me.ComboBox2.Items.Add("FECHA")
        Me.ComboBox2.Items.Add("PROVEEDOR")
        Me.ComboBox2.Items.Add("COMPROBANTE")
        Me.ComboBox2.Items.Add("PRODUCTO")

        Me.ComboBox2.Sorted = True
    End Sub

    Private Sub cargarcombobox3()
        Me.ComboBox3.Items.Add("FECHA")
        Me.ComboBox3.Items.Add("PROVEEDOR")
        Me.ComboBox3.Items.Add("COMPROBANTE")
        Me.ComboBox3.Items.Add("PRODUCTO")

        Me.ComboBox3.Sorted = True
    End Sub

    Private Sub cargarcombobox4()
        Me.ComboBox4.Items.Add("FECHA")
        Me.ComboBox4.Items.Add("PROVEEDOR")
        Me.ComboBox4.Items.Add("COMPROBANTE")
        Me.ComboBox4.Items.Add("PRODUCTO")

        Me.ComboBox4.Sorted = True
    End Sub

    ''' <summary>
    ''' Criterion 2 needs criterion 1. If 1 is empty, clearing and reloading the list drops the pick
    ''' and sends focus back to box 1. A pick that matches criterion 1 is deselected.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If ComboBox1.Text.Trim.Length = 0 Then
            Mensaje("Debe empezar en el Criterio 1")
            ComboBox2.Items.Clear()
            Call cargarcombobox2()
            ComboBox1.Focus()
        Else
            If ComboBox2.Text = ComboBox1.Text Then
                ComboBox2.SelectedIndex = -1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only box 2 is checked for emptiness, because box 2 can hold a value only once box 1 does. A
    ''' value equal to either earlier criterion is deselected.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If ComboBox2.Text.Trim.Length = 0 Then
            Mensaje("Debe empezar por el Criterio 1, 2,...")
            ComboBox3.Items.Clear()
            Call cargarcombobox3()
            ComboBox2.Focus()
        Else
            If ComboBox3.Text = ComboBox1.Text Or ComboBox3.Text = ComboBox2.Text Then
                ComboBox3.SelectedIndex = -1
            End If
        End If
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If ComboBox3.Text.Trim.Length = 0 Then
            Mensaje("Debe empezar por el Criterio 1, 2,...")
            ComboBox4.Items.Clear()
            Call cargarcombobox4()
            ComboBox3.Focus()
        Else
            If ComboBox4.Text = ComboBox1.Text Or ComboBox4.Text = ComboBox2.Text Or ComboBox4.Text = ComboBox3.Text Then
                ComboBox4.SelectedIndex = -1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Criteria 1 and 2 can be cleared only after the next criterion is empty, which keeps gaps out
    ''' of the chain from the top.
    ''' </summary>
    Private Sub cmdLimpiar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.ComboBox2.Text.Trim.Length = 0 Then
            ComboBox1.SelectedIndex = -1
            ComboBox1.Focus()
        Else
            Mensaje("Debe eliminar primero el Criterio 2")
            If Me.ComboBox2.Enabled = True Then
                Me.ComboBox2.Focus()
            End If
        End If
    End Sub

    Private Sub cmdLimpiar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.ComboBox3.Text.Trim.Length = 0 Then
            Me.ComboBox2.SelectedIndex = -1
            ComboBox2.Focus()
        Else
            Mensaje("Debe eliminar primero el Criterio 3")
            If Me.ComboBox3.Enabled = True Then
                Me.ComboBox3.Focus()
            End If
        End If
    End Sub

    Private Sub cmdLimpiar3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ComboBox3.SelectedIndex = -1
        ComboBox3.Focus()
    End Sub
    Private Sub cmdLimpiar4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ComboBox4.SelectedIndex = -1
        ComboBox4.Focus()
    End Sub


    ''' <summary>
    ''' Maps each box's display text to a column name, removes repeats, and appends the sort clause.
    ''' A box with nothing selected leaves its field unset.
    ''' </summary>
    Sub ArmarOrden()

        Dim Campo1$, Campo2$, Campo3$, Campo4$
        Dim fin As Boolean

        Select Case ComboBox1.SelectedItem
            Case "FECHA"
                Campo1 = "FECHACOMPRA"
            Case "PROVEEDOR"
                Campo1 = "APELLIDO"
            Case "COMPROBANTE"
                Campo1 = "NUMTIPOCOMPRO"
            Case "PRODUCTO"
                Campo1 = "DESPRODUCTO"
        End Select

        Select Case ComboBox2.SelectedItem
            Case "FECHA"
                Campo2 = "FECHACOMPRA"
            Case "PROVEEDOR"
                Campo2 = "APELLIDO"
            Case "COMPROBANTE"
                Campo2 = "NUMTIPOCOMPRO"
            Case "PRODUCTO"
                Campo2 = "DESPRODUCTO"
        End Select

        Select Case ComboBox3.SelectedItem
            Case "FECHA"
                Campo3 = "FECHACOMPRA"
            Case "PROVEEDOR"
                Campo3 = "APELLIDO"
            Case "COMPROBANTE"
                Campo3 = "NUMTIPOCOMPRO"
            Case "PRODUCTO"
                Campo3 = "DESPRODUCTO"
        End Select

        Select Case ComboBox4.SelectedItem
            Case "FECHA"
                Campo4 = "FECHACOMPRA"
            Case "PROVEEDOR"
                Campo4 = "APELLIDO"
            Case "COMPROBANTE"
                Campo4 = "NUMTIPOCOMPRO"
            Case "PRODUCTO"
                Campo4 = "DESPRODUCTO"
        End Select


' A later field equal to an earlier one is blanked, so a column appears only once. For example,
' PRODUCTO in both boxes 1 and 2 leaves DESPRODUCTO only in the first position.
Select Case Campo2
    Case Campo1
        Campo2 = ""
End Select

Select Case Campo3
    Case Campo1
        Campo3 = ""
    Case Campo2
        Campo3 = ""
End Select

Select Case Campo4
    Case Campo1
        Campo4 = ""
    Case Campo2
        Campo4 = ""
    Case Campo3
        Campo4 = ""
End Select

fin = False

        ' Nothing is appended unless criterion 1 is set. NUMSUCURSAL is always the first key, so
        ' the chosen criteria sort within each branch. Trim$ turns an unset field into "", so
        ' unset fields are skipped.
        If Trim$(Campo1).Length <> 0 Then
            condiciones = condiciones & " ORDER BY NUMSUCURSAL, "

            If Trim$(Campo1).Length <> 0 Then
                condiciones = condiciones & " " & Campo1 & ""
                ' An unchecked box gives DESC; a checked one keeps the default ascending order.
                ' For example, FECHA unchecked and PRODUCTO checked give " ORDER BY NUMSUCURSAL,
                ' FECHACOMPRA DESC, DESPRODUCTO ".
                If Me.CheckBox4.Checked = False Then
                    condiciones = condiciones & " DESC"
                End If
            End If

            If Trim$(Campo2).Length <> 0 Then
                condiciones = condiciones & ", " & Campo2 & " "
                If Me.CheckBox5.Checked = False Then
                    condiciones = condiciones & " DESC"
                End If
            End If

            If Trim$(Campo3).Length <> 0 Then
                condiciones = condiciones & ", " & Campo3 & " "
                If Me.CheckBox6.Checked = False Then
                    condiciones = condiciones & " DESC"
                End If
            End If

            If Trim$(Campo4).Length <> 0 Then
                condiciones = condiciones & ", " & Campo4 & " "
                If Me.CheckBox7.Checked = False Then
                    condiciones = condiciones & " DESC"
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Selects any existing text so that typing replaces it; the sender is cast to TextBox.
    ''' </summary>
    Private Sub _GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim tb As TextBox = CType(sender, TextBox)
        If tb.Text.Length > 0 Then tb.SelectAll()
    End Sub

    ''' <summary>
    ''' Resets both range boxes, their Tags and their description labels, then returns focus to the
    ''' first box.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TextBox21.Text = ""
        Textbox22.Text = ""
        TextBox21.Tag = 0
        Textbox22.Tag = 0
        lblDescripSucursalDesde.Text = ""
        lblDescripSucursalHasta.Text = ""
        TextBox21.Focus()
    End Sub

    ''' <summary>
    ''' Up and Down arrows move between neighbouring fields and are marked handled so the text box
    ''' does not process them.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                Textbox22.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' A character not found in StringCadena is zeroed and swallowed. Enter moves focus to Fecha1
    ''' without being swallowed. '*' reaches its check only if StringCadena contains it.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim SHKey As Short = Asc(e.KeyChar)
        If InStr(StringCadena, CStr(Chr(SHKey)), CompareMethod.Binary) = 0 Then
            SHKey = 0
        Else
            If SHKey = 13 Then
                Fecha1.Focus()
            End If
        End If
        ' On '*' in an editable box, the branch lookup runs. A non-zero Campo_clave_tablas means a
        ' row was chosen: its key goes to the Tag, its number to the Text and its description to
        ' Label23. The '*' itself is never typed.
        If SHKey = 42 And TextBox1.ReadOnly = False Then
            Call Buscar_Tabla("SUCURSAL", "RTRIM(DESSUCURSAL)", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label23.Text = Campo_descripcion_tablas
            End If
            SHKey = 0
        End If
        If SHKey = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The result of descripcion_rango, which receives the box, its label and the branch table and
    ''' column names, is passed straight to Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Mensaje(funcion.descripcion_rango(TextBox1, Label23, "NUMSUCURSAL", "SUCURSAL", "RTRIM(DESSUCURSAL)", EmpCodigo))
    End Sub

End Class
End Namespace
