' Builds a sales-by-salesperson summary report and shows it in a maximized Crystal Reports viewer.
' The report can be limited by an optional branch range, salesperson range and date range. On the
' show button, Validaciones checks the date order, Condiciones turns the filled inputs into a SQL
' filter kept in the shared field condicion, and Mostrar passes that filter with the raw inputs to
' the report query. Enter moves focus from box to box, and the asterisk key opens a lookup that
' fills a box's Tag, text and description label. When a code box loses focus, its description is
' looked up and shown.
Namespace Stock
Partial Public Class InfRangoRankingVentasxVendedor
    ''' <summary>
    ''' Query source for the report data, created once per form instance.
    ''' </summary>
    Dim sentInformes As New SentInformes.Informes
    ''' <summary>
    ''' SQL fragment made of AND predicates, rebuilt by Condiciones before every call to Mostrar.
    ''' </summary>
    Dim condicion As String

    ''' <summary>
    ''' Clears every input, the description labels filled by lookups, and the filter, so the next
    ''' report starts with no restrictions; called on load and by the clear button.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = ""
        Label5.Text = ""
        Label6.Text = ""
        Label7.Text = ""
        Label8.Text = ""
        condicion = ""
    End Sub
    Private Sub Texto()
        Me.Label1.Text = "Desde Vendedor"
        Me.Label2.Text = "Hasta Vendedor"
        Me.Label3.Text = "Desde Fecha"
        Me.Label4.Text = "Hasta Fecha"
        Me.Label10.Text = "Desde Sucursal"
        Me.Label9.Text = "Hasta Sucursal"
        Me.CheckBox1.Text = "Actualizar Carga De Ventas Mensual"
    End Sub

    Private Sub Mostrar()

        ' The checkbox state reaches the query as the string "1" or "0" through CStr of this byte.
        Dim actCarga As Byte
        If Me.CheckBox1.Checked Then
            actCarga = 1
        Else
            actCarga = 0
        End If
        ' Each click creates a new viewer and report object, so each run opens its own window.
        Ver = New VerInformes
        reporte = New Reportes.infRangoVendedorxVentasxProductosResumidos
        ' Arguments, in order, are the branch-from code and its label, the branch-to code and its
        ' label, the salesperson bounds, both dates as strings, the refresh flag, the filter and
        ' the company code; condicion must already be current, which cmdMostrar_Click ensures by
        ' calling Condiciones first.
        reporte.SetDataSource(sentInformes.infRangoVendedorxVentasxProductosResumidos(Me.TextBox4.Text, Me.Label8.Text, Me.TextBox3.Text, Me.Label7.Text, Me.TextBox1.Text, Me.TextBox2.Text, Me.Fecha1.FechaCadena, Me.Fecha2.FechaCadena, CStr(actCarga), Me.condicion, EmpCodigo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    ''' <summary>
    ''' Starts empty and appends one fragment per filled side of each range; every fragment begins
    ''' with AND, so an empty form yields an empty string. Single quotes in codes are doubled so
    ''' they stay inside the quoted literal.
    ''' </summary>
    Private Sub Condiciones()
        condicion = ""
        ' Only one of these three branch cases can match; for example, branch-from "3" with
        ' branch-to empty gives " AND S.NUMSUCURSAL >= '3' ", while both filled gives the two
        ' bounds in one fragment.
        If TextBox4.Text.Trim.Length <> 0 And TextBox3.Text.Trim.Length <> 0 Then
            condicion = condicion + " AND S.NUMSUCURSAL >= '" + TextBox4.Text.Trim.Replace("'", "''") + "' AND S.NUMSUCURSAL <= '" + TextBox3.Text.Trim.Replace("'", "''") + "' "

        End If
        If TextBox4.Text.Trim.Length <> 0 And TextBox3.Text.Trim.Length = 0 Then
            condicion = condicion + " AND S.NUMSUCURSAL >= '" + TextBox4.Text.Trim.Replace("'", "''") + "' "
        End If
        If TextBox4.Text.Trim.Length = 0 And TextBox3.Text.Trim.Length <> 0 Then
            condicion = condicion + " AND S.NUMSUCURSAL <= '" + TextBox3.Text.Trim.Replace("'", "''") + "' "
        End If
        ' Salesperson codes are inserted without Trim, unlike branch codes. When only one side is
        ' filled, the fragment tests equality with that code instead of a bound; for example, from
        ' "12" alone gives " AND VEN.NUMVENDEDOR = '12'".
        If TextBox1.Text.Trim <> "" And TextBox2.Text.Trim <> "" Then
            condicion = condicion + " AND VEN.NUMVENDEDOR >= '" + TextBox1.Text.Replace("'", "''") + "' AND VEN.NUMVENDEDOR <= '" + TextBox2.Text.Replace("'", "''") + "' "
        End If
        If TextBox1.Text.Trim <> "" And TextBox2.Text.Trim = "" Then
            condicion = condicion + " AND VEN.NUMVENDEDOR = '" + TextBox1.Text.Replace("'", "''") + "'"
        End If
        If TextBox1.Text.Trim = "" And TextBox2.Text.Trim <> "" Then
            condicion = condicion + " AND VEN.NUMVENDEDOR = '" + TextBox2.Text.Replace("'", "''") + "'"
        End If

        ' Dates use the controls' string form without quote doubling; like branches, a lone date
        ' becomes an open-ended bound.
        If Fecha1.FechaCadena.Trim <> "" And Fecha2.FechaCadena.Trim <> "" Then
            condicion = condicion + " AND  V.FECHAVENTA >= '" + Fecha1.FechaCadena + "' AND V.FECHAVENTA <= '" + Fecha2.FechaCadena + "' "
        End If


        If Fecha1.FechaCadena.Trim <> "" And Fecha2.FechaCadena.Trim = "" Then
            condicion = condicion + " AND  V.FECHAVENTA >= '" + Fecha1.FechaCadena + "' "
        End If
        If Fecha1.FechaCadena.Trim = "" And Fecha2.FechaCadena.Trim <> "" Then
            condicion = condicion + " AND  V.FECHAVENTA <= '" + Fecha2.FechaCadena + "' "
        End If
    End Sub

    ''' <summary>
    ''' Checks order only when both dates are set; an end date earlier than the start shows a
    ''' message, moves focus to the end date and blocks the report. Any other combination, including
    ''' empty dates, passes.
    ''' </summary>
    Function Validaciones() As Boolean

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor", Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    Private Sub InfRangoRankingVentasxVendedor_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Focus starts at the branch-from box, the first stop in the Enter chain.
        Me.Text = "Rango de Vendedores por Productos Vendidos - Resumen"
        Texto()
        Limpiar()
        TextBox4.Focus()
    End Sub

    Private Sub cmdLimpiar_Click(sender As System.Object, e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    Private Sub cmdMostrar_Click(sender As System.Object, e As System.EventArgs) Handles cmdMostrar.Click
        ' The filter is rebuilt only after validation passes, and then the report reads it.
        If Validaciones() Then
            Condiciones()
            Mostrar()
        End If
    End Sub

    Private Sub TextBox1_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' Enter moves to the salesperson-to box. Asterisk (character code 42) opens the salesperson
    ''' lookup; a nonzero returned key puts the key in Tag, the code in Text and the description in
    ''' Label5. Setting tecla to 0 marks the key handled so the asterisk is not typed; Enter is left
    ''' unhandled.
    ''' </summary>
    Private Sub TextBox1_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = System.Windows.Forms.Keys.Enter Then
            TextBox2.Focus()
        End If

        If tecla = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "500")
            If Campo_clave_tablas = 0 Then

            Else
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label5.Text = Campo_descripcion_tablas

            End If
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Same as TextBox1_KeyPress, except Enter goes to the start date and the pick fills Label6.
    ''' </summary>
    Private Sub TextBox2_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = System.Windows.Forms.Keys.Enter Then
            Fecha1.Focus()
        End If

        If tecla = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "500")
            If Campo_clave_tablas = 0 Then

            Else
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas

            End If
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter moves from the start date to the end date.
    ''' </summary>
    Private Sub Fecha1_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = System.Windows.Forms.Keys.Enter Then
            Fecha2.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Enter on the end date moves to the show button, ending the focus chain.
    ''' </summary>
    Private Sub Fecha2_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = System.Windows.Forms.Keys.Enter Then
            cmdMostrar.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Looks up the typed salesperson code for this company, writes its description into Label5 and
    ''' passes whatever text the lookup returns to Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label5, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", CStr(EmpCodigo)), Nothing)
    End Sub

    Private Sub TextBox2_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label6, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", CStr(EmpCodigo)), Nothing)
    End Sub

    Private Sub Label5_Click(sender As System.Object, e As System.EventArgs) Handles Label5.Click

    End Sub

    Private Sub TextBox3_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    ''' <summary>
    ''' Same lookup for the branch-to box, against the branch table, filling Label7.
    ''' </summary>
    Private Sub TextBox3_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.descripcion_rango(TextBox3, Label7, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", CStr(EmpCodigo)), Nothing)

    End Sub

    Private Sub TextBox4_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox4_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label8, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", CStr(EmpCodigo)), Nothing)
    End Sub

    ''' <summary>
    ''' Enter moves to the branch-to box; asterisk opens the branch lookup, and a nonzero key fills
    ''' Tag, text and Label8.
    ''' </summary>
    Private Sub TextBox4_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = System.Windows.Forms.Keys.Enter Then
            TextBox3.Focus()
        End If

        If tecla = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "500")
            If Campo_clave_tablas = 0 Then
            Else
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Mirror of TextBox4_KeyPress for branch-to, filling Label7; Enter jumps to salesperson-from.
    ''' The full focus order is branch from, branch to, salesperson from, salesperson to, start
    ''' date, end date, show button.
    ''' </summary>
    Private Sub TextBox3_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = System.Windows.Forms.Keys.Enter Then
            TextBox1.Focus()
        End If

        If tecla = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "500")
            If Campo_clave_tablas = 0 Then

            Else
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub Label8_Click(sender As System.Object, e As System.EventArgs) Handles Label8.Click

    End Sub

End Class
End Namespace
