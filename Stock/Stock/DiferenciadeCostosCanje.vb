' Collects filters for a cost-difference report on exchanges (canje) and opens that report in a
' Crystal Reports viewer. The filters are a currency and its exchange rate, product and laboratory
' code ranges, two dates and two option flags. MonedaPredeterminada loads the default currency and
' then calls DecimalMoneda and MonedaCotizacion, which both read the currency key it stores in
' TextBox19.Tag. The four code boxes share one keyboard pattern: keys outside StringCadena are
' dropped, Enter and the arrow keys move focus, '*' opens a search dialog, and on validation
' descripcion_rango looks up the code. ControlCargaTransferencias gathers every control value in a
' fixed order and passes it to informe.infControlDiferenciaCostosCanje.
Imports Stock.BD
Imports Stock.Funciones
Imports Reportes
Imports WinPopup
Imports Stock.MdBuscador
Namespace Stock
Partial Public Class DiferenciadeCostosCanje
    Inherits System.Windows.Forms.Form

    Friend WithEvents FlatCheckBox1 As vbWindowsUI.FlatCheckBox
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' These three condition strings go unchanged into the report query as its last text arguments,
    ''' after the two dates.
    ''' </summary>
    Dim condiciones As String
    Dim condicionescanje As String
    Dim condicioneslab As String
    ''' <summary>
    ''' Decimal count sent to the report: 0 when the currency's DECIMALES column reads "0",
    ''' otherwise CANDECIMALESIMPORTE, as set by DecimalMoneda.
    ''' </summary>
    Private canDecimales As Integer

    ''' <summary>
    ''' Builds two Byte flags from the option controls and opens the report. total follows
    ''' FlatCheckBox1 (checked gives 1), but total1 is inverted: RadioButton3 checked gives 0, so
    ''' checking FlatCheckBox1 and RadioButton3 sends total=1 and total1=0.
    ''' </summary>
    Public Sub ControlCargaTransferencias()
        Dim total As Byte
        Dim total1 As Byte

        If FlatCheckBox1.Checked = True Then
            total = 1
        Else
            total = 0
        End If
        If RadioButton3.Checked = True Then
            total1 = 0
        Else
            total1 = 1
        End If
        ' Ver and reporte are assigned here, not declared, so each call replaces the viewer and
        ' report they referred to before.
        Ver = New VerInformes
        reporte = New Reportes.infDifrenciaCostosCanje
        ' The argument order must match the parameter list of infControlDiferenciaCostosCanje.
        ' Most filters travel as a code box followed by its description label, and the dates go as
        ' strings from FechaCadena.
        reporte.SetDataSource(informe.infControlDiferenciaCostosCanje(TextBox19.Tag, Label12.Text, TxtMoneda1.Text, canDecimales, TextBox1.Text, Label18.Text, TextBox2.Text, Label30.Text, TextBox3.Text, Label19.Text, TextBox4.Text, Label31.Text, TextBox5.Text, Label20.Text, TextBox6.Text, Label32.Text, TextBox7.Text, TextBox8.Text, TextBox9.Text, Label22.Text, TextBox10.Text, Label34.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones, condicionescanje, condicioneslab, total, total1))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    ''' <summary>
    ''' Takes the first row that funcion.Predeterminado returns for the company and copies its key,
    ''' number and description into TextBox19 and Label12. DecimalMoneda and MonedaCotizacion must
    ''' run after this because both use TextBox19.Tag.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim table As New DataTable
            table = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox19.Tag = table.Rows(0)("CODMONEDA")
            TextBox19.Text = table.Rows(0)("NUMMONEDA")
            Label12.Text = table.Rows(0)("DESMONEDA")
            DecimalMoneda()
            MonedaCotizacion()
        Catch ex As Exception

        Finally
            ' Finally runs whether or not the lookup succeeded, so an empty TextBox19 here means
            ' no default currency was loaded.
            If TextBox19.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Reads the COTIZACION1VENTA rate of the current currency for the date in Fecha2, so changing
    ''' either one needs this method to run again to stay consistent.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim table As New DataTable
            table = funcion.Moneda_Cotizacion(EmpCodigo, TextBox19.Tag, Fecha2.FechaCadena).Tables("Table")
            TxtMoneda1.TextoSQL((table.Rows(0)("COTIZACION1VENTA")))
        Catch ex As Exception

        Finally
            ' OrElse stops at an empty text, so the comparison with 0 is only tried on a non-empty
            ' value. A missing row or a zero rate both lead to the warning.
            If TxtMoneda1.Text = "" OrElse TxtMoneda1.Text = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sets two separate precisions. TxtMoneda1's display decimals come from the company setting
    ''' DecimalPrincipal, and canDecimales comes from the currency's DECIMALES column. For example,
    ''' DecimalPrincipal true with DECIMALES "0" shows the rate with CANDECIMALESIMPORTE decimals
    ''' while the report receives 0.
    ''' </summary>
    Private Sub DecimalMoneda()
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox19.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CInt(CANDECIMALESIMPORTE)
        End If

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub
    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

    End Sub
    ''' <summary>
    ''' Filters keystrokes for the first product code box, and Enter moves focus to TextBox12.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        ' InStr returns 0 when the character is not in StringCadena. The key is then zeroed and
        ' suppressed, and if '*' is not in StringCadena the search below can never open.
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                TextBox12.Focus()
            End If
        End If

        ' Code 42 is '*'. It opens the product search, which returns its choice through the shared
        ' Campo_* variables.
        If tecla = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A Campo_clave_tablas of 0 means nothing was chosen, so the box and label keep their
            ' current values. Otherwise the key goes to Tag, the number to Text and the
            ' description to Label23.
            If Campo_clave_tablas <> 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label23.Text = Campo_descripcion_tablas
            End If
            ' Zeroing tecla makes the Handled step below swallow the '*' so it never appears in
            ' the box.
            tecla = 0
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Arrow keys move focus around the four code boxes. Down runs 11, 12, 13, 14 and back to 11.
    ''' Up mostly reverses that, except that Up from TextBox13 goes to TextBox6.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox14.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox12.Focus()
                e.Handled = True

        End Select
    End Sub

    ''' <summary>
    ''' Passes the box and its description label, plus the column, table and description column to
    ''' search, and shows whatever string descripcion_rango returns through Mensaje.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(funcion.descripcion_rango(TextBox11, Label23, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged

    End Sub
    ''' <summary>
    ''' Same filter and product search as TextBox11, filling TextBox12 and Label21, but Enter moves
    ''' on to TextBox7 instead of the next code box.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                TextBox7.Focus()
            End If
        End If

        If tecla = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox13.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(funcion.descripcion_rango(TextBox12, Label21, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged

    End Sub
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox14.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Laboratory version of the same pattern. '*' searches LABORATORIO and fills TextBox13, its
    ''' Tag and Label25, and Enter moves to TextBox14.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                TextBox14.Focus()
            End If
        End If

        If tecla = 42 Then
            Buscar_Tabla("LABORATORIO", "DESLABORATORIO", "CODLABORATORIO", "NUMLABORATORIO", "Buscar Laboratorio", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = Campo_numero_tablas
                Label25.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Laboratory codes are checked against NUMLABORATORIO, the same column the search dialog
    ''' returns as the number.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Mensaje(funcion.descripcion_rango(TextBox13, Label25, "NUMLABORATORIO", "LABORATORIO", "DESLABORATORIO", EmpCodigo))
    End Sub

    Private Sub TextBox14_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged

    End Sub


    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox11.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Second laboratory box, where Enter wraps focus back to TextBox11 to close the cycle through
    ''' the four code boxes.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                TextBox11.Focus()
            End If
        End If

        If tecla = 42 Then
            Buscar_Tabla("LABORATORIO", "DESLABORATORIO", "CODLABORATORIO", "NUMLABORATORIO", "Buscar Laboratorio", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox14.Tag = Campo_clave_tablas
                TextBox14.Text = Campo_numero_tablas
                Label27.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Mensaje(funcion.descripcion_rango(TextBox14, Label27, "NUMLABORATORIO", "LABORATORIO", "DESLABORATORIO", EmpCodigo))
    End Sub

End Class
End Namespace
