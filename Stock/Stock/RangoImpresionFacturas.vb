Imports CrystalDecisions.CrystalReports.Engine
Imports System.IO
Imports System.Xml
Imports System.Reflection
Imports System.Drawing.Drawing2D
Imports Funcion
Imports SentInformes
Imports Stock.Principal
Imports Stock.Permisos
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Shared
Imports System.Drawing.Color
Imports System.Drawing.Printing

Namespace Stock
Partial Public Class RangoImpresionFacturas
    Dim SentInformes As New Informes
    Dim sentFuncion As New Funcion.Funcion
    Dim condiciones As String = ""
    Dim orden As String = ""
    Dim existencia As Long = 0
    Dim costo As Long = 0
    Dim moneda_informe As Long = 0
    Dim fecha_ingreso As Boolean
    Dim ann As New Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    Dim Color1 As String
    Dim Color2 As String
    Dim decimales As Integer
    Dim dsCodVentas As DataSet
    Dim dtCodVentas As DataTable
    Dim codventa As Long

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim oBrush As Brush = Nothing
        Try
            oBrush = New LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(oBrush, ClientRectangle)
        Catch
        Finally
            If oBrush IsNot Nothing Then oBrush.Dispose()
        End Try
    End Sub

    Private Sub Linea_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Refresh()
    End Sub
    Public Sub Configuraciones()
        Dim Asambly As Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Ruta As String = Asambly.Location
        Dim PathApp As String = Ruta
        PathApp = System.IO.Path.GetDirectoryName(Ruta)
        Dim A As New System.IO.FileInfo(PathApp & "\OndaNet.xml")
        Dim B As New XmlDocument
        B.Load(A.FullName)
        For Each xn As XmlNode In B("configuration")("Usuario")
            If xn.Name = "add" Then
                If (xn.Attributes.GetNamedItem("key").Value = "RangoImpresionFacturas") Then ' Abre Ventana
                    If (xn.Attributes.GetNamedItem("value").Value = "1") Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If (xn.Attributes.GetNamedItem("key").Value = "RangoImpresionFacturasColor1") Then
                    TopLeftColor.Color = Color.FromName(xn.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If (xn.Attributes.GetNamedItem("key").Value = "RangoImpresionFacturasColor2") Then
                    BottomRightColor.Color = Color.FromName(xn.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub
    Private Sub RangoImpresionFacturas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Asambly As Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Ruta As String = Asambly.Location
        Dim PathApp As String = Ruta
        PathApp = System.IO.Path.GetDirectoryName(Ruta)
        Dim A As New System.IO.FileInfo(PathApp & "\OndaNet.xml")
        Dim B As New XmlDocument
        B.Load(A.FullName)
        For Each xn As XmlNode In B("configuration")("Usuario")
            If xn.Name = "add" Then
                If (xn.Attributes.GetNamedItem("key").Value = "RangoImpresionFacturas") Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        xn.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xn.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If (xn.Attributes.GetNamedItem("key").Value = "RangoImpresionFacturasColor1") Then
                    xn.Attributes.GetNamedItem("value").Value = Color1
                End If
                If (xn.Attributes.GetNamedItem("key").Value = "RangoImpresionFacturasColor2") Then
                    xn.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        B.Save(A.FullName)
    End Sub
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFuncion As New Funcion.Funcion
        Dim fuente1 As Single = CSng(TAMANO1 + 0.25) '#Do not translate
        Dim fuente2 As Single = CSng(TAMANO2 + 0.25) '#Do not translate
        Dim fuente3 As Single = CSng(TAMANO3 + 0.25) '#Do not translate
        Dim fuente4 As Single = CSng(TAMANO4 + 0.25) '#Do not translate
        For Each c As Control In elControl.Controls
            If c.GetType().Name = "TextBox" Or c.GetType().Name = "RadioButton" Or c.GetType().Name = "TxtConta" Or c.GetType().Name = "ComboBox" Then
                c.Font = New Font("Microsoft Sans Serif", fuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(CByte(sentFuncion.ColorRed(CONCOLOR1)), CByte(sentFuncion.ColorGreen(CONCOLOR1)), CByte(sentFuncion.ColorBlue(CONCOLOR1)))
            End If
            If c.GetType().Name = "Label" Or c.GetType().Name = "GroupBox" Then
                c.Font = New Font("Microsoft Sans Serif", fuente2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(CByte(sentFuncion.ColorRed(CONCOLOR2)), CByte(sentFuncion.ColorGreen(CONCOLOR2)), CByte(sentFuncion.ColorBlue(CONCOLOR2)))
            End If
            If c.GetType().Name = "CheckBox" Then
                c.Font = New Font("Microsoft Sans Serif", fuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(CByte(sentFuncion.ColorRed(CONCOLOR4)), CByte(sentFuncion.ColorGreen(CONCOLOR4)), CByte(sentFuncion.ColorBlue(CONCOLOR4)))
            End If
            If (c.GetType().Name = "Button") Then
                c.Font = New Font("Microsoft Sans Serif", fuente3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(CByte(sentFuncion.ColorRed(CONCOLOR3)), CByte(sentFuncion.ColorGreen(CONCOLOR3)), CByte(sentFuncion.ColorBlue(CONCOLOR3)))
            End If
        Next
    End Sub
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar = "0" Then
        Else
            WinPopup1.WinPopupTitulo = "OndaNet"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    Public Sub Limpiar()

        TextBox1.Text = ""
        TextBox1.Tag = 0
        TextBox2.Text = ""
        TextBox7.Text = ""
        TextBox7.Tag = 0
        TextBox8.Text = ""
        TextBox9.Tag = 0
        TextBox9.Text = ""
        TextBox10.Tag = 0
        TextBox10.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        txtcantidad.Text = ""
        Label18.Text = ""
        Label21.Text = ""
        Label30.Text = ""
        Label33.Text = ""
        Campo_clave_tablas = 0
        fecha_ingreso = False
        TextBox1.Focus()
    End Sub

    Public Sub texto()


        Label1.Text = "Sucursal"
        Label4.Text = "Tipo Comprobante"
        Label5.Text = "Desde Número"
        Label2.Text = "Desde Fecha"
        cmdImprimir.Text = "&Imprimir"
        Tool.SetToolTip(Me.cmdImprimir, "Emite los comprobantes")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub


    Private Sub RangoImpresionFacturas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        Cargar_Impresora()
        Text = "Impresion Masiva de Facturas Electronicas"
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = Keys.Enter Then
            TextBox7.Focus()
        End If
        If KeyAscii = 42 Then
            Dim sDs1 As New DataSet
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "", "", "", "", "", "", "", "", "", "", "", "", "")
            TextBox1.DataBindings.Clear()
            sDs1.Dispose()
            sDs1.Clear()
            sDs1 = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            TextBox1.DataBindings.Add(New Binding("Text", sDs1, "Table.NUMCODIGO"))
            Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo, True)
            If Label18.Text = "0" Then
                Label18.Text = ""
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = Keys.Enter Then
            TextBox7.Focus()
        End If
        If KeyAscii = 42 Then
            Dim sDs2 As New DataSet
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "", "", "", "", "", "", "", "", "", "", "", "", "")
            TextBox2.DataBindings.Clear()
            sDs2.Dispose()
            sDs2.Clear()
            sDs2 = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            TextBox2.DataBindings.Add(New Binding("Text", sDs2, "Table.NUMCODIGO"))
            Label30.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo, True)
            If Label30.Text = "0" Then
                Label30.Text = ""
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = Keys.Enter Then
            TextBox9.Focus()
        End If
        If KeyAscii = 42 Then

            Dim sDs7 As New DataSet
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "", "", "", "", "", "", "", "", "", "", "", "", "")
            TextBox7.DataBindings.Clear()
            sDs7.Dispose()
            sDs7.Clear()
            sDs7 = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
            TextBox7.DataBindings.Add(New Binding("Text", sDs7, "Table.NUMCODIGO"))
            Label21.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo, True)
            If Label21.Text = "0" Then
                Label21.Text = ""
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = Keys.Enter Then
            TextBox9.Focus()
        End If
        If KeyAscii = 42 Then
            Dim sDs8 As New DataSet
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "", "", "", "", "", "", "", "", "", "", "", "", "")
            TextBox8.DataBindings.Clear()
            sDs8.Dispose()
            sDs8.Clear()
            sDs8 = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
            TextBox8.DataBindings.Add(New Binding("Text", sDs8, "Table.NUMCODIGO"))
            Label33.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo, True)
            If Label33.Text = "0" Then
                Label33.Text = ""
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = Keys.Enter Then
            TextBox10.Focus()
        End If
        If KeyAscii = 42 Then

            Buscar_Tabla("VENTAS V inner join TIPOCOMPROBANTE T on V.CODCOMPROBANTE = T.CODCOMPROBANTE inner join CLIENTES C on V.CODCLIENTE = C.CODCLIENTE", "rtrim('FACTURA ' + rtrim(T.DESCOMPROBANTE) + ' ' + rtrim(V.NUMVENTA))", "V.CODVENTA", "rtrim(V.NUMVENTA)", "Buscar Comprobantes de Ventas", " V.CODSUCURSAL = " & TextBox1.Tag & " AND V.CODCOMPROBANTE = " & TextBox7.Tag & " and V.CODEMPRESA = ", "", "", "ltrim(rtrim(C.APELLIDO) + ' ' + rtrim(C.NOMBRE))", "Cliente", "convert(varchar(10), V.FECHAVENTA, 103)", "Fecha", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                TextBox15.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR,FECHAVENTA,103)", "VENTAS", "CODVENTA", TextBox9.Tag, EmpCodigo, True)
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = Keys.Enter Then
            If TextBox16.Text.Trim <> "" Then
                txtcantidad.Focus()
            Else
                TextBox15.Focus()
            End If

        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("VENTAS V inner join TIPOCOMPROBANTE T on V.CODCOMPROBANTE = T.CODCOMPROBANTE inner join CLIENTES C on V.CODCLIENTE = C.CODCLIENTE", "rtrim('FACTURA ' + rtrim(T.DESCOMPROBANTE) + ' ' + rtrim(V.NUMVENTA))", "V.CODVENTA", "rtrim(V.NUMVENTA)", "Buscar Comprobantes de Ventas", " V.CODSUCURSAL = " & TextBox1.Tag & " AND V.CODCOMPROBANTE = " & TextBox7.Tag & " and V.CODEMPRESA = ", "", "", "ltrim(rtrim(C.APELLIDO) + ' ' + rtrim(C.NOMBRE))", "Cliente", "convert(varchar(10), V.FECHAVENTA, 103)", "Fecha", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                TextBox16.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR,FECHAVENTA,103)", "VENTAS", "CODVENTA", TextBox10.Tag, EmpCodigo, True)
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up

                TextBox16.Focus()

            Case System.Windows.Forms.Keys.Down

                TextBox2.Focus()

        End Select

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up

                TextBox1.Focus()

            Case System.Windows.Forms.Keys.Down

                TextBox7.Focus()

        End Select

    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown

        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up

                TextBox2.Focus()

            Case System.Windows.Forms.Keys.Down

                TextBox8.Focus()

        End Select

    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown

        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up

                TextBox7.Focus()

            Case System.Windows.Forms.Keys.Down

                TextBox9.Focus()

        End Select

    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown

        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up

                TextBox8.Focus()

            Case System.Windows.Forms.Keys.Down

                TextBox10.Focus()

        End Select

    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown

        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up

                TextBox9.Focus()

            Case System.Windows.Forms.Keys.Down

                TextBox15.Focus()

        End Select

    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        If txtcantidad.Text.Trim = "" Or txtcantidad.Text.Trim = "0" Then
            Mensaje("Ingrese cantidad de impresion por hoja")
            txtcantidad.Focus()
        Else
            If Validaciones() Then
                ArmarCondicion()
                ImprimeComprobantesDirecto()

            End If
        End If

    End Sub

    Sub ImprimeComprobantesDirecto()
        If sentFuncion.Validar_Tabla("Electronico", "TipoComprobante", "CodComprobante", TextBox7.Tag, EmpCodigo, True) = 1 Then
            CargarFacturasCobradas()
            Dim dialog As New PrintDialog() 'Declaramos un objeto PrintDialog
            Dim doc As New PrintDocument() 'Declaramos un objeto PrintDocument
            nomImpresora = dialog.PrinterSettings.PrinterName
            dialog.Document = doc
            If dialog.ShowDialog() = DialogResult.OK Then
                nomImpresora = dialog.PrinterSettings.PrinterName
                ImprimirComprobante2(nomImpresora)
            End If
        End If
    End Sub

    Private Sub ArmarCondicion()
        condiciones = ""
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND T.NUMTIPOCOMPRO >= '" & TextBox7.Text.Trim & "' " & "AND T.NUMTIPOCOMPRO <= '" & TextBox8.Text.Trim & "' "
        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND T.NUMTIPOCOMPRO >= '" & TextBox7.Text.Trim & "' "
        End If
        If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND T.NUMTIPOCOMPRO <= '" & TextBox8.Text.Trim & "' "
        End If
    End Sub

    Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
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
        Return True
    End Function

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(Me.TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(Me.TextBox1, Me.TextBox2))
        If sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text.Trim, EmpCodigo) Then
            TextBox1.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text.Trim, EmpCodigo)
            TextBox1.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox1.Tag, EmpCodigo, True)
            Me.Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox1.Tag, EmpCodigo, True)
        Else
            Mensaje("No existe la sucursal")
        End If
    End Sub

    Private Sub TextBoX2_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(sentFuncion.descripcion_rango(Me.TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(Me.TextBox1, Me.TextBox2))
        If sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text.Trim, EmpCodigo) Then
            TextBox2.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text.Trim, EmpCodigo)
            TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox2.Tag, EmpCodigo, True)
            Me.Label30.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox2.Tag, EmpCodigo, True)
        Else
            Mensaje("No existe la sucursal")
        End If
    End Sub
    Private Sub TextBoX7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(sentFuncion.descripcion_rango(Me.TextBox7, Label21, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(Me.TextBox7, Me.TextBox8))
        If sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox7.Text.Trim, EmpCodigo) Then
            TextBox7.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox7.Text.Trim, EmpCodigo)
            TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox7.Tag, EmpCodigo, True)
            Me.Label21.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox7.Tag, EmpCodigo, True)
        Else
            Mensaje("No existe el comprobante")
        End If
    End Sub

    Private Sub TextBoX8_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(sentFuncion.descripcion_rango(Me.TextBox8, Label33, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(Me.TextBox7, Me.TextBox8))
        If sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox8.Text.Trim, EmpCodigo) Then
            TextBox8.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox8.Text.Trim, EmpCodigo)
            TextBox8.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox8.Tag, EmpCodigo, True)
            Me.Label33.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox8.Tag, EmpCodigo, True)
        Else
            Mensaje("No existe el comprobante")
        End If
    End Sub

    Private Sub TextBoX9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        '### COPIANDO DESDE--->
        If TextBox9.Text.Trim <> "" Then
            TextBox9.Tag = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "CODCOMPROBANTE = " & TextBox7.Tag & " AND NUMVENTA", TextBox9.Text.Trim, EmpCodigo, True)
            If TextBox9.Tag <> 0 Then
                TextBox15.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR,FECHAVENTA,103)", "VENTAS", "CODVENTA", TextBox9.Tag, EmpCodigo, True)
            Else
                TextBox9.Focus()
                TextBox9.Tag = 0
                TextBox9.Text = ""
                TextBox15.Text = ""
                Mensaje("Venta no existe")
            End If
        End If
        '### COPIANDO DESDE<---
    End Sub

    Private Sub TextBoX10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If TextBox10.Text.Trim <> "" Then
            TextBox10.Tag = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "CODCOMPROBANTE = " & TextBox7.Tag & " AND NUMVENTA", TextBox10.Text.Trim, EmpCodigo, True)
            If TextBox10.Tag <> 0 Then
                TextBox16.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR,FECHAVENTA,103)", "VENTAS", "CODVENTA", TextBox10.Tag, EmpCodigo, True)
                If TextBox16.Text.Trim <> "" Then
                    txtcantidad.Focus()
                End If
                If Val(TextBox9.Text.Trim) > Val(TextBox10.Text.Trim) Then
                    Mensaje("El rango seleccionado no puede ser menor al DESDE")
                End If
            Else
                TextBox10.Tag = 0
                TextBox10.Text = ""
                TextBox16.Text = ""
                TextBox10.Focus()
                Mensaje("Venta no existe")
            End If
        End If

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        If TextBox15.Text.Trim.Length Then
            Try
                TextBox15.Text = CDate(TextBox15.Text)
                If TextBox16.Text.Trim.Length Then
                    If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                        Mensaje("La fecha desde debe ser menor")
                        TextBox15.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox15.Focus()
            Finally
            End Try
        End If
    End Sub

    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If TextBox16.Text.Trim.Length Then
            Try
                TextBox16.Text = CDate(TextBox16.Text)
                If TextBox15.Text.Trim.Length Then
                    If CDate(TextBox15.Text) > CDate(TextBox16.Text) Then
                        Mensaje("La fecha Hasta debe ser mayor")
                        TextBox16.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox16.Focus()
            End Try
        End If
    End Sub

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = Keys.Enter Then
            TextBox16.Focus()
        End If
        If KeyAscii = 42 Then
            TextBox15.Text = funFecha()
            Mensaje("Fecha de hoy cargada como fecha Hasta")
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = Keys.Enter Then
            txtcantidad.Focus()
        End If
        If KeyAscii = 42 Then
            TextBox16.Text = funFecha()
            Mensaje("Fecha de hoy cargada como fecha Hasta")
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox10.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox16.Focus()
        End Select
    End Sub

    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox15.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox1.Focus()
        End Select
    End Sub
    ' Funcion que devuelve la fecha actual en formato dd/mm/yyyy
    Private Function funFecha() As String
        Dim Cadena_Fecha As String
        Cadena_Fecha = Format(Now, "dd")  '## Extraigo el día actual
        Cadena_Fecha = Cadena_Fecha & "/" & Format(Now, "MM")  '## Extraigo el mes actual
        Cadena_Fecha = Cadena_Fecha & "/" & Format(Now, "yyyy") '## Extraigo el año actual
        funFecha = Cadena_Fecha
    End Function

    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub

    Private Sub TextBox16_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox16.TextChanged

    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Public Sub ImprimirComprobante2(ByVal nomImpresora As String)
        Dim ann21 As New Funcion.Sistema
        Dim sentInformes21 As New SentInformes.Informes
        Dim nombre As String = ""

        Dim archi21 As String
        Dim archiRpt As String
        archi21 = ann21.AppPath(False)
        Dim tram As String

        Try
            tram = archi21.Substring(archi21.Length - 3, 3)
            If tram = "bin" Then
                archi21 = archi21.Substring(0, archi21.Length - 4)
            End If
        Finally
        End Try
        archiRpt = archi21
        archiRpt = archiRpt & "\" & nombre & ".rpt"

        Dim reporte_reporte As ReportDocument
        Dim reporte_reporte2 As ReportDocument
        archi21 += "\DsBalance.xsd"
        reporte_reporte = New impFacturaElectronica
        reporte_reporte2 = New impFacturaElectronicaLogo
        Try

        Dim orden As Integer
        Dim ordenCantImpresiones As Integer = 0
        Dim op As Integer = 0
        Dim PoseeLogo As Integer

        If txtcantidad.Text.Trim = "" Or txtcantidad.Text.Trim = "0" Then
            ordenCantImpresiones = 1
        Else
            ordenCantImpresiones = CInt(Val(txtcantidad.Text.Trim))
        End If
        For Each fila As DataRow In dtCodVentas.DefaultView.ToTable().Rows
            codventa = CLng(fila("CodVenta"))
            PoseeLogo = CInt(Principal.funcion.ExecuteScalar("SELECT ISNULL(CODLOGO,0) FROM LOGOVENTAS WHERE CODVENTA = " & fila("CodVenta")))
            If PoseeLogo <> 0 Then
                orden = 1
            Else
                orden = 0
            End If
            If orden = 0 Then
                reporte_reporte.SetDataSource(sentInformes21.ImpfacturaautoimpresorDE(archi21, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, codventa, CANDECIMALESIMPORTE, "", "", "", "", 0))
                reporte_reporte.PrintOptions.PrinterName = nomImpresora
                For op = 1 To ordenCantImpresiones
                    reporte_reporte.PrintToPrinter(1, False, 0, 0)
                Next
            Else
                reporte_reporte2.SetDataSource(sentInformes21.ImpfacturaautoimpresorDE2(archi21, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, codventa, CANDECIMALESIMPORTE, "", "", "", "", 0, PoseeLogo))
                reporte_reporte2.PrintOptions.PrinterName = nomImpresora
                For op = 1 To ordenCantImpresiones
                    reporte_reporte2.PrintToPrinter(1, False, 0, 0)
                Next
            End If
        Next
        Finally
            reporte_reporte.Close()
            reporte_reporte.Dispose()
            reporte_reporte2.Close()
            reporte_reporte2.Dispose()
        End Try
    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub

    Private Sub txtcantidad_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtcantidad.TextChanged

    End Sub


    Private Sub CargarFacturasCobradas()
        Dim sDr1 As SqlDataReader
        Dim objVenta As New SentVentas.Ventas
        dsCodVentas = New DataSet
        sDr1 = objVenta.DsRecorrerFacturasCobradas_CNN2(TextBox7.Tag, TextBox15.Text, TextBox16.Text, TextBox1.Tag, TextBox9.Text, TextBox10.Text)
        MakeTableFacturasCobradas()
        Try
            While sDr1.Read
                codventa = sDr1("CODVENTA")
                electronico = sDr1("ELECTRONICO")
                MakeDatasetFacturasCobradas()
            End While
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            sDr1.Close()
        End Try
    End Sub
    Private Sub MakeTableFacturasCobradas()
        dtCodVentas = New DataTable("dtFacturasCobradas")
        dtCodVentas.Clear()
        Dim dCodVenta As New DataColumn("CodVenta", GetType(Integer))
        Dim dElectronico As New DataColumn("Electronico", GetType(Integer))
        dtCodVentas.Columns.Add(dCodVenta)
        dtCodVentas.Columns.Add(dElectronico)
    End Sub
    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub Label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.Click

    End Sub

    Dim electronico As Short

    Private Sub MakeDatasetFacturasCobradas()

        If dsCodVentas.Tables.Contains("dtFacturasCobradas") = False Then
            dsCodVentas.Tables.Add(dtCodVentas)
        End If
        Dim nFilas As Integer
        Dim nRow As DataRow
        nFilas = dtCodVentas.Rows.Count + 1
        nRow = dtCodVentas.NewRow
        dtCodVentas.Rows.Add(nRow)
        dtCodVentas.Rows(nFilas - 1)("CodVenta") = codventa
        dtCodVentas.Rows(nFilas - 1)("Electronico") = electronico

    End Sub

    Private Sub txtcantidad_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtcantidad.Validated

    End Sub

    Private Sub txtcantidad_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtcantidad.KeyPress
        ' Obtenemos el valor de la tecla convertido
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim varValidos
        varValidos = "0123456789" & Chr(8) & Chr(13) & " " & "*" '#Do not translate

        If KeyAscii = Keys.Enter Then
            cmdImprimir.Focus()
        End If
        ' Si la tecla no es un espacio o un caracter de de los definidos como válidos
        If InStr(varValidos, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Si es un caracter valido lo devolvemos sin convertir
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub Cargar_Impresora()

        Dim lPrt As New Printing.PrintDocument
        Dim strPrinter As String

        strPrinter = lPrt.PrinterSettings.PrinterName
        Dim printerName As String
        For Each printerName In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            cmb_Impresora.Items.Add(printerName)
        Next
    End Sub
End Class
End Namespace
