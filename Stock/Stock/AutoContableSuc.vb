Namespace Stock
Partial Public Class AutoContableSuc
    Inherits System.Windows.Forms.Form
    Dim sentInventario As New QuaneRio.Inventario
    Dim Color1 As String
    Dim Color2 As String
    Dim oProducto As New SentProducto.Producto
    Dim SentSucursal As New SentSucursal.Sucursal
    Dim SentCuentaProductoSucursal As New SentCuentaProductoSucursal.CuentaProductoSucursal

    Public Sub New()
        MyBase.New()
        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
        'Agregar cualquier inicialización después de la llamada a InitializeComponent()
        Limpiar()
    End Sub

    ''' <summary>
    ''' Repaints so the gradient follows the picker at once. The colour names are kept for _Closing
    ''' to write back.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub
    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor to BottomRightColor over the whole client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim myBrush As Drawing.Brush = Nothing
        Try
            ' A zero-sized client area, as when minimised, makes the brush constructor throw. The
            ' empty Catch then skips painting instead of failing.
            myBrush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(myBrush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is disposed even when painting fails, so no GDI handle is held.
            If Not myBrush Is Nothing Then
                myBrush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml next to the assembly. The file must exist and contain
    ''' configuration/Usuario, or Load throws. Every "add" entry needs a key attribute.
    ''' </summary>
    Private Sub Configuraciones()
        Dim _Asm As System.Reflection.Assembly
        Dim _Ruta As String
        _Asm = System.Reflection.Assembly.GetExecutingAssembly()
        _Ruta = _Asm.Location
        Dim _Directorio As String
        _Directorio = _Ruta
        _Directorio = System.IO.Path.GetDirectoryName(_Ruta)
        Dim fi As New System.IO.FileInfo(_Directorio & "\ElriVo.xml")
        Dim oXmlComprobante As Xml.XmlDocument
        oXmlComprobante = New Xml.XmlDocument
        oXmlComprobante.Load(fi.FullName)

        Dim node As Xml.XmlNode
        For Each node In oXmlComprobante.Item("configuration").Item("Usuario")
            If (node.Name = "add") Then
                If (node.Attributes.GetNamedItem("key").Value = Me.Name.ToString()) Then
                    ' Only "1" maximises. Any other value opens the form in the normal state.
                    If (node.Attributes.GetNamedItem("value").Value = "1") Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color1" Then
                    TopLeftColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color2" Then
                    BottomRightColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' Updates only keys already present in the file. A missing key is never added, so its setting
    ''' is not saved.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim _Asm As System.Reflection.Assembly
        Dim _Ruta As String
        _Asm = System.Reflection.Assembly.GetExecutingAssembly()
        _Ruta = _Asm.Location
        Dim _Directorio As String
        _Directorio = _Ruta
        _Directorio = System.IO.Path.GetDirectoryName(_Ruta)
        Dim fi As New System.IO.FileInfo(_Directorio & "\ElriVo.xml")
        Dim oXmlComprobante As Xml.XmlDocument
        oXmlComprobante = New Xml.XmlDocument
        oXmlComprobante.Load(fi.FullName)

        Dim node As Xml.XmlNode
        For Each node In oXmlComprobante.Item("configuration").Item("Usuario")
            If (node.Name = "add") Then
                If (node.Attributes.GetNamedItem("key").Value = Me.Name.ToString()) Then
                    If (Me.WindowState = FormWindowState.Maximized) Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString() + "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Overwrites the whole settings file.
        oXmlComprobante.Save(fi.FullName)
    End Sub

    ''' <summary>
    ''' Esc closes the form. It is attached in Load, and KeyPreview lets the form see keys before
    ''' the focused control.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' Blanks the branch fields before Load fills them from the session branch.
    ''' </summary>
    Private Sub Limpiar()
        TextBox2.Text = ""
        Label5.Text = ""
        Label1.Text = "Rellene las Cuentas Contables de los libros en esta sucursal. "
    End Sub

    Private Sub CierreInventario_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Configuraciones()
        ' Tag holds the branch code used for inserts, while Text shows the branch number.
        TextBox2.Tag = SucCodigo
        TextBox2.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Label5.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        AddHandler KeyPress, AddressOf Salir
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        'Este codigo es para controlar que el campo sea numericos y signos de puntuacion
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Characters not in StringCadena are discarded.
        If InStr(StringCadena, CStr(Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdCierre.Focus()
            End If
            ' "*" opens the branch search. When the search returns "0", nothing was chosen and the
            ' current branch stays.
            If KeyAscii = 42 Then '*
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                '<PARAMETROS>
                '1 _NombreTabla,Nombre de la tabla principal (Obligatorio)
                '2 _NombreColumnaBusqueda, Nombre de la columna con la tiene que iniciar la busqueda (Obligatorio)
                '3 _NombreColumnaTraeCodigo, Nombre de la columna donde esta el codigo de la tabla principal (Obligatorio)
                '4 _NombreColumnaTraeDescripcion, Nombre de la columna que contiene la descripcion/Nombre de la tabla principal que se va mostrar (Obligatorio)
                '5 _Titulo, Titulo de la ventana (Obligatorio)
                '6 _NombreTabla2, Nombre de la segunda tabla (Opcional)
                '7 _NombreColumnaRelacionTabla2, Nombre de la columna que relaciona con la primera tabla (Opcional)
                '8 _NombreCampoRelacionTabla2, Nombre del campo que relaciona con la primera tabla (Opcional)
                '9 _NombreTabla3, Nombre de la tercera tabla (Opcional)
                '10 _NombreColumnaRelacionTabla3,Nombre de la columna que relaciona con la segunda tabla (Opcional)
                '11 _NombreCampoRelacionTabla3, Nombre de la columna que relaciona con la segunda Tabla (Opcional)
                '12 _NombreTabla4, Nombre de la cuarta tabla (Opcional)
                '13 _NombreColumnaRelacionTabla4, Nombre de la columna que relaciona con la tercera tabla (Opcional)
                '14 _NombreCampoRelacionTabla4, Nombre de la columna que relaciona con la tercera Tabla (Opcional)
                '15 _NombreTablaEncadenada_, Nombre de la tabla encadenada (Opcional)
                '16 _NombreColumnaRelacionTablaEncadenada_, Nombre columna campo encadenada que relaciona con la principal (Opcional)
                '17 _NombreColumnaCampoRelacionCampoEncadenada_, nombre de la colmna que relaciona la tabla principal con la encadenada (Opcional)
                '<PARAMETROS/>
                If Campo_clave_tablas <> "0" Then
                    ' Keeps Tag, Text and Label5 in step so the insert uses the branch shown on
                    ' screen.
                    TextBox2.Tag = Val(Campo_clave_tablas)
                    TextBox2.Text = Campo_numero_tablas
                    Label5.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub _KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            cmdCierre.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

    End Sub

    Private Sub _KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' Checks the typed number against SUCURSAL after leaving the box and shows the result.
        Principal.Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdCierre, TextBox2, Label5, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub

    Private Sub _Validated(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmdGenerar_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        cmdCierre.ForeColor = System.Drawing.Color.Black
    End Sub

    Private Sub cmdCancelar_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        cmdCierre.ForeColor = System.Drawing.Color.LightSeaGreen
    End Sub

    Private Sub cmdSalir_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        cmdSalir.ForeColor = System.Drawing.Color.Black
    End Sub

    Private Sub cmdSalir_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        cmdSalir.ForeColor = System.Drawing.Color.LightSeaGreen
    End Sub
    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then adds a branch account row for every product that lacks one for
    ''' the branch code held in TextBox2.Tag. Answering No changes nothing.
    ''' </summary>
    Private Sub cmdCierre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCierre.Click
        If MsgBox("¿Desea rellenar las Cuentas Contables de esta Sucursal?", vbQuestion + vbYesNo, "Cierre de Inventario Parcial") = vbYes Then
            Dim contador As Integer
            Dim Tabla As DataTable
            Dim autocompletado As Boolean = False
            Tabla = oProducto.DsRecorrerTabla("CODPRODUCTO,CODIGOBARRA,DESPRODUCTO,CUENTAMERCADERIA,CUENTACOSTO,CUENTAVENTA," & _
            "" & " PL.NUMPLANCUENTA AS NUMPLANCUENTA,PL1.NUMPLANCUENTA AS NUMPLANCUENTA1," & _
             "" & " PL2.NUMPLANCUENTA AS NUMPLANCUENTA2")
            For contador = 0 To Tabla.Rows.Count - 1
                ' Only products for which this check returns 0 are inserted, so rows already
                ' present for the branch are left untouched. The filter ends in "AND CODSUCURSAL"
                ' and the branch code is passed as the next argument.
                If funcion.Validar_Tabla("CODPRODUCTO", "CUENTASUCURSAL", _
                "CODPRODUCTO = " & Convert.ToString(Tabla.Rows(contador)("CODPRODUCTO")) & " AND CODSUCURSAL ", _
                Val(TextBox2.Tag), EmpCodigo) = 0 Then
                    ' The sales account and NUMPLANCUENTA2 fill the last three account pairs
                    ' alike. A null value in any of these columns makes CStr throw, which ends the
                    ' whole run with an exception.
                    If Me.SentCuentaProductoSucursal.InsertarsSimple(Tabla.Rows(contador)("CODPRODUCTO"), CStr(Tabla.Rows(contador)("CODIGOBARRA")), Val(TextBox2.Tag), TextBox2.Text, _
                                     CStr(Tabla.Rows(contador)("CUENTAMERCADERIA")), CStr(Tabla.Rows(contador)("NUMPLANCUENTA")), _
                                     CStr(Tabla.Rows(contador)("CUENTACOSTO")), CStr(Tabla.Rows(contador)("NUMPLANCUENTA1")), _
                                     CStr(Tabla.Rows(contador)("CUENTAVENTA")), CStr(Tabla.Rows(contador)("NUMPLANCUENTA2")), _
                    CStr(Tabla.Rows(contador)("CUENTAVENTA")), CStr(Tabla.Rows(contador)("NUMPLANCUENTA2")), CStr(Tabla.Rows(contador)("CUENTAVENTA")), CStr(Tabla.Rows(contador)("NUMPLANCUENTA2")), UsuCodigo, EmpCodigo) = True Then
                        autocompletado = True
                    Else
                        ' Stops at the first failed insert. Rows inserted before it stay, and the
                        ' summary message below is not shown.
                        Mensaje("Hubo un problema en el autocompletado")
                        Exit For
                    End If
                End If
                ' The summary is decided only on the last row. An empty product table never enters
                ' the loop, so no message appears at all.
                If contador = Tabla.Rows.Count - 1 And Not autocompletado Then
                    Mensaje("No se encontro datos para autocompletar")
                ElseIf contador = Tabla.Rows.Count - 1 And autocompletado Then
                    Mensaje("Autocompletado realizado con éxito!")
                End If
            Next
        Else
            Exit Sub
        End If
    End Sub


End Class
End Namespace
