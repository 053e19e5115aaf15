' A report filter form where the user picks ranges of provider numbers, purchase numbers and
' dates, and the form opens the bonus-control Crystal report filtered by them. On Load the form
' sets the captions, clears the inputs, applies window state and gradient colors from an XML
' settings file, then wires the shared events. Pressing Enter moves from field to field, and "*"
' opens a lookup that fills the number, its key in Tag and a description. The show button
' validates, rebuilds the shared condicion field and only then creates the report, so the filter
' always matches the controls at the time of the click.
Namespace Stock
Partial Public Class RangoControlBonificacion

    ''' <summary>
    ''' Limpiar runs before any report can be shown, so RadioButton1 starts checked and the purchase
    ''' date is the default date filter.
    ''' </summary>
    Private Sub RangoControlBonificacion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Rango Control Bonificacion"
        Texto()
        Limpiar()
        Configuraciones()
        AsignarEventos(Me)
    End Sub

    Private Sub Texto()
        Label1.Text = "Desde Proveedor"
        Label2.Text = "Hasta Proveedor"
        Label3.Text = "Desde Nro. Compra"
        Label4.Text = "Hasta Nro. Compra"
        Label5.Text = "Desde Fecha"
        Label6.Text = "Hasta Fecha"
        RadioButton1.Text = "por Compra"
        RadioButton2.Text = "por Grabacion"
    End Sub

    ''' <summary>
    ''' Resets every filter input. The provider Tags go back to 0, condicion is emptied and
    ''' RadioButton1 is checked again, so the date filter returns to purchase date.
    ''' </summary>
    Private Sub Limpiar()
        Fecha2.Text = ""
        Fecha1.Text = ""
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox1.Tag = 0
        TextBox2.Tag = 0
        TextBox3.Text = ""
        TextBox4.Text = ""
        Label7.Text = ""
        Label8.Text = ""
        condicion = ""
        RadioButton1.Checked = True
    End Sub
    ''' <summary>
    ''' SQL filter text shared by three methods: Condiciones builds it, Limpiar empties it and
    ''' MostrarReporte passes it to the report query.
    ''' </summary>
    Dim condicion As String

    ''' <summary>
    ''' Doubles each single quote so user text stays inside the quoted SQL literal; for example,
    ''' O'Brien becomes O''Brien.
    ''' </summary>
    Private Function TextoSql(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Rebuilds condicion from scratch from the current controls. For each Desde/Hasta pair, one
    ''' filled box gives an exact match on that value and two filled boxes give an inclusive range.
    ''' When both boxes are empty, no clause is added. Each fragment starts with AND, so any mix of
    ''' fragments can be joined.
    ''' </summary>
    Private Sub Condiciones()
        condicion = ""
        ' Example: Desde "105" alone yields AND PRV.NUMPROVEEDOR = '105', while Desde "100" with
        ' Hasta "200" yields >= '100' AND <= '200'.
        If TextBox1.Text.Trim <> "" And TextBox2.Text.Trim = "" Then
            condicion = condicion + " AND PRV.NUMPROVEEDOR = '" & TextoSql(TextBox1.Text.Trim) & "' "
        End If
        If TextBox2.Text.Trim <> "" And TextBox1.Text.Trim = "" Then
            condicion = condicion + " AND PRV.NUMPROVEEDOR = '" & TextoSql(TextBox2.Text.Trim) & "' "
        End If
        If TextBox1.Text.Trim <> "" And TextBox2.Text.Trim <> "" Then
            condicion = condicion + " AND PRV.NUMPROVEEDOR >= '" & TextoSql(TextBox1.Text.Trim) & "' AND PRV.NUMPROVEEDOR <= '" & TextoSql(TextBox2.Text.Trim) & "' "
        End If
        If TextBox3.Text.Trim <> "" And TextBox4.Text.Trim = "" Then
            condicion = condicion + " AND C.NUMCOMPRA = '" & TextoSql(TextBox3.Text.Trim) & "' "
        End If
        If TextBox4.Text.Trim <> "" And TextBox3.Text.Trim = "" Then
            condicion = condicion + " AND C.NUMCOMPRA = '" & TextoSql(TextBox4.Text.Trim) & "' "
        End If
        If TextBox3.Text.Trim <> "" And TextBox4.Text.Trim <> "" Then
            condicion = condicion + " AND C.NUMCOMPRA >= '" & TextoSql(TextBox3.Text.Trim) & "' AND C.NUMCOMPRA <= '" & TextoSql(TextBox4.Text.Trim) & "' "
        End If

        ' Purchase date mode compares C.FECHACOMPRA directly with the date text. Either bound may
        ' be left empty for an open-ended range.
        If RadioButton1.Checked = True Then
            If Fecha1.FechaCadena.Trim <> "" And Fecha2.FechaCadena.Trim <> "" Then
                condicion = condicion + " AND  C.FECHACOMPRA >= '" & TextoSql(Fecha1.FechaCadena) & "' AND C.FECHACOMPRA <= '" & TextoSql(Fecha2.FechaCadena) & "' "
            End If
            If Fecha1.FechaCadena.Trim <> "" And Fecha2.FechaCadena.Trim = "" Then
                condicion = condicion + " AND  C.FECHACOMPRA >= '" & TextoSql(Fecha1.FechaCadena) & "' "
            End If
            If Fecha1.FechaCadena.Trim = "" And Fecha2.FechaCadena.Trim <> "" Then
                condicion = condicion + " AND  C.FECHACOMPRA <= '" & TextoSql(Fecha2.FechaCadena) & "' "
            End If
        ElseIf RadioButton2.Checked = True Then
            ' Recording date mode converts C.FECGRA to dd/mm/yyyy text (style 103) and back, which
            ' drops the time of day. So a row recorded at 15:30 on the Hasta date still passes the
            ' <= test against that date at midnight.
            If Fecha1.FechaCadena.Trim <> "" And Fecha2.FechaCadena.Trim <> "" Then
                condicion = condicion + " AND  CONVERT(DATETIME,CONVERT(VARCHAR,C.FECGRA,103),103) >= CONVERT(DATETIME,'" & TextoSql(Fecha1.FechaCadena) & "',103) AND CONVERT(DATETIME,CONVERT(VARCHAR,C.FECGRA,103),103) <= CONVERT(DATETIME,'" & TextoSql(Fecha2.FechaCadena) & "',103) "
            End If
            If Fecha1.FechaCadena.Trim <> "" And Fecha2.FechaCadena.Trim = "" Then
                condicion = condicion + " AND  CONVERT(DATETIME,CONVERT(VARCHAR,C.FECGRA,103),103) >= CONVERT(DATETIME,'" & TextoSql(Fecha1.FechaCadena) & "',103) "
            End If
            If Fecha1.FechaCadena.Trim = "" And Fecha2.FechaCadena.Trim <> "" Then
                condicion = condicion + " AND  CONVERT(DATETIME,CONVERT(VARCHAR,C.FECGRA,103),103) <= CONVERT(DATETIME,'" & TextoSql(Fecha2.FechaCadena) & "',103) "
            End If
        End If

    End Sub

    ''' <summary>
    ''' Creates a fresh viewer and report on every call. The query receives the provider
    ''' descriptions from Label7 and Label8, the raw purchase numbers and dates, the built condicion
    ''' and the company code. The viewer hides the group tree and opens maximized with Show, so it
    ''' is modeless and several reports can stay open.
    ''' </summary>
    Private Sub MostrarReporte()
        ver = New VerInformes
        reporte = New Reportes.infControBonificacion
        reporte.SetDataSource(sentInformes.infRangoBonificacionPrvCompra(Label7.Text, Label8.Text, TextBox3.Text, TextBox4.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condicion, EmpCodigo))
        ver.MyCrystalReportViewer1.DisplayGroupTree = False
        ver.MyCrystalReportViewer1.ReportSource = reporte
        ver.WindowState = FormWindowState.Maximized
        ver.Show()

    End Sub

    ''' <summary>
    ''' Returns False at the first failed check, after showing a message and focusing the box at
    ''' fault. The checks run in order: dates, then purchase numbers, then providers. The date check
    ''' applies only when both dates are filled, and it compares their FechaDate values.
    ''' </summary>
    Function Validaciones() As Boolean
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Return False
            End If
        End If
        ' Purchase and provider numbers are compared as text; they are not parsed as numbers.
        If TextBox3.Text <> "" And TextBox4.Text <> "" Then
            If TextBox4.Text < TextBox3.Text Then
                Mensaje("El Numero de Compra no puede ser Menor")
                TextBox4.Focus()
                Return False
            End If
        End If
        If TextBox1.Text.Trim <> "" And TextBox2.Text.Trim <> "" Then
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Proveedor Numero no puede ser menor al Desde")
                TextBox2.Focus()
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Reads ElriVo.xml from the executable's folder. A missing file or a missing
    ''' configuration/Usuario element raises an exception during Load.
    ''' </summary>
    Private Sub Configuraciones()
        ' The settings file is looked up in the folder of the running assembly, not in the current
        ' working directory.
        Dim assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim fileName As String = assembly.Location
        Dim directoryName As String = fileName
        directoryName = System.IO.Path.GetDirectoryName(fileName)
        Dim archivo As New System.IO.FileInfo(directoryName & "\ElriVo.xml")
        Dim xmlDoc As New System.Xml.XmlDocument
        xmlDoc.Load(archivo.FullName)

        ' Only "add" nodes count. A key equal to the form's Name maximizes the form when its value
        ' is "1" and sets Normal for any other value. Keys made of the Name plus "Color1" or
        ' "Color2" give the named colors for the two gradient corners.
        For Each Nodo As System.Xml.XmlNode In xmlDoc.Item("configuration").Item("Usuario")
            If Nodo.Name = "add" Then
                If CStr(Nodo.Attributes.GetNamedItem("key").Value) = Me.Name.ToString Then
                    If CStr(Nodo.Attributes.GetNamedItem("value").Value) = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If CStr(Nodo.Attributes.GetNamedItem("key").Value) = Me.Name.ToString() + "Color1" Then
                    TopLeftColor.Color = Color.FromName(CStr(Nodo.Attributes.GetNamedItem("value").Value.ToString))
                End If
                If CStr(Nodo.Attributes.GetNamedItem("key").Value) = Me.Name.ToString() + "Color2" Then
                    BottomRightColor.Color = Color.FromName(CStr(Nodo.Attributes.GetNamedItem("value").Value.ToString))
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Repaints so the new gradient shows at once, then copies both color names into the shared
    ''' Color1 and Color2, whichever corner changed.
    ''' </summary>
    Private Sub TopLeftColor_ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Mirrors the top-left handler, so both stored names stay in step after either color changes.
    ''' </summary>
    Private Sub BottomRightColor_ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Looks up the typed provider number and writes its description into Label7; the text returned
    ''' by the lookup is shown through Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label7, "NUMPROVEEDOR", "PROVEEDOR", "APELLIDO", EmpCodigo))

    End Sub

    ''' <summary>
    ''' Enter (13) moves on to Hasta Proveedor and "*" (42) opens the provider search. A nonzero
    ''' Campo_clave_tablas means a row was picked, so its key goes to Tag, its number to the text
    ''' and its name to Label7. Setting keyascii to 0 marks the key handled, so the "*" is not typed
    ''' into the box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TextBox2.Focus()
        End If
        If keyascii = 42 Then
            Buscar_Tabla("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "", "", "", "500")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Works like the TextBox1 handler but fills Label8 for the upper bound.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label8, "NUMPROVEEDOR", "PROVEEDOR", "APELLIDO", EmpCodigo))

    End Sub

    ''' <summary>
    ''' Validation runs first, so no condition is built and no report opens for an inverted range.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click

        If Validaciones() = True Then
            Condiciones()
            MostrarReporte()
        End If

    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()

    End Sub

    ''' <summary>
    ''' Same key handling as TextBox1, but it fills Label8 and Enter moves on to Desde Nro. Compra.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TextBox3.Focus()
        End If
        If keyascii = 42 Then
            Buscar_Tabla("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "", "", "", "500")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Resolves the typed purchase number to its key. When it is found, the key goes to Tag and the
    ''' purchase date, as dd/mm/yyyy text, goes into Fecha1. When 0 comes back, the user is told and
    ''' focus returns to the box.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated

        If TextBox3.Text.Trim <> "" Then
            Dim codNum As Long = sentfuncion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", CStr(TextBox3.Text.Trim), EmpCodigo)
            If codNum <> 0 Then
                TextBox3.Tag = codNum
                Fecha1.Text = sentfuncion.Descripcion_Tabla("CONVERT(VARCHAR,FECHACOMPRA,103)", "COMPRAS", "CODCOMPRA", CType(codNum, String), EmpCodigo)
            Else
                Mensaje("No existe compra cargada")
                TextBox3.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Picking a purchase with "*" fills both Fecha1 and Fecha2 with that purchase's date, so the
    ''' date filter narrows to that single day unless the user edits it.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            TextBox4.Focus()
        End If
        If keyascii = 42 Then
            Buscar_Tabla("COMPRAS C INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = C.CODPROVEEDOR", "NUMCOMPRA", "CODCOMPRA", "CONVERT(VARCHAR,FECHACOMPRA,103)", "COMPRAS", "C.CODEMPRESA = ", "", "", "RTRIM(P.APELLIDO + ' ' + P.NOMBRE)", "Proveedor", "ISNULL(P.RUC, '')", "Ruc", "", "", "", "", "", "500")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Fecha1.Text = sentfuncion.Descripcion_Tabla("CONVERT(VARCHAR,FECHACOMPRA,103)", "COMPRAS", "CODCOMPRA", CType(TextBox3.Tag, String), EmpCodigo)
                Fecha2.Text = sentfuncion.Descripcion_Tabla("CONVERT(VARCHAR,FECHACOMPRA,103)", "COMPRAS", "CODCOMPRA", CType(TextBox3.Tag, String), EmpCodigo)
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Unlike TextBox3, a valid Hasta purchase sets both date boxes to its date, overwriting any
    ''' Fecha1 already set from Desde.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Trim <> "" Then
            Dim codNum As Long = sentfuncion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", CStr(TextBox4.Text.Trim), EmpCodigo)
            If codNum <> 0 Then
                TextBox4.Tag = codNum
                Fecha1.Text = sentfuncion.Descripcion_Tabla("CONVERT(VARCHAR,FECHACOMPRA,103)", "COMPRAS", "CODCOMPRA", CType(codNum, String), EmpCodigo)
                Fecha2.Text = sentfuncion.Descripcion_Tabla("CONVERT(VARCHAR,FECHACOMPRA,103)", "COMPRAS", "CODCOMPRA", CType(codNum, String), EmpCodigo)
            Else
                Mensaje("No existe compra cargada")
                TextBox4.Focus()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Enter moves on to Fecha1, and "*" works as in TextBox3, filling both dates from the chosen
    ''' purchase.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            Fecha1.Focus()
        End If
        If keyascii = 42 Then
            Buscar_Tabla("COMPRAS C INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = C.CODPROVEEDOR", "NUMCOMPRA", "CODCOMPRA", "CONVERT(VARCHAR,FECHACOMPRA,103)", "COMPRAS", "C.CODEMPRESA = ", "", "", "RTRIM(P.APELLIDO + ' ' + P.NOMBRE)", "Proveedor", "ISNULL(P.RUC, '')", "Ruc", "", "", "", "", "", "500")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Fecha1.Text = sentfuncion.Descripcion_Tabla("CONVERT(VARCHAR,FECHACOMPRA,103)", "COMPRAS", "CODCOMPRA", CType(TextBox4.Tag, String), EmpCodigo)
                Fecha2.Text = sentfuncion.Descripcion_Tabla("CONVERT(VARCHAR,FECHACOMPRA,103)", "COMPRAS", "CODCOMPRA", CType(TextBox4.Tag, String), EmpCodigo)
            End If
            keyascii = 0
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The Enter chain continues from Fecha1 to Fecha2 and then to the show button; other keys pass
    ''' through untouched.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            Fecha2.Focus()
        End If


    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            cmdMostrar.Focus()
        End If
    End Sub
End Class
End Namespace
