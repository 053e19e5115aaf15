' Form logic for a formula's cost report and lookups. A currency code typed or picked into
' TextBox7 is validated and loads that currency's decimals and rate. Button1 first reveals the
' currency panel, and on a second click runs the report once a currency is set. Two product
' searches fill the finished-product and raw-material fields. Totales sums the formula lines held
' in detFormula.
Imports Funcion.Funcion
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.Windows.Forms
Imports System.net.Mail


Namespace stock
Partial Public Class formulas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter goes to TxtMoneda4 only while LinkLabel1 shows the costs caption, otherwise straight
    ''' to Button1; a null character is swallowed.
    ''' </summary>
    Private Sub TxtMoneda11_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda11.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If (Tecla = 13) Then
            If (LinkLabel1.Text = "Ver informes de Costos Productos!!!") Then
                TxtMoneda4.Focus()
            Else
                Button1.Focus()
            End If

        End If

        If (Tecla = 0) Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        ' '*' opens the currency search and binds TextBox7 to the chosen currency's NUMCODIGO;
        ' Handled stops the asterisk being typed.
        If (Tecla = 42) Then
            Dim myds As New DataSet
            buscar_tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA")
            ' The old binding must go first, because WinForms refuses a second binding on the same
            ' Text property.
            TextBox7.DataBindings.Clear()
            myds.Dispose()
            myds.Clear()
            myds = sentFuncion.DsRecorrerTabla("NUMMONEDA", "MONEDA", "CODMONEDA", Val(MdBuscador.Campo_clave_tablas), EmpCodigo)
            TextBox7.DataBindings.Add(New Binding("Text", myds, "Table.NUMCODIGO"))
            TextBox7.Text = TextBox7.Text.Trim()
            e.Handled = True
        End If

        If (Tecla = 13) Then
            TxtMoneda12.Focus()
        End If

        If (Tecla = 0) Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox7_Validated(sender As Object, e As EventArgs) Handles TextBox7.Validated

        ' The save button is enabled only for the validation call below, and it is disabled again
        ' right after.
        cmdGrabar.Enabled = True

        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label21, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        cmdGrabar.Enabled = False

        ' An empty code falls back to the default currency; any other code loads its rate and
        ' decimals.
        If (TextBox7.Text = "") Then
            MonedaPredeterminada()
        Else
            DecimalCotizacion()
            decimalmoneda()
            MonedaCotizacion()
        End If

        ' Label11 shows the code in brackets, e.g. "5" becomes "(5)".
        Label11.Text = "(" & TextBox7.Text & ")"
    End Sub

    Private Sub TxtMoneda9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda9.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If (Tecla = 42) Then

        End If

        ' Enter moves on to the report link.
        If (Tecla = 13) Then
            LinkLabel1.Focus()

        End If

        If (Tecla = 0) Then
            e.Handled = True
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' On the first click the panel is only shown. The second click runs the report, but only
        ' once a currency code is present.
        If Panel1.Visible = True Then
            If TextBox7.Text = "" Then
                Mensaje("Debe ingresar una cotización")
                TextBox7.Focus()
            Else
                Call InformesFormulas(0)
            End If
        Else
            Panel1.Visible = True
            Label6.Visible = False
            Label15.Visible = False
            Label11.Visible = False
            Label7.Visible = False
            TxtMoneda4.Visible = False
            TxtMoneda9.Visible = False
            TextBox7.Focus()
        End If

    End Sub

    Private Sub formulas_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            ' Any error from rebuilding the grid style on resize is ignored so resizing never
            ' fails.
            MakeDataStyle()
        Catch ex As Exception

        End Try

        Me.Refresh()

    End Sub

    Private Sub BuscarProductos()
        MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS P ", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "", "", "", "", "", "", "", "", "", "", "", "")
        ' A key of 0 means the search was closed without a choice, so the fields keep their
        ' values.
        If (MdBuscador.Campo_clave_tablas <> 0) Then
            ' The product key is kept in Tag, while the box itself shows the barcode.
            TextBox2.Tag = MdBuscador.Campo_clave_tablas
            TextBox2.Text = sentFuncion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", MdBuscador.Campo_clave_tablas, EmpCodigo)
            Label2.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", MdBuscador.Campo_clave_tablas, EmpCodigo)
        End If
    End Sub

    ''' <summary>
    ''' Same search as BuscarProductos, but it fills the raw-material fields.
    ''' </summary>
    Private Sub BuscarProductosMP()
        MdBuscador.Buscar_Tabla_Ultimo("PRODUCTOS P ", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "", "", "", "", "", "", "", "", "", "", "", "")
        If (MdBuscador.Campo_clave_tablas <> 0) Then
            TextBox9.Tag = MdBuscador.Campo_clave_tablas
            TextBox9.Text = sentFuncion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", MdBuscador.Campo_clave_tablas, EmpCodigo)
            TextBox10.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", MdBuscador.Campo_clave_tablas, EmpCodigo)
        End If
    End Sub

    Private Sub Borrar1_MouseMove(sender As Object, e As MouseEventArgs) Handles Borrar1.MouseMove
        ' The two delete buttons swap on hover.
        Borrar1.Visible = False
        Borrar2.Visible = True

    End Sub

    Private Sub Totales()
        Dim total1, total As String

        ' Running sums are kept as strings and reconverted with CDec on each line. A line with no
        ' quantity or cost makes CDec throw.
        total1 = "0"
        total = "0"
        For Fila As Long = 0 To detFormula.Rows.Count - 1
            total1 = CDec(total1) + CDec(detFormula.Rows(Fila).Item("Cantidad"))
            ' For lines (2 × 10) and (3 × 5), total1 becomes 5 and total becomes 35.
            total = CDec(total) + (CDec(detFormula.Rows(Fila).Item("Cantidad")) * CDec(detFormula.Rows(Fila).Item("Costo")))
        Next

        TxtMoneda7.TextoSQL(detFormula.Rows.Count)
        TxtMoneda5.TextoSQL(total1)
        ' The cost total is rounded to the currency's candecimales before display.
        TxtMoneda2.Text = Math.Round(CDec(total), candecimales)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

    End Sub

    Private Sub TextBox9_TextChanged(sender As Object, e As EventArgs) Handles TextBox9.TextChanged

    End Sub

    ''' <summary>
    ''' The cost report of the formula on screen (Reportes.impFormula): opcion 1 after the quantity to
    ''' produce and the sale price (Crear Informes), opcion 0 after the currency of the panel; both
    ''' print the formula's lines at the products' average cost.
    ''' </summary>
    Private Sub InformesFormulas(ByVal opcion As Integer)
        ' The formula code comes from TextBox1 through Val, so non-numeric text gives code 0.
        Principal.MostrarInforme(New Reportes.impFormula, Principal.informe.ImpFormula(CLng(Val(TextBox1.Text)), candecimales, 0))
    End Sub

End Class
End Namespace
