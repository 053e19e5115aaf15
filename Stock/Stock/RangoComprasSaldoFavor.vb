' Collects a supplier range, a purchase-number range and a date range, then opens a Crystal report
' of purchases with a balance in favour filtered by them. On load the form sets its captions,
' resets the inputs to today's dates and then applies the saved window state and colours. Pressing
' the show button runs Validaciones, then ArmarCondicion, then InfRangoCompraSaldoFavor. This
' order matters because the report reads the condicion field that ArmarCondicion has just rebuilt.
' In the entry boxes Enter moves focus along a fixed chain ending at the show button, and an
' asterisk opens a lookup that fills the box.
Imports BD.BD
Imports Funcion.Funcion

Namespace Stock
Partial Public Class RangoComprasSaldoFavor
    ''' <summary>
    ''' Color1 and Color2 hold the colour names of both pickers, refreshed whenever either picker
    ''' changes.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' SQL fragment shared by the form: Limpiar empties it, ArmarCondicion rebuilds it and
    ''' InfRangoCompraSaldoFavor passes it to the report query.
    ''' </summary>
    Dim condicion As String
    Private objSentInformes As New SentInformes.Informes

    Private Sub RangoComprasSaldoFavor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "Rango Compra Saldo a Favor"
        AsignarEventos(Me)
        Texto()
        Limpiar()
        ' Configuraciones runs after Limpiar, so the saved window state and colours replace the
        ' designer values.
        Configuraciones()
    End Sub

    ''' <summary>
    ''' There is no Handles clause, so this runs only on controls whose KeyDown has been attached
    ''' with AddHandler.
    ''' </summary>
    Private Sub TextBox_KeyDown(sender As Object, e As KeyEventArgs)
        HandleKeyPress(e.KeyCode, CType(sender, Control))
    End Sub

    ''' <summary>
    ''' Up moves focus to the previous control in tab order and Down to the next. Other keys do
    ''' nothing. If GetNextControl returns Nothing at either end of the tab order, or the target
    ''' cannot take focus, focus stays where it is.
    ''' </summary>
    Public Sub HandleKeyPress(ByVal key As Keys, ByVal currentControl As System.Windows.Forms.Control)
        Dim targetCtrl As Control = Nothing
        Select Case key
            Case Keys.Up
                targetCtrl = GetNextControl(currentControl, False)
            Case Keys.Down
                targetCtrl = GetNextControl(currentControl, True)
        End Select
        If Not targetCtrl Is Nothing Then
            If targetCtrl.CanFocus Then
                targetCtrl.Focus()
            End If
        End If
    End Sub


    Private Sub BottomRightColor_ColorChanged(sender As Object, e As EventArgs) Handles BottomRightColor.ColorChanged
        ' Repaints first, then records both colour names, whichever picker fired.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Private Sub TopLeftColor_ColorChanged(sender As Object, e As EventArgs) Handles TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Private Sub Texto()
        Label1.Text = "Desde Proveedor"
        Label2.Text = "Hasta Proveedor"
        Label3.Text = "Desde Numero Compra"
        Label4.Text = "Hasta Numero Compra"
        Label5.Text = "Desde Fecha"
        Label6.Text = "Hasta Facha"
        RadioButton1.Text = "Compra "
        RadioButton2.Text = "Grabacion "
    End Sub
    Private Sub Limpiar()

        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = ""
        Label7.Text = ""
        Label8.Text = ""

        condicion = ""
        RadioButton1.Checked = True
        ' The date boxes are blanked and then set to today, so after a reset both ends of the date
        ' range equal the current date.
        Fecha1.Text = Now.ToShortDateString()
        Fecha2.Text = Now.ToShortDateString()


    End Sub

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a SQL literal, for example O'Brien becomes
    ''' O''Brien. Nothing is returned unchanged.
    ''' </summary>
    Private Function SinComillas(ByVal valor As String) As String
        If valor Is Nothing Then
            Return valor
        End If
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Every clause begins with AND, so condicion is either empty or a chain of AND clauses. With
    ''' both boxes of a pair filled the clause is an inclusive range; with one filled it is an
    ''' equality. For example, TextBox1 = "5" and TextBox2 empty gives " AND P.NUMPROVEEDOR = '5' ".
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        If TextBox1.Text.Trim <> "" And TextBox2.Text.Trim <> "" Then
            condicion = condicion & " AND  P.NUMPROVEEDOR >= '" & SinComillas(TextBox1.Text) & "' AND P.NUMPROVEEDOR <= '" & SinComillas(TextBox2.Text) & "' "
        End If
        If TextBox1.Text.Trim <> "" And TextBox2.Text.Trim = "" Then
            condicion = condicion & " AND  P.NUMPROVEEDOR = '" & SinComillas(TextBox1.Text) & "' "
        End If
        If TextBox1.Text.Trim = "" And TextBox2.Text.Trim <> "" Then
            condicion = condicion & " AND  P.NUMPROVEEDOR = '" & SinComillas(TextBox2.Text) & "' "
        End If

        If TextBox3.Text.Trim <> "" And TextBox4.Text.Trim <> "" Then
            condicion = condicion & " AND  C.NUMCOMPRA >= '" & SinComillas(TextBox3.Text) & "' AND C.NUMCOMPRA <= '" & SinComillas(TextBox4.Text) & "' "
        End If
        If TextBox3.Text.Trim <> "" And TextBox4.Text.Trim = "" Then
            condicion = condicion & " AND  C.NUMCOMPRA = '" & SinComillas(TextBox3.Text) & "' "
        End If
        If TextBox3.Text.Trim = "" And TextBox4.Text.Trim <> "" Then
            condicion = condicion & " AND  C.NUMCOMPRA = '" & SinComillas(TextBox4.Text) & "' "
        End If

        ' The radio buttons choose which date column is filtered: the purchase date or the
        ' recording date. A single filled date box gives an open-ended bound rather than an
        ' equality.
        If RadioButton1.Checked Then
            If Fecha1.FechaCadena.Trim <> "" And Fecha2.FechaCadena.Trim <> "" Then
                condicion = condicion & " AND  FECHACOMPRA >= '" & SinComillas(Fecha1.FechaCadena) & "' AND FECHACOMPRA <= '" & SinComillas(Fecha2.FechaCadena) & "' "
            End If
            If Fecha1.FechaCadena.Trim <> "" And Fecha2.FechaCadena.Trim = "" Then
                condicion = condicion & " AND  FECHACOMPRA >= '" & SinComillas(Fecha1.FechaCadena) & "' "
            End If
            If Fecha1.FechaCadena.Trim = "" And Fecha2.FechaCadena.Trim <> "" Then
                condicion = condicion & " AND  FECHACOMPRA <= '" & SinComillas(Fecha2.FechaCadena) & "' "
            End If
        ElseIf RadioButton2.Checked Then
            If Fecha1.FechaCadena.Trim <> "" And Fecha2.FechaCadena.Trim <> "" Then
                ' Style 103 reads the recording date and the date string of each box as dates.
                condicion = condicion & " AND  CONVERT(DATETIME,CONVERT(VARCHAR,C.FECGRA,103),103) >= CONVERT(DATETIME,'" & SinComillas(Fecha1.FechaCadena) & "',103) AND CONVERT(DATETIME,CONVERT(VARCHAR,C.FECGRA,103),103) <= CONVERT(DATETIME,'" & SinComillas(Fecha2.FechaCadena) & "',103) "
            End If
            If Fecha1.FechaCadena.Trim <> "" And Fecha2.FechaCadena.Trim = "" Then
                ' Converting FECGRA to text and back drops its time of day, so a record made late
                ' on the end date still passes the <= test.
                condicion = condicion & " AND  CONVERT(DATETIME,CONVERT(VARCHAR,C.FECGRA,103),103) >= CONVERT(DATETIME,'" & SinComillas(Fecha1.FechaCadena) & "',103) "
            End If
            If Fecha1.FechaCadena.Trim = "" And Fecha2.FechaCadena.Trim <> "" Then
                condicion = condicion & " AND  CONVERT(DATETIME,CONVERT(VARCHAR,C.FECGRA,103),103) <= CONVERT(DATETIME,'" & SinComillas(Fecha2.FechaCadena) & "',103) "
            End If


        End If

    End Sub

    Private Sub MostrarInform()

    End Sub
    ''' <summary>
    ''' This reads ElriVo.xml from the executable's folder, so Load fails if the file is missing.
    ''' Under configuration/Usuario, a key equal to the form name with value "1" maximizes the
    ''' window and any other value restores it. The keys form name &amp; "Color1" and form name
    ''' &amp; "Color2" give colour names for the two pickers.
    ''' </summary>
    Private Sub Configuraciones()
        Dim assembly As System.Reflection.Assembly = _
         System.Reflection.Assembly.GetExecutingAssembly()
        Dim Ruta As String = assembly.Location
        Dim RutaInformes As String = Ruta
        RutaInformes = System.IO.Path.GetDirectoryName(Ruta)
        Dim fInfo As New System.IO.FileInfo(RutaInformes & "\ElriVo.xml")
        Dim xmlDoc As New System.Xml.XmlDocument
        xmlDoc.Load(fInfo.FullName)
        Dim ndUsuario As Xml.XmlNode
        ' Both the configuration and Usuario elements must exist, and every add element needs key
        ' and value attributes. Otherwise GetNamedItem returns Nothing and reading Value throws.
        For Each ndUsuario In xmlDoc("configuration")("Usuario")

            If ndUsuario.Name = "add" Then
                If ndUsuario.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If ndUsuario.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If

                End If

                If ndUsuario.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = Color.FromName(ndUsuario.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If ndUsuario.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(ndUsuario.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Builds a new viewer and report on each call, so every click opens a separate maximized
    ''' window. Label8 holds the name for the "from" supplier and Label7 the name for the "to"
    ''' supplier, and they are passed in that order. The condicion field must already be built.
    ''' </summary>
    Private Sub InfRangoCompraSaldoFavor()
        Ver = New VerInformes
        reporte = New Reportes.infCompraSaldoFavor
        reporte.SetDataSource(informe.InfRamgoCompraSaldoFavor(Label8.Text, Label7.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condicion))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub

    Public Function Validaciones() As Boolean

        ' The dates are compared only when both boxes hold text. A reversed range sends focus to
        ' the "to" date and stops at the first failure.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Return False
            End If
        End If
        If TextBox3.Text <> "" And TextBox4.Text <> "" Then
            ' The purchase numbers are compared as strings, not as numbers.
            If TextBox4.Text < TextBox3.Text Then
                Mensaje("El Numero de Compra no puede ser Menor")
                TextBox4.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        ' The key codes used here are 13 for Enter, which moves to the next box, and 42 for the
        ' asterisk, which opens the lookup.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "", "", "", "500")
            ' A key of 0 means nothing was chosen in the lookup. Otherwise Tag keeps the record
            ' key, Text the visible number, and Label8 the supplier description later sent to the
            ' report.
            If Not Campo_clave_tablas = 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            ' Zeroing the key marks the event handled, so the asterisk itself is never typed into
            ' the box. Enter is not suppressed.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "", "", "", "500")
            If Not Campo_clave_tablas = 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                ' Label7 receives the description for the "to" supplier, matching the second name
                ' argument of the report.
                Label7.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        If KeyAscii = 42 Then
            ' Looks up purchases joined to their suppliers. Unlike the supplier boxes, no
            ' description label is filled here.
            Buscar_Tabla("COMPRAS C INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = C.CODPROVEEDOR", "NUMCOMPRA", "CODCOMPRA", "CONVERT(VARCHAR,FECHACOMPRA,103)", "COMPRAS", "C.CODEMPRESA = ", "", "", "RTRIM(P.APELLIDO + ' ' + P.NOMBRE)", "Proveedor", "ISNULL(P.RUC, '')", "Ruc", "", "", "", "", "", "500")
            If Not Campo_clave_tablas = 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            ' Enter in the last number box moves on to the first date.
            Fecha1.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("COMPRAS C INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = C.CODPROVEEDOR", "NUMCOMPRA", "CODCOMPRA", "CONVERT(VARCHAR,FECHACOMPRA,103)", "COMPRAS", "C.CODEMPRESA = ", "", "", "RTRIM(P.APELLIDO + ' ' + P.NOMBRE)", "Proveedor", "ISNULL(P.RUC, '')", "Ruc", "", "", "", "", "", "500")
            If Not Campo_clave_tablas = 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Nothing runs unless validation passes, so a rejected range leaves the previous condicion
    ''' unused.
    ''' </summary>
    Private Sub cmdMostrar_Click(sender As Object, e As EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            InfRangoCompraSaldoFavor()

        End If
    End Sub

    Private Sub Fecha2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            ' Enter in the last date box moves focus to the show button, so Enter presses can
            ' finish the chain.
            cmdMostrar.Focus()
        End If
    End Sub

    Private Sub TextBox1_Validated(sender As Object, e As EventArgs) Handles TextBox1.Validated
        ' Passes the box, its description label, the column names and EmpCodigo to
        ' descripcion_rango and shows whatever it returns.
        Mensaje(funcion.descripcion_rango(TextBox1, Label8, "NUMPROVEEDOR", "PROVEEDOR", "APELLIDO", EmpCodigo))
    End Sub

    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged

    End Sub

    Private Sub TextBox2_Validated(sender As Object, e As EventArgs) Handles TextBox2.Validated
        ' Does the same check for the "to" supplier, writing to Label7.
        Mensaje(funcion.descripcion_rango(TextBox2, Label7, "NUMPROVEEDOR", "PROVEEDOR", "APELLIDO", EmpCodigo))
    End Sub
End Class
End Namespace
