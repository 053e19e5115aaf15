Imports SentInformes.Informes
Imports SentConfiguracion.Configuracion
Imports sentPrincipal.Principal
Imports Reportes
Imports System.Xml
Imports System.IO
Imports System.Reflection
Imports System.Data.SqlClient
Imports System.ComponentModel
Namespace Stock
Partial Public Class RangoVentasIVA
    Inherits System.Windows.Forms.Form
    Dim SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    Dim condiciones As String = ""
    Dim orden As String = ""
    Dim existencia As Long = 0
    Dim costo As Long = 0
    Dim moneda_informe As Long = 0
    Dim fecha_ingreso As Boolean
    Dim ann As New Funcion.Sistema
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    Dim Color1 As String
    Dim Color2 As String
    Dim canDecimales As Integer
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

#End Region

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim LinearBrush As Brush
        Try
            'Create a new instance of a LinearGradientBrush and specify the
            'top left color, bottom right color, and gradient mode.
            LinearBrush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            'Fill the Form's background with the new Brush.
            e.Graphics.FillRectangle(LinearBrush, ClientRectangle)
        Catch
        Finally
            If Not (LinearBrush Is Nothing) Then
                LinearBrush.Dispose()
            End If
        End Try
    End Sub

    Private Sub Linea_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    Sub Configuraciones()
        Dim archivo As System.Reflection.Assembly = _
       System.Reflection.Assembly.GetExecutingAssembly()
        Dim directorioActual As String = archivo.Location

        Dim miDir As String = directorioActual
        miDir = System.IO.Path.GetDirectoryName(directorioActual)

        Dim archivoArt As System.IO.FileInfo = New System.IO.FileInfo(miDir & "\ElriVo.xml")
        Dim miXMLComoDoc As XmlDocument = New XmlDocument()
        miXMLComoDoc.Load(archivoArt.FullName)

        For Each elNodo As XmlNode In miXMLComoDoc("configuration")("Usuario")
            If elNodo.Name = "add" Then
                If elNodo.Attributes.GetNamedItem("key").Value = "RangoVentasPorRubro" Then
                    If elNodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else : Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If elNodo.Attributes.GetNamedItem("key").Value = "RangoVentasPorRubroColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(elNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If elNodo.Attributes.GetNamedItem("key").Value = "RangoVentasPorRubroColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(elNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    Private Sub Linea_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim archivo As System.Reflection.Assembly =
        System.Reflection.Assembly.GetExecutingAssembly()
        Dim directorioActual As String = archivo.Location

        Dim miDir As String = directorioActual
        miDir = System.IO.Path.GetDirectoryName(directorioActual)

        Dim archivoArt As System.IO.FileInfo = New System.IO.FileInfo(miDir & "\ElriVo.xml")
        Dim miXMLComoo As XmlDocument = New XmlDocument()
        miXMLComoo.Load(archivoArt.FullName)

        For Each elNodo As XmlNode In miXMLComoo("configuration")("Usuario")
            If elNodo.Name = "add" Then
                If elNodo.Attributes.GetNamedItem("key").Value = "RangoVentasPorRubro" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        elNodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        elNodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If elNodo.Attributes.GetNamedItem("key").Value = "RangoVentasPorRubroColor1" Then
                    elNodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If elNodo.Attributes.GetNamedItem("key").Value = "RangoVentasPorRubroColor2" Then
                    elNodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        miXMLComoo.Save(archivoArt.FullName)
    End Sub


    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim Control_Hijo As Control
        Dim objFuncion As New Funcion.Funcion
        Dim Tamano As Single
        Dim TamanoEtiqueta As Single
        Dim TamanoBoton As Single
        Dim TamanoExtra As Single
        Tamano = CDbl(TAMANO1) + 0.25
        TamanoEtiqueta = CDbl(TAMANO2) + 0.25
        TamanoBoton = CDbl(TAMANO3) + 0.25
        TamanoExtra = CDbl(TAMANO4) + 0.25

        For Each Control_Hijo In elControl.Controls

            If Control_Hijo.GetType.Name = "TextBox" Or _
                Control_Hijo.GetType.Name = "RadioButton" Or _
                Control_Hijo.GetType.Name = "TxtConta" Or _
                Control_Hijo.GetType.Name = "ComboBox" Then

                Control_Hijo.Font = New Font("Microsoft Sans Serif", Tamano, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Control_Hijo.ForeColor = System.Drawing.Color.FromArgb(objFuncion.ColorRed(CONCOLOR1), objFuncion.ColorGreen(CONCOLOR1), objFuncion.ColorBlue(CONCOLOR1))
            End If
            If Control_Hijo.GetType.Name = "Label" Or _
                Control_Hijo.GetType.Name = "GroupBox" Then
                Control_Hijo.Font = New Font("Microsoft Sans Serif", TamanoEtiqueta, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Control_Hijo.ForeColor = System.Drawing.Color.FromArgb(objFuncion.ColorRed(CONCOLOR2), objFuncion.ColorGreen(CONCOLOR2), objFuncion.ColorBlue(CONCOLOR2))
            End If
            If Control_Hijo.GetType.Name = "CheckBox" Then
                Control_Hijo.Font = New Font("Microsoft Sans Serif", Tamano, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Control_Hijo.ForeColor = System.Drawing.Color.FromArgb(objFuncion.ColorRed(CONCOLOR4), objFuncion.ColorGreen(CONCOLOR4), objFuncion.ColorBlue(CONCOLOR4))
            End If
            If Control_Hijo.GetType.Name = "Button" Then
                Control_Hijo.Font = New Font("Microsoft Sans Serif", TamanoBoton, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Control_Hijo.ForeColor = System.Drawing.Color.FromArgb(objFuncion.ColorRed(CONCOLOR3), objFuncion.ColorGreen(CONCOLOR3), objFuncion.ColorBlue(CONCOLOR3))

            End If
            If Control_Hijo.GetType.Name = "TxtMoneda" Then
                Control_Hijo.Font = New Font("Microsoft Sans Serif", TamanoBoton, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Control_Hijo.ForeColor = System.Drawing.Color.FromArgb(objFuncion.ColorRed(CONCOLOR3), objFuncion.ColorGreen(CONCOLOR3), objFuncion.ColorBlue(CONCOLOR3))

            End If
            If Control_Hijo.GetType.Name = "Combobox" Then
                Control_Hijo.Font = New Font("Microsoft Sans Serif", TamanoBoton, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Control_Hijo.ForeColor = System.Drawing.Color.FromArgb(objFuncion.ColorRed(CONCOLOR3), objFuncion.ColorGreen(CONCOLOR3), objFuncion.ColorBlue(CONCOLOR3))

            End If
            AddHandler Control_Hijo.KeyPress, AddressOf Salir
        Next
    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim car As Short
        car = Asc(e.KeyChar)
        If car = 27 Then
            Me.Close()
        End If
    End Sub

    Sub Mensaje(ByVal mensaje_desplegar As String)
        If Not mensaje_desplegar = "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub


    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        Fecha1.Clear()
        Fecha2.Clear()
        Label7.Text = ""
        Label8.Text = ""
        Label11.Text = ""
        Label10.Text = ""
        cargarsucursal()
        Fecha2.Text = Now.ToShortDateString
        TextBox1.Focus()
    End Sub
    Public Sub texto()
        Label13.Text = "Desde Sucursal"
        Label12.Text = "Hasta Sucursal"
        Label1.Text = "Desde Cliente"
        Label2.Text = "Hasta Cliente"
        Label3.Text = "Desde Fecha"
        Label4.Text = "Hasta Fecha"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub
  
    Private Sub InformeProductos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
      If Validaciones() Then
        ArmarCondicion()
        infVentasIVA()
      End If
    End Sub
    Sub infVentasIVA()
        Ver = New VerInformes
        reporte = New Reportes.infVentasIVA
        reporte.SetDataSource(SentInformes.infVentasIVA(EmpCodigo, Label7.Text, Label8.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, Label11.Text, Label10.Text, condiciones))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    Private Sub ArmarCondicion()
        condiciones = ""

        If Not TextBox5.Text.Trim.Length = 0 And Not TextBox4.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextBox5.Text.Trim.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & TextBox4.Text.Trim.Replace("'", "''") & "' "
        End If
        If Not TextBox5.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextBox5.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox5.Text.Trim.Length = 0 And Not TextBox4.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & TextBox4.Text.Trim.Replace("'", "''") & "' "
        End If

        If Not TextBox1.Text.Trim.Length = 0 And Not TextBox2.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND CLI.NUMCLIENTE >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' AND CLI.NUMCLIENTE <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If
        If Not TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND CLI.NUMCLIENTE >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox1.Text.Trim.Length = 0 And Not TextBox2.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND CLI.NUMCLIENTE <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If

        If Not Fecha1.FechaCadena = "" And Not Fecha2.FechaCadena = "" Then
            condiciones = condiciones & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena.Replace("'", "''") & "' AS DATETIME) AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena.Replace("'", "''") & "' AS DATETIME) "
        End If
        If Not Fecha1.FechaCadena = "" And Fecha2.FechaCadena = "" Then
            condiciones = condiciones & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena.Replace("'", "''") & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Not Fecha2.FechaCadena = "" Then
            condiciones = condiciones & "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena.Replace("'", "''") & "' AS DATETIME) "
        End If
    End Sub
    Function Validaciones() As Boolean
        If Not TextBox5.Text.Trim.Length = 0 And Not TextBox4.Text.Trim.Length = 0 Then
            If IsNumeric(TextBox5.Text) And IsNumeric(TextBox4.Text) Then
                If Val(TextBox5.Text) > Val(TextBox4.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox4.Focus()
                    Return False
                End If
            Else
                If TextBox5.Text > TextBox4.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox4.Focus()
                    Return False
                End If
            End If
        End If


        If Not TextBox1.Text.Trim.Length = 0 And Not TextBox2.Text.Trim.Length = 0 Then
            If IsNumeric(TextBox1.Text) And IsNumeric(TextBox2.Text) Then
                If Val(TextBox1.Text) > Val(TextBox2.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Return False
                End If
            Else
                If TextBox1.Text > TextBox2.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Return False
                End If
            End If
        End If


        If Not Fecha1.FechaCadena = "" And Not Fecha2.FechaCadena = "" Then
            If CDate(Fecha2.FechaDate) < CDate(Fecha1.FechaDate) Then
                Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Return False
            Else
                Return True
            End If
        Else
            Return True
        End If
    End Function
 
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim key As Long = Asc(e.KeyChar)
        If key = 13 Then
            TextBox2.Focus()
        End If
        If key = 42 Then
            Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO)+''+RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "NUMCEDULA", "CIP", "RUC", "RUC", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            key = 0
        End If
        If key = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim key As Long = Asc(e.KeyChar)
        If key = 13 Then
            Fecha1.Focus()
        End If
        If key = 42 Then
            Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO)+''+RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "NUMCEDULA", "CIP", "RUC", "RUC", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            key = 0
        End If
        If key = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim key As Long = Asc(e.KeyChar)
        If key = 13 Then
            Fecha2.Focus()
        End If
        If key = 42 Then
            Fecha1.Text = Now.ToShortDateString
            key = 0
        End If
        If key = 0 Then e.Handled = True
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim key As Long = Asc(e.KeyChar)
        If key = 13 Then
            cmdMostrar.Focus()
        End If
        If key = 42 Then
            Fecha2.Text = Now.ToShortDateString
            key = 0
        End If
        If key = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub cargarsucursal()
        TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Label11.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox4.Text = TextBox5.Text
        Label10.Text = Label11.Text
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim key As Long = Asc(e.KeyChar)
        If key = 13 Then
            TextBox4.Focus()
        End If
        If key = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label11.Text = Campo_descripcion_tablas
            End If
            key = 0
        End If
        If key = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim key As Long = Asc(e.KeyChar)
        If key = 13 Then
            TextBox1.Focus()
        End If
        If key = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If
            key = 0
        End If
        If key = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label7, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+''+RTRIM(NOMBRE)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label8, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+''+RTRIM(NOMBRE)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox4, Label10, "NUMSUCURSAL", "SUCURSAL", "RTRIM(DESSUCURSAL)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox5, TextBox4))
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox5, Label11, "NUMSUCURSAL", "SUCURSAL", "RTRIM(DESSUCURSAL)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox5, TextBox4))
    End Sub

End Class
End Namespace
