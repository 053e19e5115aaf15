' A Windows Forms form for stock replenishment. It sets the column layout of the dgNegativo grid
' and checks the date range, the stock figures and the chosen supplier or laboratory. It also
' switches which detail panel is visible and prints a report. CheckBox1 decides whether the
' TextBox13 lookups use the LABORATORIO or PROVEEDOR table. The KeyPress and Validated handlers of
' TextBox13 both write tipoProveedor (1 for laboratory, 0 for provider) and the key in
' TextBox13.Tag. So whichever handler ran last decides the value later code sees.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.OleDb.OleDbConnection

Namespace Stock
Partial Public Class ReposicionNuevo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the column layout for dgNegativo. The grid uses this style only when its bound table
    ''' is named "detReposicionNeg", because MappingName must match that name; otherwise it shows
    ''' default columns.
    ''' </summary>
    Private Sub MakeDataStyleNegativo()
        Dim dts As New DataGridTableStyle
        dts.MappingName = "detReposicionNeg"
        dts.AlternatingBackColor = Color.LightGray
        dts.AllowSorting = False

        ' Each text column gets a new DataGridTextBoxColumn before its properties are set, so
        ' every added style is a separate object. The order of the Add calls is the left-to-right
        ' order on screen.
        Dim Column2 As DataGridTextBoxColumn
        Column2 = New DataGridTextBoxColumn
        Dim col5 As New DataGridBoolColumn

        Column2.MappingName = "Lin" 'Nombre Columna en tabla
        Column2.HeaderText = "Nº"  'Nombre Mostrar
        Column2.Width = 40
        dts.GridColumnStyles.Add(Column2)

        Column2 = New DataGridTextBoxColumn
        Column2.MappingName = "Codigo" 'Nombre Columna en tabla
        Column2.HeaderText = "Codigo"  'Nombre Mostrar
        Column2.Width = 90
        dts.GridColumnStyles.Add(Column2)


        Column2 = New DataGridTextBoxColumn
        Column2.MappingName = "Descripcion" 'Nombre Columna en tabla
        Column2.HeaderText = "Producto"  'Nombre Mostrar
        Column2.Width = 200
        dts.GridColumnStyles.Add(Column2)

        Column2 = New DataGridTextBoxColumn
        Column2.MappingName = "Cantidad" 'Nombre Columna en tabla
        Column2.HeaderText = "Cant. Transf."  'Nombre Mostrar
        Column2.Width = 75
        dts.GridColumnStyles.Add(Column2)

        Column2 = New DataGridTextBoxColumn
        Column2.MappingName = "VentaTotal" 'Nombre Columna en tabla
        Column2.HeaderText = "Cant. Vendida"  'Nombre Mostrar
        Column2.Width = 70
        dts.GridColumnStyles.Add(Column2)

        Column2 = New DataGridTextBoxColumn
        Column2.MappingName = "PromVenta" 'Nombre Columna en tabla
        Column2.HeaderText = "Prom. Venta"  'Nombre Mostrar
        Column2.Width = 70
        dts.GridColumnStyles.Add(Column2)

        Column2 = New DataGridTextBoxColumn
        Column2.MappingName = "StockCadena" 'Nombre Columna en tabla
        Column2.HeaderText = "Stk. Cadena"  'Nombre Mostrar
        Column2.Width = 70
        dts.GridColumnStyles.Add(Column2)

        Column2 = New DataGridTextBoxColumn
        Column2.MappingName = "StockDias" 'Nombre Columna en tabla
        Column2.HeaderText = "Stk. Dias"  'Nombre Mostrar
        Column2.Width = 70
        dts.GridColumnStyles.Add(Column2)

        Column2 = New DataGridTextBoxColumn
        Column2.MappingName = "CostoUltimo" 'Nombre Columna en tabla
        Column2.HeaderText = "Costo Ult."  'Nombre Mostrar
        Column2.Width = 70
        dts.GridColumnStyles.Add(Column2)

        Column2 = New DataGridTextBoxColumn
        Column2.MappingName = "CostoPromedio" 'Nombre Columna en tabla
        Column2.HeaderText = "Costo Promed."  'Nombre Mostrar
        Column2.Width = 70
        dts.GridColumnStyles.Add(Column2)

        Column2 = New DataGridTextBoxColumn
        Column2.MappingName = "TotalPedido" 'Nombre Columna en tabla
        Column2.HeaderText = "Sub Total" 'Nombre Mostrar
        Column2.Width = 70
        dts.GridColumnStyles.Add(Column2)


        ' The "Eliminar" column is shown under the header "Transferible" as a read-only checkbox,
        ' so the user sees the flag but cannot toggle it here.
        col5 = New DataGridBoolColumn
        col5.MappingName = "Eliminar" 'Nombre Columna en tabla
        col5.HeaderText = "Transferible"  'Nombre Mostrar
        col5.Width = 70
        col5.Alignment = HorizontalAlignment.Center
        col5.ReadOnly = True
        dts.GridColumnStyles.Add(col5)

        dts.SelectionBackColor = Color.PaleGreen

        dgNegativo.ReadOnly = True

        ' Clearing first allows the method to run again, because adding a second table style with
        ' the same MappingName raises an ArgumentException.
        dgNegativo.TableStyles.Clear()
        dgNegativo.TableStyles.Add(dts)
    End Sub
    ''' <summary>
    ''' Runs after focus leaves TextBox10. Empty text or a number of zero or less shows a message
    ''' and sends focus back. For example, "0" and "-3" are rejected and "5" passes.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If TextBox10.Text.Trim.Length = 0 Then
            Mensaje("Debe Ingresar Stock a Mantener")
            TextBox10.Focus()
        ElseIf CInt(TextBox10.Text.Trim) <= 0 Then
            Mensaje("Debe ser mayor a 0")
            TextBox10.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Checks the fields in a fixed order and stops at the first failure, showing a message and
    ''' focusing that control. It returns True only if every check passes. With no As clause the
    ''' result is an Object holding a Boolean.
    ''' </summary>
    Public Function Validaciones()
        If Fecha2.FechaCadena = "" Then
            Mensaje("Debe Ingresar fecha desde")
            Fecha2.Focus()
            Return False
        End If
        If Fecha4.FechaCadena = "" Then
            Mensaje("Debe Ingresar fecha hasta")
            Fecha4.Focus()
            Return False
        End If
        ' Both dates are known to be filled here, because the checks above return when either is
        ' empty. Equal dates pass; a "hasta" of day 5 against a "desde" of day 10 is rejected.
        If Fecha2.FechaCadena <> "" And Fecha4.FechaCadena <> "" Then
            If Fecha4.FechaDate < Fecha2.FechaDate Then
                Mensaje("La Fecha Desde debe ser menor")
                Fecha2.Focus()
                Return False
            End If
        End If
        ' Only presence is checked for the stock fields here; the positive-value rule for
        ' TextBox10 lives in its Validated handler.
        If TextBox10.Text.Trim.Length = 0 Then
            Mensaje("Debe Ingresar Stock a Mantener")
            TextBox10.Focus()
            Return False
        End If
        If TextBox11.Text.Trim.Length = 0 Then
            Mensaje("Debe Ingresar Stock Tope")
            TextBox11.Focus()
            Return False
        End If
        If TextBox13.Text.Trim.Length = 0 Then
            Mensaje("Debe Ingresar Proveedor o Laboratorio")
            TextBox13.Focus()
            Return False
        End If

        Return True


    End Function
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

    End Sub
    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub
    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged


    End Sub
    Private Sub TextBox6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub
    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged

    End Sub

    ''' <summary>
    ''' Filters keystrokes in TextBox13. Characters not found in StringCadena are dropped, Enter
    ''' moves focus to Fecha2, and "*" opens a lookup of laboratories or providers.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim acceso As Short = Asc(e.KeyChar)
        ' InStr returns 0 when the character is absent, which marks the key as rejected. A "*"
        ' therefore triggers the lookup only if StringCadena contains it.
        If InStr(StringCadena, Chr(acceso)) = 0 Then
            acceso = 0
        Else
            If acceso = 13 Then
                Fecha2.Focus()
            End If
        End If
        If acceso = 42 And TextBox13.ReadOnly = False Then
            If CheckBox1.Checked = True Then
                Buscar_Tabla("LABORATORIO", "RTRIM(DESLABORATORIO)", "CODLABORATORIO", "NUMLABORATORIO", "Buscar Laboratorio", "", "", "", "", "", "", "", "", "", "", "", "")
                tipoProveedor = 1
            Else
                Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "", "", "", "", "", "", "", "", "")
                tipoProveedor = 0
            End If
            ' These Campo_ values are read right after Buscar_Tabla returns, and a nonzero key
            ' means a row was chosen. The Tag gets the key, the Text gets the number and Label29
            ' gets the description; with zero, all three keep their old values.
            If Campo_clave_tablas <> 0 Then
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If
            ' Setting acceso to 0 marks the "*" as handled so it is never typed into the box.
            acceso = 0
        End If
        If acceso = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Resolves whatever number was typed by hand, using the same table CheckBox1 selects. It
    ''' refreshes the description through descripcion_rango and the key in Tag, and it resets
    ''' tipoProveedor so it matches the checkbox.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        If CheckBox1.Checked = True Then
            Mensaje(funcion.descripcion_rango(TextBox13, Label29, "NUMLABORATORIO", "LABORATORIO", "RTRIM(DESLABORATORIO)", EmpCodigo))
            If TextBox13.Text <> "" Then
                ' Tag is updated only when text is present, so clearing the box leaves the
                ' previous key in Tag.
                TextBox13.Tag = sentFuncion.Descripcion_Tabla("CODLABORATORIO", "LABORATORIO", "NUMLABORATORIO", TextBox13.Text, EmpCodigo)
            End If
            tipoProveedor = 1
        Else
            Mensaje(funcion.descripcion_rango(TextBox13, Label29, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", EmpCodigo))
            If TextBox13.Text <> "" Then
                TextBox13.Tag = sentFuncion.Descripcion_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", TextBox13.Text, EmpCodigo)
            End If
            tipoProveedor = 0
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    ''' <summary>
    ''' Shows the PnDetSucVenc panel and hides the other three, so only one detail panel is visible
    ''' at a time.
    ''' </summary>
    Private Sub cmdSucVenc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSucVenc.Click
        PnPositivo.Visible = False
        PnNegativo.Visible = False
        PnDetSucursal.Visible = False
        PnDetSucVenc.Visible = True

    End Sub

    Private Sub Fecha4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha4.TextChanged

    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    ''' <summary>
    ''' The link starts the report through Imprimir_Informe.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Imprimir_Informe()
    End Sub

    Private Sub Fecha2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

    End Sub
End Class
End Namespace
