' Drives the filter panel of a sales-by-client statistics form. Up and Down arrows move focus
' through the filter fields in a fixed chain. After a field is validated, its code is looked up,
' and the result is shown through Principal.Mensaje. Validaciones rejects from/to pairs whose
' upper bound sorts below the lower bound. ArmarCondicion turns the same fields and the
' radio-button choices into SQL fragments stored in the condicion field. The controls' text and
' condicion are the only state these methods share.
Namespace Stock
Partial Class EstadisticoVentasPorClientes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below can attach to them. In ArmarCondicion,
    ''' TextBox3/4 bound NUMFAMILIA, TextBox5/6 NUMLINEA and TextBox1/2 CODIGOBARRA, each pair read
    ''' as from/to.
    ''' </summary>
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents cmdMostrar As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    ''' <summary>
    ''' Custom currency control that sits in the focus chain between TextBox19 and txtClienteAso.
    ''' </summary>
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' Holds a CODMONEDA code; TextBox19_Validated checks it and then picks the currency setup to
    ''' run.
    ''' </summary>
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    ''' <summary>
    ''' TextBox11/12 are the from/to NUMCLIENTE bounds and TextBox13/14 the from/to NUMVENDEDOR
    ''' bounds used by ArmarCondicion.
    ''' </summary>
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox

#Region " Variables "
    ''' <summary>
    ''' Rebuilt from an empty string on every ArmarCondicion call, so it only ever reflects the
    ''' current state of the filters.
    ''' </summary>
    Dim condicion As String
    Dim canDecimales As Integer
    Dim Color1, Color2 As String
#End Region
#Region " Metodos "
#Region "KeyDonw"
    ''' <summary>
    ''' Each KeyDown handler maps Up to the previous field and Down to the next one. Setting Handled
    ''' keeps the arrow key from reaching the control itself. Here the branch upper bound sits
    ''' between TextBox9 and the client range in TextBox11.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox11.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' The family range follows the date pair. Up goes back to Fecha2, and Down continues into the
    ''' line range.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Line range: TextBox5 is the lower bound and TextBox6 the upper one, visited in that order.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Rubro range: TextBox7 is followed by TextBox8, which hands focus on to the barcode range in
    ''' TextBox1.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' The barcode range is the last product filter in the chain. TextBox2 passes focus to the
    ''' supplier range, which starts at TXT_DPROVEEDOR.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TXT_DPROVEEDOR.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up from the first date goes to TextBox14, the vendor upper bound, so the vendor range comes
    ''' right before the dates in the chain.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox14.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down from the end date enters the family range, linking the date pair to the product
    ''' filters.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' TextBox19 comes after the supplier upper bound, txt_hProveedor, and leads into the currency
    ''' control.
    ''' </summary>
    Private Sub Textbox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txt_hProveedor.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down leaves the currency fields for txtClienteAso, which the zone handler below also treats
    ''' as its previous field.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
                e.Handled = True
            Case Keys.Down
                txtClienteAso.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Zone lower bound. Unlike the handlers above, Handled is not set here, so the arrow key still
    ''' reaches the text box after focus moves.
    ''' </summary>
    Private Sub Textbox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtClienteAso.Focus()
            Case Keys.Down
                TextBox15.Focus()
        End Select

    End Sub
    ''' <summary>
    ''' Zone upper bound. Down continues into the client-group range, whose lower bound is
    ''' TextBox18. Handled is not set here either.
    ''' </summary>
    Private Sub Textbox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub
#End Region

#Region "Validated"

    ''' <summary>
    ''' Each range field sends its own text box and a description label to
    ''' funcion.descripcion_rango, together with the column, table and description column of its
    ''' catalog and EmpCodigo. Whatever text comes back is passed to Principal.Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox1, Label2, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox2, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Both ends of a range use the same table and columns, so the from and to codes are checked
    ''' against the same catalog. Here that catalog is FAMILIA.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox3, Label6, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox4, Label8, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Line range fields, checked against LINEA by NUMLINEA.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox5, Label10, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox6, Label12, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Rubro range fields, checked against RUBRO by NUMRUBRO.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox7, Label14, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox8, Label16, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Branch range fields, checked against SUCURSAL by NUMSUCURSAL.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Principal.Mensaje(funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    ''' <summary>
    ''' The date controls provide their own validation text through their Mensaje property, and it
    ''' is shown as is.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Principal.Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Principal.Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' The currency is checked with validacion_codigo_tabla_dependiente, which also receives
    ''' cmdMostrar, while the zone fields below call Validar_Tabla directly.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Principal.Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox19, Label21, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))

        ' An empty currency code falls back to MonedaPredeterminada. Otherwise DecimalMoneda runs
        ' first and MonedaCotizacion second, both working from the entered code.
        If TextBox19.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub
    ''' <summary>
    ''' Input that is only spaces counts as empty here, so the label is cleared and no lookup is
    ''' made.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If TextBox16.Text.Trim.Length > 0 Then
            ' If the zone exists, Label33 gets its description with trailing blanks removed by
            ' RTRIM on the database side.
            If funcion.Validar_Tabla("CODZONA", "ZONA", "NUMZONA", TextBox16.Text, EmpCodigo) Then
                Label33.Text = funcion.Descripcion_Tabla("RTRIM(DESZONA)", "ZONA", "NUMZONA", TextBox16.Text, EmpCodigo)
            Else
                ' An unknown zone clears the label and the text box. With the box empty,
                ' ArmarCondicion adds no lower zone bound. For example, typing an undefined code
                ' leaves only the upper bound in TextBox15, if one is set.
                Label33.Text = ""
                Principal.Mensaje("Zona no esta definido")
                TextBox16.Text = ""
            End If
        Else
            Label33.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Same check as TextBox16, but for the upper zone bound and its label, Label32.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        If TextBox15.Text.Trim.Length > 0 Then
            If funcion.Validar_Tabla("CODZONA", "ZONA", "NUMZONA", TextBox15.Text, EmpCodigo) Then
                Label32.Text = funcion.Descripcion_Tabla("RTRIM(DESZONA)", "ZONA", "NUMZONA", TextBox15.Text, EmpCodigo)
            Else
                Label32.Text = ""
                Principal.Mensaje("Zona no esta definido")
                TextBox15.Text = ""
            End If
        Else
            Label32.Text = ""
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Returns True only when every checked pair is in order. It stops at the first pair that
    ''' fails, shows a message, moves focus there and returns False. A pair with either side empty
    ''' is not checked, because it becomes a one-sided filter.
    ''' </summary>
    Public Function Validaciones() As Boolean
        'verifica la secuencua de los codigos
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            ' The codes are compared as strings, not numbers. For example, TextBox9 = "9" and
            ' TextBox10 = "10" is rejected, because "10" sorts before "9".
            If TextBox10.Text < TextBox9.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox9.Focus()
                Return False
            End If
        End If

        ' For the family range, focus goes to the upper bound that failed. The line, rubro,
        ' barcode and supplier checks below do the same.
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            If TextBox4.Text < TextBox3.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If

        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            If TextBox6.Text < TextBox5.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Return False
            End If
        End If

        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            If TextBox8.Text < TextBox7.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox8.Focus()
                Return False
            End If
        End If

        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If TextBox2.Text < TextBox1.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If

        If TXT_DPROVEEDOR.Text.Length <> 0 And txt_hProveedor.Text.Length <> 0 Then
            If txt_hProveedor.Text < TXT_DPROVEEDOR.Text Then
                Principal.Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                txt_hProveedor.Focus()
                Return False
            End If
        End If
        'verificar fecha
        'verifica la secuencua de las fechas
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Dates are compared through FechaDate, so here the order is by date rather than by
            ' the text in FechaCadena.
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Principal.Mensaje("La fecha debe ser mayor")
                Fecha2.Focus()
                Return False
            End If
        End If

        Return True
    End Function
    ''' <summary>
    ''' Doubles every single quote so the value can sit inside the quoted literals ArmarCondicion
    ''' builds. For example, O'Hara becomes O''Hara.
    ''' </summary>
    Private Function SqlTexto(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function
    ''' <summary>
    ''' Appends one fragment per filter to condicion, and each fragment starts with AND. For every
    ''' from/to pair, exactly one of three branches applies. Both filled gives a closed range, only
    ''' "from" gives &gt;=, and only "to" gives &lt;=. When neither is filled, nothing is added.
    ''' Code values are compared as quoted strings.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        ' Worked example: TextBox1 = "A1" and TextBox2 = "A9" add CODIGOBARRA >= 'A1' AND
        ' CODIGOBARRA <= 'A9'. With TextBox2 empty, only the >= 'A1' part is added.
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & SqlTexto(TextBox1.Text) & "' " &
              "AND P.CODIGOBARRA <= '" & SqlTexto(TextBox2.Text) & "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & SqlTexto(TextBox1.Text) & "'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND P.CODIGOBARRA <= '" & SqlTexto(TextBox2.Text) & "' "
        End If
        ' The family, line, rubro and branch blocks below follow the same three-way pattern on
        ' their own columns.
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion & "AND F.NUMFAMILIA >= '" & SqlTexto(TextBox3.Text) & "' " & _
            "AND F.NUMFAMILIA <= '" & SqlTexto(TextBox4.Text) & "' "
        End If

        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            condicion = condicion & "AND F.NUMFAMILIA >= '" & SqlTexto(TextBox3.Text) & "'"
        End If
        If TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion & "AND F.NUMFAMILIA <= '" & SqlTexto(TextBox4.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion & "AND L.NUMLINEA >= '" & SqlTexto(TextBox5.Text) & "' " & _
            "AND L.NUMLINEA <= '" & SqlTexto(TextBox6.Text) & "' "
        End If

        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condicion = condicion & "AND L.NUMLINEA >= '" & SqlTexto(TextBox5.Text) & "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion & "AND L.NUMLINEA <= '" & SqlTexto(TextBox6.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion & "AND R.NUMRUBRO >= '" & SqlTexto(TextBox7.Text) & "' " & _
            "AND R.NUMRUBRO <= '" & SqlTexto(TextBox8.Text) & "' "
        End If

        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then
            condicion = condicion & "AND R.NUMRUBRO >= '" & SqlTexto(TextBox7.Text) & "'"
        End If
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion & "AND R.NUMRUBRO <= '" & SqlTexto(TextBox8.Text) & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & SqlTexto(TextBox9.Text) & "' " & _
            "AND S.NUMSUCURSAL <= '" & SqlTexto(TextBox10.Text) & "' "
        End If

        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & SqlTexto(TextBox9.Text) & "'"
        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL <= '" & SqlTexto(TextBox10.Text) & "' "
        End If

        ' The start date is cast with 00:00:00 and the end date with 23:59:59, so both whole days
        ' are included. For example, picking the same day in both fields matches every sale on
        ' that day. The FechaCadena text goes in without SqlTexto.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND V.FECHAVENTA  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) " & _
            "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If

        ' With only one date filled, the range is open on the other side, using the same time of
        ' day as in the closed case.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If

        ' Client and vendor ranges use TextBox11/12 and TextBox13/14, in that order, as from/to
        ' bounds.
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length <> 0 Then
            condicion = condicion & "AND CL.NUMCLIENTE >= '" & SqlTexto(TextBox11.Text) & "' " & _
            "AND CL.NUMCLIENTE <= '" & SqlTexto(TextBox12.Text) & "' "
        End If

        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length = 0 Then
            condicion = condicion & "AND CL.NUMCLIENTE >= '" & SqlTexto(TextBox11.Text) & "'"
        End If
        If TextBox11.Text.Length = 0 And TextBox12.Text.Length <> 0 Then
            condicion = condicion & "AND CL.NUMCLIENTE <= '" & SqlTexto(TextBox12.Text) & "' "
        End If


        If TextBox13.Text.Length <> 0 And TextBox14.Text.Length <> 0 Then
            condicion = condicion & "AND VEN.NUMVENDEDOR >= '" & SqlTexto(TextBox13.Text) & "' " & _
            "AND VEN.NUMVENDEDOR <= '" & SqlTexto(TextBox14.Text) & "' "
        End If

        If TextBox13.Text.Length <> 0 And TextBox14.Text.Length = 0 Then
            condicion = condicion & "AND VEN.NUMVENDEDOR >= '" & SqlTexto(TextBox13.Text) & "'"
        End If
        If TextBox13.Text.Length = 0 And TextBox14.Text.Length <> 0 Then
            condicion = condicion & "AND VEN.NUMVENDEDOR <= '" & SqlTexto(TextBox14.Text) & "' "
        End If

        ' For zones, TextBox16 is the lower bound and TextBox15 the upper, matching their order in
        ' the focus chain.
        If TextBox16.Text.Length <> 0 And TextBox15.Text.Length <> 0 Then
            condicion = condicion & "AND Z.NUMZONA >= '" & SqlTexto(TextBox16.Text) & "' " & _
            "AND Z.NUMZONA <= '" & SqlTexto(TextBox15.Text) & "' "
        End If

        If TextBox16.Text.Length <> 0 And TextBox15.Text.Length = 0 Then
            condicion = condicion & "AND Z.NUMZONA >= '" & SqlTexto(TextBox16.Text) & "'"
        End If
        If TextBox16.Text.Length = 0 And TextBox15.Text.Length <> 0 Then
            condicion = condicion & "AND Z.NUMZONA <= '" & SqlTexto(TextBox15.Text) & "' "
        End If

        ' The supplier bounds come from TXT_DPROVEEDOR (from) and txt_hProveedor (to), the same
        ' pair that Validaciones checks.
        If TXT_DPROVEEDOR.Text.Length <> 0 And txt_hProveedor.Text.Length <> 0 Then
            condicion = condicion & "AND PR.NUMPROVEEDOR >= '" & SqlTexto(TXT_DPROVEEDOR.Text) & "' " &
            "AND PR.NUMPROVEEDOR <= '" & SqlTexto(txt_hProveedor.Text) & "' "
        End If

        If TXT_DPROVEEDOR.Text.Length <> 0 And txt_hProveedor.Text.Length = 0 Then
            condicion = condicion & "AND PR.NUMPROVEEDOR >= '" & SqlTexto(TXT_DPROVEEDOR.Text) & "'"
        End If

        If TXT_DPROVEEDOR.Text.Length = 0 And txt_hProveedor.Text.Length <> 0 Then
            condicion = condicion & "AND PR.NUMPROVEEDOR <= '" & SqlTexto(txt_hProveedor.Text) & "' "
        End If

        ' For client groups, TextBox18 is the lower bound and TextBox17 the upper, filtering on
        ' NUMCLIENTEAGRUPACION.
        If TextBox18.Text.Length <> 0 And TextBox17.Text.Length <> 0 Then
            condicion = condicion & "AND CLA.NUMCLIENTEAGRUPACION >= '" & SqlTexto(TextBox18.Text) & "' " &
            "AND CLA.NUMCLIENTEAGRUPACION <= '" & SqlTexto(TextBox17.Text) & "' "
        End If

        If TextBox18.Text.Length <> 0 And TextBox17.Text.Length = 0 Then
            condicion = condicion & "AND CLA.NUMCLIENTEAGRUPACION >= '" & SqlTexto(TextBox18.Text) & "'"
        End If

        If TextBox18.Text.Length = 0 And TextBox17.Text.Length <> 0 Then
            condicion = condicion & "AND CLA.NUMCLIENTEAGRUPACION <= '" & SqlTexto(TextBox17.Text) & "' "
        End If


        ' Only FlatRadioButton1 or FlatRadioButton2 adds a TIPOPRECIO filter, with value 1 or 2.
        ' If neither is checked, no price-type condition is added.
        If FlatRadioButton1.Checked Then
            condicion = condicion & " AND V.TIPOPRECIO = 1 "
        ElseIf FlatRadioButton2.Checked Then
            condicion = condicion & " AND V.TIPOPRECIO = 2 "
        End If
        ' The payment-mode filter works the same way: FlatRadioButton4 gives MODALIDADPAGO = 0,
        ' FlatRadioButton5 gives 1, and anything else adds nothing.
        If FlatRadioButton4.Checked Then
            condicion = condicion & " AND V.MODALIDADPAGO = 0 "
        ElseIf FlatRadioButton5.Checked Then
            condicion = condicion & " AND V.MODALIDADPAGO = 1 "
        End If

    End Sub
#End Region
End Class
End Namespace
