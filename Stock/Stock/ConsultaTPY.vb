Namespace Stock
Partial Public Class ConsultaTPY

    Dim sentconsultar As New sentconsultatpy.ConsultaTPY
    Dim dr As SqlClient.SqlDataReader
    Dim dtconsultar As DataTable
    Dim color1 As String
    Dim color2 As String

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Drawing.Brush = Nothing
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, ClientRectangle)
        Catch
        Finally
            If Not brush Is Nothing Then
                brush.Dispose()
            End If
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub

    Private Sub Configuraciones()
        Dim MyAssembly As System.Reflection.Assembly
        MyAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim ProgramLocation As String = MyAssembly.Location
        Dim ProgramEXE As String = ProgramLocation
        ProgramEXE = System.IO.Path.GetDirectoryName(ProgramLocation)

        Dim FI As New System.IO.FileInfo(ProgramEXE + "\ElriVo.xml")
        Dim _XMLDocument As New System.Xml.XmlDocument
        _XMLDocument.XmlResolver = Nothing
        _XMLDocument.Load(FI.FullName)

        Dim nodo As System.Xml.XmlNode
        For Each nodo In _XMLDocument.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else : WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Name.ToString + "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Name.ToString + "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim MyAssembly As System.Reflection.Assembly
        MyAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim ProgramLocation As String = MyAssembly.Location
        Dim ProgramEXE As String = ProgramLocation
        ProgramEXE = System.IO.Path.GetDirectoryName(ProgramLocation)

        Dim FI As New System.IO.FileInfo(ProgramEXE + "\ElriVo.xml")
        Dim _XMLDocument As New System.Xml.XmlDocument
        _XMLDocument.XmlResolver = Nothing
        _XMLDocument.Load(FI.FullName)

        Dim nodo As System.Xml.XmlNode
        For Each nodo In _XMLDocument.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    If WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else : nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Name.ToString + "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Name.ToString + "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        _XMLDocument.Save(FI.FullName)
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 27 Then Close()
    End Sub

    Private Sub limpiar()
        TextBox1.Text = ""
        TextBox1.Tag = 0
        TextBox2.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        Label2.Text = ""
        Label13.Text = ""
        Label14.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha3.ResetText()
        Fecha4.ResetText()
        FlatRadioButton1.Checked = False
        FlatRadioButton2.Checked = False
        TextBox1.Focus()
    End Sub

    Private Sub texto()
        Label1.Text = "Nº de TPY´S"
        Label4.Text = "Sucursal"
        Label3.Text = "Proveedor"
        Label15.Text = "Cliente"
        Label5.Text = "Fecha Compra"
        Label6.Text = "Nº Compra"
        Label7.Text = "Fecha Venta"
        Label8.Text = "Nº Venta"
        Label9.Text = "Fecha Transferencia"
        Label10.Text = "Nº Transferencia"
        Label11.Text = "Fecha Ajuste"
        Label12.Text = "Nº Ajuste"
        GroupBox1.Text = "Tipo de Ajuste"
        FlatRadioButton1.Text = "En Más"
        FlatRadioButton2.Text = "En Menos"

        Tool1.SetToolTip(cmdConsultar, "Muestra los datos en pantalla")
        Tool1.SetToolTip(cmdMostrar, "Muestra los datos en formato de impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia los datos de la pantalla")

        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        texto()
        limpiar()
        Principal.AsignarEventos(Me)
        Configuraciones()
    End Sub

    Private Sub cmdConsultar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConsultar.Click
        If TextBox1.Text.Trim.Length > 0 Then
            consultardatos()
        End If
    End Sub

    Private Sub consultardatos()
        TextBox1.Tag = Principal.funcion.Validar_Tabla("CODTPY", "TPYSTOCK", "NUMPTY", Replace(TextBox1.Text, "'", "''"), CStr(EmpCodigo))
        If TextBox1.Tag > 0 Then
            dr = sentconsultar.drconsulta(CLng(TextBox1.Tag))
            Try
                If (dr.HasRows) Then
                    llenardatos()
                End If
            Finally
                If Not dr.IsClosed Then dr.Close()
            End Try
        End If
    End Sub

    Private Sub llenardatos()
        dr.Read()
        TextBox2.Text = dr.Item("NUMCLIENTE")
        Label13.Text = dr.Item("DESCLIENTE")
        TextBox4.Text = dr.Item("NUMPROVEEDOR")
        Label2.Text = dr.Item("DESPROVEEDOR")
        TextBox5.Text = dr.Item("NUMSUCURSAL")
        Label14.Text = dr.Item("DESSUCURSAL")
        Fecha1.Text = dr.Item("FECHACOMPRA")
        TextBox7.Text = dr.Item("NUMCOMPRA")
        Fecha2.Text = dr.Item("FECHAVENTA")
        TextBox8.Text = dr.Item("NUMVENTA")
        Fecha3.Text = dr.Item("FECHATRANSFERECIA")
        TextBox9.Text = dr.Item("NUMTRANSFERENCIA")
        Fecha4.Text = dr.Item("FECHAAJUSTE")
        TextBox10.Text = dr.Item("NUMAJUSTE")
        If dr.Item("TIPOAJUSTE") = "ENMAS" Then
            FlatRadioButton1.Checked = True
        ElseIf dr.Item("TIPOAJUSTE") = "ENMENOS" Then
            FlatRadioButton2.Checked = True
        End If
        dr.Close()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                consultardatos()
                cmdLimpiar.Focus()
            End If
            If Keyascii = 42 Then
                MdBuscador.Buscar_Tabla("TPYSTOCK TPY INNER JOIN PRODUCTOS P ON TPY.CODPRODUCTO = P.CODPRODUCTO", "P.DESPRODUCTO", "TPY.CODTPY", "TPY.NUMPTY", "Buscar TPY", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox1.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox1.Text = MdBuscador.Campo_numero_tablas
                End If
                e.Handled = True
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then TextBox4.Focus()
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then TextBox5.Focus()
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then Fecha1.Focus()
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then TextBox7.Focus()
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then Fecha2.Focus()
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then TextBox8.Focus()
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then Fecha3.Focus()
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then TextBox9.Focus()
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then Fecha4.Focus()
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha4.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then TextBox10.Focus()
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then cmdMostrar.Focus()
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha4.Focus()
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
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha3.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha4.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim.Length > 0 Then
            If Principal.funcion.Validar_Tabla("CODTPY", "TPYSTOCK", "NUMPTY = '" & Replace(TextBox1.Text, "'", "''") & "'----", "", CStr(EmpCodigo)) = 0 Then
                Mensaje("Número de Tpy no existe...")
                TextBox1.Focus()
            Else
                consultardatos()
            End If
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        limpiar()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        infmostrartpy()
    End Sub

    Private Sub infmostrartpy()
        Dim opcion As Integer
        opcion = 0
        Ver = New VerInformes 'Nuevo objeto de visualizador de informe
        reporte = New Reportes.infConsultaESN
        reporte.SetDataSource(informe.infConsultaESN(CLng(TextBox1.Tag), opcion)) 'Traemos los resultados del SP
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte 'Informe
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show() 'Mostramos la ventana...
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
End Class
End Namespace
