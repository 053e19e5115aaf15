' Lets the user delete a delivery remission. The user picks a voucher type (pre-filled with REM
' when it exists), types the remission number and its delivery date, and the form shows the
' customer, branch, sale number and item lines. Load styles the controls, resets the fields and
' restores the window state and colours saved in ElriVo.xml. The Validated handlers of TextBox3,
' TextBox4 and TextBox5 resolve codes into the controls' Tag properties and then call
' VerificarDatos to fill the grid. The button runs Eliminar, which asks for several confirmations
' before it calls sentEntregaMercaderia.EliminarRemisión. Option Compare Text makes every string
' =/<> here case-insensitive, including type-name checks and typed confirmations.
Option Compare Text
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace stock
Partial Public Class EliminarRemisión
    Inherits System.Windows.Forms.Form
    Private sentFuncion As New Funcion.Funcion()
    ''' <summary>
    ''' The service object that loads the remission's item lines, lists linked preparation orders
    ''' and performs the deletion.
    ''' </summary>
    Private sentEntregaMercaderia As New sentEntregaMercaderia.EntregaMercaderia
    Dim sql As String
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn As SqlConnection
    Dim ser As New BD.ABD
    Private codSucursal As Long
    ''' <summary>
    ''' Sale code of the selected remission. It is set from TextBox4.Tag in TextBox4_Validated, or
    ''' from a date-filtered lookup in TextBox5_Validated.
    ''' </summary>
    Private codVenta As Long
    Private dtDetalle As New DataTable("DETALLE")
    Private dtCobranza As New DataTable("COBRANZA")
    ''' <summary>
    ''' Holds the item table of the last loaded remission. VerificarDatos uses its row count to
    ''' place the grid cursor on the last line.
    ''' </summary>
    Private detexistencia As New DataTable
    Dim myDataSet2 = New DataSet("myDataSet2")
    Dim canDecimales As Integer
    ''' <summary>
    ''' color1 and color2 hold the gradient colour names captured in ColorChanged, which
    ''' Ventas_Closing writes back to ElriVo.xml.
    ''' </summary>
    Dim color1, color2, ultimoinventario As String
    ''' <summary>
    ''' Voucher code of the sale found by date in TextBox5_Validated.
    ''' </summary>
    Dim codcomp As Long
    Private dtRemisiones As New SentSucursal.Sucursal


#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#End Region

#Region " PINTADO PARA EL FONDO DE LA VENTANA y colores "


    ''' <summary>
    ''' Repaints so the gradient shows the new colours, and records the colour names so they can be
    ''' saved when the form closes.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) _
     Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the default background. Exceptions are swallowed, for instance the one
    ''' LinearGradientBrush raises for an empty rectangle when the form is minimised, so the brush
    ''' is disposed only if it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim br As System.Drawing.Brush
        Try
            br = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            If Not br Is Nothing Then CType(br, System.IDisposable).Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient depends on the client size, so any resize forces a full repaint.
    ''' </summary>
    Private Sub Caja_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

#End Region
    ''' <summary>
    ''' Order matters: controls get their fonts and Escape handler first, then fields are reset and
    ''' REM pre-selected, then saved window state and colours are applied, and finally the cursor
    ''' goes to the voucher type.
    ''' </summary>
    Private Sub Anular_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Call Limpiar()
        Call Configuraciones()
        TextBox3.Focus()
    End Sub
    ''' <summary>
    ''' Resets every field. Tag = 0 is the "no code selected" value the lookup handlers test for.
    ''' </summary>
    Private Sub Limpiar()
        TextBox3.Tag = 0
        TextBox3.Text = ""
        Label20.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = Today.ToShortDateString
        TextBox6.Text = ""
        TextBox1.Tag = 0
        TextBox1.Text = ""
        Label4.Text = ""
        TxtMoneda4.Text = ""
        ' The amount box takes its decimal places from the global CANDECIMALESIMPORTE setting.
        TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
        codSucursal = 0
        TextBox2.Tag = 0
        TextBox2.Text = ""
        Label7.Text = ""
        ' Only when a voucher type numbered "REM" exists for the company is it pre-filled:
        ' TextBox3.Tag gets its code and Label20 its description. Otherwise the type stays blank
        ' for the user to choose.
        If sentFuncion.Validar_Tabla_cod_string("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "REM", EmpCodigo) Then
            TextBox3.Text = "REM"
            TextBox3.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo, True)
            Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo, True)
            TextBox3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly and walks the "add" children of
    ''' configuration/Usuario. Key "Ventas" with value "1" maximises the form, any other value
    ''' restores it to normal. Keys VentasColor1 and VentasColor2 give the gradient colours by
    ''' colour name.
    ''' </summary>
    Public Sub Configuraciones()

        Dim fl As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim filepath As String = fl.Location
        Dim directory As String = filepath
        directory = System.IO.Path.GetDirectoryName(filepath)
        Dim archivo As New System.IO.FileInfo(directory & "\ElriVo.xml")

        Dim config As New System.Xml.XmlDocument()
        config.Load(archivo.FullName)
        For Each element As System.Xml.XmlNode In config("configuration")("Usuario")
            If element.Name = "add" Then
                If element.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If element.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If element.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    Me.TopLeftColor.Color = Color.FromName(element.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If element.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    Me.BottomRightColor.Color = Color.FromName(element.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirror of Configuraciones: reopens the same file, writes "1" or "0" for the maximised state
    ''' and the two recorded colour names into the matching keys, then saves the file.
    ''' </summary>
    Private Sub Ventas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim fl As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim filepath As String = fl.Location
        Dim directory As String = filepath
        directory = System.IO.Path.GetDirectoryName(filepath)
        Dim archivo As New System.IO.FileInfo(directory & "\ElriVo.xml")

        Dim config As New System.Xml.XmlDocument()
        config.Load(archivo.FullName)
        For Each element As System.Xml.XmlNode In config("configuration")("Usuario")
            If element.Name = "add" Then
                If element.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        element.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        element.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If element.Attributes.GetNamedItem("key").Value = "VentasColor1" Then

                    element.Attributes.GetNamedItem("value").Value = color1
                End If
                If element.Attributes.GetNamedItem("key").Value = "VentasColor2" Then

                    element.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        config.Save(archivo.FullName)


    End Sub

    ''' <summary>
    ''' Styles each direct child of elControl and hooks Salir to its KeyPress. Controls nested
    ''' inside a GroupBox or Panel are not visited. Controls are matched by their runtime class
    ''' name, so a subclass with another name gets no styling.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim oBrochas As New Funcion.Funcion()
        ' Font sizes are the global size settings plus 0.25 points, e.g. a setting of 8 gives 8.25
        ' pt.
        Dim TamañoFuente1 As Single = CType(TAMANO1, Double) + 0.25
        Dim TamañoFuente2 As Single = CType(TAMANO2, Double) + 0.25
        Dim TamañoFuente3 As Single = CType(TAMANO3, Double) + 0.25
        Dim TamañoFuente4 As Single = CType(TAMANO4, Double) + 0.25

        Dim ctrl As Control

        For Each ctrl In elControl.Controls
            AddHandler ctrl.KeyPress, AddressOf Salir
            If ctrl.GetType().Name = "TextBox" Or ctrl.GetType().Name = "RadioButton" Or ctrl.GetType().Name = "TxtConta" Or ctrl.GetType().Name = "ComboBox" Or _
                ctrl.GetType().Name = "TxtMoneda" Or ctrl.GetType().Name = "DataGrid" Or ctrl.GetType().Name = "GroupBox" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", TamañoFuente1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' Each colour channel from ColorRed/ColorGreen/ColorBlue passes through CType(...,
                ' Byte), so a channel value above 255 raises an OverflowException.
                ctrl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(oBrochas.ColorRed(CONCOLOR1), Byte), Integer), CType(CType(oBrochas.ColorGreen(CONCOLOR1), Byte), Integer), CType(CType(oBrochas.ColorBlue(CONCOLOR1), Byte), Integer))
            End If
            If ctrl.GetType().Name = "Label" Or ctrl.GetType().Name = "Panel" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", TamañoFuente2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(oBrochas.ColorRed(CONCOLOR2), Byte), Integer), CType(CType(oBrochas.ColorGreen(CONCOLOR2), Byte), Integer), CType(CType(oBrochas.ColorBlue(CONCOLOR2), Byte), Integer))
            End If
            If ctrl.GetType().Name = "CheckBox" Or ctrl.GetType().Name = "FlatCheckBox" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", TamañoFuente1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(oBrochas.ColorRed(CONCOLOR4), Byte), Integer), CType(CType(oBrochas.ColorGreen(CONCOLOR4), Byte), Integer), CType(CType(oBrochas.ColorBlue(CONCOLOR4), Byte), Integer))
            End If
            If ctrl.GetType().Name = "Button" Then
                ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", TamañoFuente3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(oBrochas.ColorRed(CONCOLOR3), Byte), Integer), CType(CType(oBrochas.ColorGreen(CONCOLOR3), Byte), Integer), CType(CType(oBrochas.ColorBlue(CONCOLOR3), Byte), Integer))
            End If

        Next

    End Sub
    ''' <summary>
    ''' Shared KeyPress handler: Escape (27) in any hooked control closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Int16 = Asc(e.KeyChar)
        If Tecla = 27 Then
            Me.Close()
        End If
    End Sub

    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click

        Eliminar()
    End Sub

    ''' <summary>
    ''' "0" is the no-message value. Validation helpers that return "0" show nothing, and any other
    ''' text appears in the auto-hiding, fading WinPopup1 popup.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub


    Public Sub CargarDetalle()
    End Sub
    Public Sub CargaFacturaCobrar()
    End Sub
    ''' <summary>
    ''' Passes the search parameters to BuscarCodigo through shared globals and opens it modally.
    ''' Campo_clave_tablas ends as the chosen code on OK and stays 0 when the user cancels.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim BuscarCodigo1 As New BuscarCodigo
        Dim Funcion As New Funcion.Funcion()
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        Campo_clave_tablas = "0"
        BuscarCodigo1.Text = nombre_tabla
        BuscarCodigo1.ShowDialog()
        If BuscarCodigo1.DialogResult = DialogResult.OK Then
            Dim encontrado As parametros
            encontrado = BuscarCodigo1.ResultadoBusqueda
            Campo_clave_tablas = encontrado.CodBuscar
        End If
        BuscarCodigo1.Dispose()
    End Sub

    ''' <summary>
    ''' Enter moves on to the remission number. '*' (42) opens the voucher-type search, whose choice
    ''' is read back from Campo_clave_tablas, where 0 means nothing was chosen.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Tecla As Int16 = Asc(e.KeyChar)
        If Tecla = 13 Then
            TextBox4.Focus()
        End If
        If Tecla = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas = 0 Then
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label20.Text = ""
            Else
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo, True)
                Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo, True)
            End If
            ' Marks the key as handled so the '*' itself is not typed into the box.
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Enter on the date jumps straight to the delete button.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim Tecla As Int16 = Asc(e.KeyChar)
        If Tecla = 13 Then
            cmdAnular.Focus()
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter on an empty remission number shows a warning and keeps the focus here. Otherwise it
    ''' moves to the date.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Tecla As Int16 = Asc(e.KeyChar)
        If Tecla = 13 Then
            If TextBox4.Text = "" Then
                Mensaje("Debe ingresar un número de Remisión")
                TextBox4.Tag = 0
                TextBox4.Text = ""
                TextBox4.Focus()
            Else
                TextBox5.Focus()
            End If
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down both move between the voucher type and the remission number, since these two
    ''' fields form a pair.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox4.Focus()

        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' Checks the typed voucher number against TIPOCOMPROBANTE through the shared helper, which
    ''' receives the button, box and label to update. Any message it returns is shown.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdAnular, _
                                                                Me.TextBox3, _
                                                                Me.Label20, _
                                                                "CODCOMPROBANTE", _
                                                                "TIPOCOMPROBANTE", _
                                                                "DESCOMPROBANTE", _
                                                                "NUMTIPOCOMPRO", _
                                                                EmpCodigo))
    End Sub

    ''' <summary>
    ''' Resolves the typed remission number to a sale code in TextBox4.Tag and then to a delivery
    ''' code. If that succeeds it fills the customer, branch, date and sale number and loads the
    ''' lines. The number may repeat within a voucher type: for example, two REM rows numbered 150
    ''' give a count of 2, so a picker opens listing date, sale number and CONTADO/CREDITO,
    ''' excluding sales with ESTADO 5.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim lbl As New Label
        Dim codentrega As Long
        ' The condition text ends in "NUMREMISION", so the typed number passed next completes the
        ' comparison.
        If sentFuncion.TraeImporte("count(CODVENTA)", "VENTASENTREGA", "CODCOMPROBANTE = " & TextBox3.Tag & " and NUMREMISION", TextBox4.Text.Trim, EmpCodigo) > 1 Then
            Mensaje("Hay mas de 1 remision con el mismo número")
            Buscar_Tabla_Ultimo("VENTASENTREGA VE INNER JOIN VENTAS V ON V.CODVENTA=VE.CODVENTA", _
                                "CONVERT(VARCHAR(10), FECHAENTREGA, 103)", _
                                "VE.CODVENTA", _
                                "(RTRIM(v.NUMVENTA) + ' - ' + CASE v.MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END)", _
                                "Buscar Remisiones", _
                                "NUMREMISION = '" & TextBox4.Text.Replace("'", "''") & "' AND V.ESTADO <> 5 AND VE.CODCOMPROBANTE = " & TextBox3.Tag & " AND VE.CODEMPRESA = ", _
                                " VE.CODVENTA,v.NUMVENTA,V.MODALIDADPAGO,FECHAENTREGA", _
                                "", "", "", "", "", _
                                "", "", "", "", "", "")
            ' Only a real pick replaces the Tag. A cancelled picker leaves whatever code was there
            ' before.
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
            End If
        Else
            ' For a unique number the shared helper validates against VENTASENTREGA. The throwaway
            ' Label takes the description the helper would otherwise show.
            Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdAnular, _
            Me.TextBox4, _
            lbl, _
            "CODENTREGA", _
            "VENTASENTREGA", _
            "NUMREMISION", _
            "NUMREMISION", _
            EmpCodigo))
        End If
        If TextBox4.Text <> "" Then
            codVenta = CType(TextBox4.Tag, Long)

            ' The company argument carries extra SQL conditions, so the delivery must match the
            ' sale and voucher type too. Val reads only the leading digits, e.g. "00150" gives 150
            ' and "15A" gives 15.
            codentrega = sentFuncion.Validar_Tabla("CODENTREGA", "VENTASENTREGA", "NUMREMISION", Val(TextBox4.Text), EmpCodigo & " and CODVENTA = " & TextBox4.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & "  ", True)
            ' Either code 0 means the number does not belong to the chosen voucher type. The
            ' dependent fields are cleared and the user is sent back to the number.
            If codVenta = 0 Or codentrega = 0 Then
                Mensaje("El Número ingresado no pertenece al tipo de comprobante a eliminar... Verifique!!!")
                TextBox1.Text = ""
                TextBox2.Text = ""
                TextBox5.Text = Today.ToShortDateString
                TextBox6.Text = ""
                TextBox4.Focus()
            Else
                TextBox1.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", codVenta, EmpCodigo, True)
                TextBox1.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo, True)
                Label4.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo, True)
                TextBox2.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "VENTASENTREGA", "NUMREMISION", Val(TextBox4.Text), EmpCodigo & " and CODVENTA = " & TextBox4.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & "  ", True)
                TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Val(TextBox2.Tag), EmpCodigo, True)
                Label7.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Val(TextBox2.Tag), EmpCodigo, True)
                ' Style 103 formats the delivery date as dd/mm/yyyy, the same text later used to
                ' filter by date.
                TextBox5.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHAENTREGA,103)", "VENTASENTREGA", "CODENTREGA", codentrega, EmpCodigo, True)
                TextBox6.Text = sentFuncion.Validar_Tabla("NUMVENTA", "VENTAS", "CODVENTA", codVenta, EmpCodigo, True)
                VerificarDatos()
            End If
        Else
            ' Clearing the number resets the whole form, including the default voucher type.
            Limpiar()
        End If
    End Sub
    ''' <summary>
    ''' Re-resolves the remission using number, voucher type and the typed date, so a repeated
    ''' number is narrowed by its delivery date. When no delivery matches (code &lt;= 0), the date
    ''' is reset to today and focus returns to it.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim codentrega As Long
        If TextBox5.Text <> "" Then
            If sentFuncion.Validar_Tabla("CODENTREGA", "VENTASENTREGA", "NUMREMISION", Val(TextBox4.Text), EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & "  AND FECHAENTREGA = '" & TextBox5.Text.Replace("'", "''") & "' ", True) <= 0 Then
                Mensaje("No existe Remisión en la fecha ingresada... Verifique!!!")
                TextBox5.Text = Today.ToShortDateString
                TextBox5.Focus()
            Else
                ' The sale and delivery codes come from the same date-filtered condition, so they
                ' describe the same delivery row.
                codVenta = sentFuncion.Validar_Tabla("CODVENTA", "VENTASENTREGA", "NUMREMISION", Val(TextBox4.Text), EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & "  AND FECHAENTREGA = '" & TextBox5.Text.Replace("'", "''") & "' ", True)
                codentrega = sentFuncion.Validar_Tabla("CODENTREGA", "VENTASENTREGA", "NUMREMISION", Val(TextBox4.Text), EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & "  AND FECHAENTREGA = '" & TextBox5.Text.Replace("'", "''") & "' ", True)
                codcomp = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", codVenta, EmpCodigo, True)
                If codVenta = 0 Or codentrega = 0 Then
                    Mensaje("El Número ingresado no pertenece al tipo de comprobante a reimprimir... Verifique!!!")
                    TextBox1.Text = ""
                    TextBox2.Text = ""
                    TextBox5.Text = Today.ToShortDateString
                    TextBox4.Focus()
                Else
                    TextBox1.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", codVenta, EmpCodigo, True)
                    TextBox1.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo, True)
                    Label4.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo, True)
                    ' The branch lookup filters on TextBox4.Tag as set by TextBox4_Validated, not
                    ' on the codVenta found here.
                    TextBox2.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "VENTASENTREGA", "NUMREMISION", Val(TextBox4.Text), EmpCodigo & " and CODVENTA = " & TextBox4.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & "  ", True)
                    TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Val(TextBox2.Tag), EmpCodigo, True)
                    Label7.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Val(TextBox2.Tag), EmpCodigo, True)
                    TextBox5.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHAENTREGA,103)", "VENTASENTREGA", "CODENTREGA", codentrega, EmpCodigo, True)
                    TextBox6.Text = sentFuncion.Validar_Tabla("NUMVENTA", "VENTAS", "CODVENTA", codVenta, EmpCodigo, True)
                    VerificarDatos()
                End If
            End If
        Else
            Limpiar()
        End If

    End Sub
    ''' <summary>
    ''' Asks for the number again in an InputBox and compares it, trimmed and case-insensitively,
    ''' with TextBox4. The box turns black while the prompt is open and white afterwards. Cancel
    ''' returns an empty string, which matches only an empty TextBox4.
    ''' </summary>
    Private Function VerificaNumero() As Boolean
        Dim cadena_permitida As String = ",.; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ@*" + Chr(8) + Chr(13) + " "
        Dim numValido2 As String
        Dim cont As Integer
        Dim letravalida As String
        Dim cont1 As Integer

        TextBox4.BackColor = Color.Black
        Dim msg, reply, title, default1, numero2, numero1, numero3, numero4 As String
        msg = "Ingrese el Numero de Venta a Anular"
        title = "Reconfirmar Numero de Venta"
        numero3 = InputBox(msg, title, default1)
        numero2 = numero3.Trim
        numero1 = TextBox4.Text.Trim

        If numero2 <> numero1 Then
            Mensaje("No coinciden el Número ingresado con la Factura a anular... Verifique!!!")
            cmdAnular.Focus()
            TextBox4.BackColor = Color.White
            Return False
        Else
            TextBox4.BackColor = Color.White
            Return True
        End If

    End Function

    ''' <summary>
    ''' Same confirmation sequence as Eliminar, but without the preparation-order step, and
    ''' EliminarRemisión is called with the remission number converted to Long and a different
    ''' argument layout.
    ''' </summary>
    Private Sub EliminarANTERIOR()
        If TextBox4.Text = "" Then
            Mensaje("Ingrese una remisión para eliminar")
            Return
        End If
        Dim nuevamensaje As New frmMensaje

        nuevamensaje.lblMensaje.Text = "Desea eliminar esta remisión y en esta fecha"
        nuevamensaje.ShowDialog()
        If nuevamensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
            Dim num As New ConfirmarEntrega
            Dim numVenta As Object = 0
            Dim intAncho As Integer = Me.Width
            ' The computed size values are replaced at once, so both confirmation dialogs open at
            ' screen point (160, 56).
            intAncho = 160
            Dim intAlto As Integer = Me.Height - 500
            intAlto = 56
            num.StartPosition = FormStartPosition.Manual
            num.Location = New System.Drawing.Point(intAncho, intAlto)

            num.Text = "Confirmar Eliminación Entrega - Venta"
            num.TextBox2.Focus()
            num.ShowDialog()
            numVenta = num.TextBox2.Text
            num.Dispose()
            ' Substring(5, 6) takes six characters starting at the sixth. A sale number shorter
            ' than 11 characters raises ArgumentOutOfRangeException here.
            If TextBox6.Text.Substring(5, 6) <> numVenta Then
                Mensaje("Verifique el Número de factura, Ingrese correctamente!!")
                TextBox6.Focus()
                Return
            End If
            Dim ent As New ConfirmarEntrega
            Dim numEnt As Object = 0
            ent.StartPosition = FormStartPosition.Manual
            ent.Location = New System.Drawing.Point(intAncho, intAlto)
            ent.Text = "Confirmar Entrega - Remisión"
            ent.Label4.Text = "Ingrese Remisión"
            ent.TextBox2.Focus()
            ent.ShowDialog()
            numEnt = ent.TextBox2.Text
            ent.Dispose()
            If TextBox4.Text <> numEnt Then
                Mensaje("Verifique el Número de remisión, Ingrese correctamente!!")
                TextBox4.Focus()
                Return
            End If
            ' CType(TextBox4.Text, Long) raises InvalidCastException for non-numeric text.
            If sentEntregaMercaderia.EliminarRemisión(4, EmpCodigo, CType(TextBox4.Text, Long), CType(TextBox2.Tag, Long), CType(TextBox3.Tag, String), TextBox5.Text, _
                                                   TextBox4.Tag, "", "") Then
                Mensaje("Registro eliminado correctamente")
                Limpiar()
            Else
                Mensaje("El registro no se ha eliminado")
            End If
        End If
        nuevamensaje.Dispose()
        dGexistencia.DataSource = Nothing
        Limpiar()
    End Sub
    ''' <summary>
    ''' Deletes the selected remission after four checks: a non-empty number, a Yes in frmMensaje,
    ''' the sale number retyped, and the remission number retyped. If preparation orders are linked
    ''' to the sale, a further question decides whether they are deleted too.
    ''' </summary>
    Private Sub Eliminar()
        If TextBox4.Text = "" Then
            Mensaje("Ingrese una remisión para eliminar")
            Return
        End If
        Dim nuevamensaje As New frmMensaje

        nuevamensaje.lblMensaje.Text = "Desea eliminar esta remisión y en esta fecha"
        nuevamensaje.ShowDialog()
        ' Forms shown with ShowDialog are not disposed when closed, which lets nuevamensaje be
        ' shown again for the preparation-order question and requires the explicit Dispose calls.
        If nuevamensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
            Dim num As New ConfirmarEntrega
            Dim numVenta As Object = 0
            Dim intAncho As Integer = Me.Width
            intAncho = 160
            Dim intAlto As Integer = Me.Height - 500
            intAlto = 56
            num.StartPosition = FormStartPosition.Manual
            num.Location = New System.Drawing.Point(intAncho, intAlto)

            num.Text = "Confirmar Eliminación Entrega - Venta"
            num.TextBox2.Focus()
            num.ShowDialog()
            numVenta = num.TextBox2.Text
            num.Dispose()
            ' The typed sale number must equal characters 6 to 11 of TextBox6. For example
            ' "ABCDE123456" gives "123456". Mid returns whatever is left on a shorter text, e.g.
            ' "ABCDE12" gives "12", and it does not throw.
            If Mid(TextBox6.Text, 6, 6) <> numVenta Then
                Mensaje("Verifique el Número de factura, Ingrese correctamente!!")
                TextBox6.Focus()
                ' Early exits dispose the dialog but keep the fields and grid, so the user can
                ' retry without reloading.
                nuevamensaje.Dispose()
                Return
            End If
            Dim ent As New ConfirmarEntrega
            Dim numEnt As Object = 0
            ent.StartPosition = FormStartPosition.Manual
            ent.Location = New System.Drawing.Point(intAncho, intAlto)
            ent.Text = "Confirmar Entrega - Remisión"
            ent.Label4.Text = "Ingrese Remisión"
            ent.TextBox2.Focus()
            ent.ShowDialog()
            numEnt = ent.TextBox2.Text
            ent.Dispose()
            If TextBox4.Text <> numEnt Then
                Mensaje("Verifique el Número de remisión, Ingrese correctamente!!")
                TextBox4.Focus()
                nuevamensaje.Dispose()
                Return
            End If

            Dim listOrdenPreparacion As String = ""
            ' Returns the preparation orders of the sale in TextBox4.Tag as one text. An empty
            ' string means there are none and the third branch runs.
            listOrdenPreparacion = sentEntregaMercaderia.drOrdenPreparacion(Val(TextBox4.Tag))
            If listOrdenPreparacion <> "" Then
                nuevamensaje.lblMensaje.Text = "Desea eliminar las ordenes," & Chr(13) + Chr(10) + listOrdenPreparacion & " ," & Chr(13) + Chr(10) + "asociadas de este comprobante,se borrará todo el historial"
                nuevamensaje.ShowDialog()
                If nuevamensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
                    ' The third argument chooses the scope: 1 also deletes the listed preparation
                    ' orders, and 0 deletes only the remission. The last argument is the sale code
                    ' resolved during validation.
                    If sentEntregaMercaderia.EliminarRemisión(4, EmpCodigo, 1, UsuCodigo, TextBox4.Text, CType(TextBox2.Tag, String), CType(TextBox3.Tag, String), TextBox5.Text, _
                                                            TextBox4.Tag) Then
                        Mensaje("Registro eliminado correctamente")
                        Limpiar()
                    Else
                        Mensaje("El registro no se ha eliminado")
                    End If
                Else
                    If sentEntregaMercaderia.EliminarRemisión(4, EmpCodigo, 0, UsuCodigo, CType(TextBox4.Text, String), CType(TextBox2.Tag, String), CType(TextBox3.Tag, String), TextBox5.Text, _
                                                            TextBox4.Tag) Then
                        Mensaje("Registro eliminado correctamente")
                        Limpiar()
                    Else
                        Mensaje("El registro no se ha eliminado")
                    End If
                End If
            Else
                If sentEntregaMercaderia.EliminarRemisión(4, EmpCodigo, 0, UsuCodigo, CType(TextBox4.Text, String), CType(TextBox2.Tag, String), CType(TextBox3.Tag, String), TextBox5.Text, _
                                                                        TextBox4.Tag) Then
                    Mensaje("Registro eliminado correctamente")
                    Limpiar()
                Else
                    Mensaje("El registro no se ha eliminado")
                End If
            End If

        End If
        ' Reached after a completed attempt or a No answer. The grid and fields are reset either
        ' way, so nothing stale remains selectable.
        nuevamensaje.Dispose()
        dGexistencia.DataSource = Nothing
        Limpiar()
    End Sub
    ''' <summary>
    ''' Loads the item lines for number, company, voucher type and date, applies the grid style
    ''' before binding, and puts the cursor on the last row (3 rows gives row 2).
    ''' DataTableCollection name lookup falls back to case-insensitive, so "Table" and "table" reach
    ''' the same table.
    ''' </summary>
    Public Sub VerificarDatos()
        myDataSet2 = New DataSet()
        Dim dsRemision As DataSet = sentEntregaMercaderia.DsRecorrerDescripcionRemision(TextBox4.Text.Trim, EmpCodigo, TextBox3.Tag, TextBox5.Text)
        detexistencia = dsRemision.Tables.Item("Table")
        Call MakeDataStyle()
        dGexistencia.DataSource = dsRemision.Tables.Item("table")
        Dim fila_posicion As Integer
        fila_posicion = detexistencia.Rows.Count - 1
        Dim myGridCell As New DataGridCell(fila_posicion, 0)
        dGexistencia.CurrentCell = myGridCell

    End Sub
    ''' <summary>
    ''' The style's MappingName "Table" must equal the bound table's name, or the grid ignores it
    ''' and shows every column. Only CodigoBarra, Desproducto and Cantidad are shown, at widths 50,
    ''' 270 and 70.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim ts1 As New DataGridTableStyle
        ts1.MappingName = "Table"

        ts1.AlternatingBackColor = Color.LightGray
        Dim TextCol As New DataGridTextBoxColumn
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CodigoBarra"
        TextCol.HeaderText = "Codigo"
        TextCol.Width = 50
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Desproducto"
        TextCol.HeaderText = "Descripción"
        TextCol.Width = 270
        ts1.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Cantidad"
        TextCol.HeaderText = "Cantidad"
        TextCol.Width = 70
        ts1.GridColumnStyles.Add(TextCol)


        ts1.SelectionBackColor = Color.PaleGreen
        dGexistencia.ReadOnly = True

        ' Clearing first stops repeated loads from adding a second style with the same mapping
        ' name, which the collection rejects.
        dGexistencia.TableStyles.Clear()
        dGexistencia.TableStyles.Add(ts1)

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox4_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox4.Validating

    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub
End Class
End Namespace
