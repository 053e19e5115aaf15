' Lets the user pick a delivery note by comprobante type, number and date, fills client, branch,
' sale and item grid from database lookups, and prints copies to the printer configured for this
' machine. Load runs AsignarEventos, Limpiar and Configuraciones in that order; window state and
' gradient colours come from an XML file beside the executable and are written back on Closing.
' The number and date Validated handlers set codVenta and codcomp, which the print path
' (Reimprimir2, then traerdatosempresa, then ImpEntrega2) and the linking and mail steps read.
' Option Compare Text makes every string comparison here case-insensitive, so "bin", "APROBADO"
' and the XML keys match in any case.
Option Compare Text

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports System.Xml

Namespace stock
Partial Public Class ReimpresionRemision
    ''' <summary>
    ''' Helper objects shared by every handler; sentFuncion does nearly all single-value lookups and
    ''' scalar SQL, sentdetpc supplies printer and stamp rows, sentEntregaMercaderia supplies the
    ''' item grid data.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim sentEntregaMercaderia As New sentEntregaMercaderia.EntregaMercaderia
    Dim sentdetpc As New sentDetallePC.detpc

    Dim sql As String
    Dim cmd As SqlCommand
    ''' <summary>
    ''' Shared reader reused by the printer and stamp loops; each loop closes it in a Finally before
    ''' the next use.
    ''' </summary>
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn As SqlConnection
    Dim ser As New BD.ABD

    ''' <summary>
    ''' Record keys for the loaded remission; Limpiar resets all three to 0, and codVenta = 0 is
    ''' what BuscarComprobante and cmdEnviarMail treat as "nothing loaded".
    ''' </summary>
    Dim codSucursal As Long
    Dim codVenta As Long
    Dim codEntrega As Long
    Dim dtDetalle As New DataTable("DETALLE")
    Dim dtCobranza As New DataTable("COBRANZA")
    ''' <summary>
    ''' Item table bound to dGexistencia, replaced by each VerificarDatos call.
    ''' </summary>
    Dim detexistencia As New DataTable
    Dim myDataSet2 = New DataSet("myDataSet2")

    Dim canDecimales As Integer
    ''' <summary>
    ''' Colour names captured only in ColorChanged and written to the settings file when the form
    ''' closes.
    ''' </summary>
    Dim color1 As String
    Dim color2 As String
    Dim ultimoinventario As String
    ''' <summary>
    ''' CODCOMPROBANTE of the sale behind the remission, set by the number and date validators and
    ''' passed to the report builders.
    ''' </summary>
    Dim codcomp As Long
    Dim dtRemisiones As New sentSucursal.Sucursal

    ''' <summary>
    ''' Stamp number and validity dates, filled by traerdatosempresa just before printing and passed
    ''' to the self-printer report.
    ''' </summary>
    Dim Timbrado As String
    Dim iniciovigencia As String
    Dim finvigencia As String

    ''' <summary>
    ''' Refresh repaints the gradient with the new colours; the names are kept so Closing can
    ''' persist them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the client area with a diagonal gradient between the two colour pickers. Errors are
    ''' swallowed because LinearGradientBrush throws on an empty rectangle, as when the form is
    ''' minimised; the Finally still disposes the brush when it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim myBrush As Brush = Nothing
        Try
            myBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(myBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not myBrush Is Nothing Then
                myBrush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: styling runs first, Limpiar then sets defaults and may preselect the REME
    ''' type, and Configuraciones applies the saved window state and colours last.
    ''' </summary>
    Private Sub ReimpresionRemision_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Configuraciones()
        TextBox3.Focus()
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: rewrites the same three keys under configuration/Usuario and saves
    ''' the file. Maximised is stored as "1", any other state as "0", so a minimised form reopens as
    ''' Normal. Load throws if the file is absent.
    ''' </summary>
    Private Sub ReimpresionRemision_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim archivo As Assembly
        Dim ruta As String
        archivo = System.Reflection.Assembly.GetExecutingAssembly()
        ruta = archivo.Location
        Dim path As String = ruta
        path = System.IO.Path.GetDirectoryName(path)
        Dim aa As FileInfo
        aa = New FileInfo(path & "\ElriVo.xml")

        Dim doc As XmlDocument = New XmlDocument
        doc.Load(aa.FullName)

        ' The indexers return the first child element of each name; only its "add" children
        ' carrying a key attribute are examined.
        For Each oNODO As XmlNode In doc("configuration")("Usuario")
            If oNODO.Name = "add" Then
                If oNODO.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If WindowState = FormWindowState.Maximized Then
                        oNODO.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        oNODO.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If oNODO.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    oNODO.Attributes.GetNamedItem("value").Value = color1
                End If
                If oNODO.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    oNODO.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next oNODO
        doc.Save(aa.FullName)
    End Sub

    ''' <summary>
    ''' Repaint so the gradient is recomputed for the new client rectangle.
    ''' </summary>
    Private Sub ReimpresionRemision_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Resets every entry to its empty state: Tags that hold database codes go to 0, the date goes
    ''' to today, and the three record keys go to 0. If a comprobante type numbered REME exists for
    ''' the company, it is preselected with its code in Tag and its description in Label20.
    ''' </summary>
    Private Sub Limpiar()
        TextBox3.Tag = 0
        TextBox3.Text = ""
        Label20.Text = ""
        TextBox7.Tag = 0
        TextBox7.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = Today.ToShortDateString
        TextBox6.Text = ""
        TextBox1.Tag = 0
        TextBox1.Text = ""
        Label4.Text = ""
        TxtMoneda4.Text = ""
        ' Amount decimals come from the global setting on every reset.
        TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
        codVenta = 0
        codSucursal = 0
        codEntrega = 0
        TextBox2.Tag = 0
        TextBox2.Text = ""
        Label7.Text = ""

        If sentFuncion.Validar_Tabla_cod_string("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "REME", EmpCodigo) Then

            TextBox3.Text = "REME"
            ' TextBox3.Tag carries the CODCOMPROBANTE that later queries filter on, while Text
            ' keeps the visible type number.
            TextBox3.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo, True)
            Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo, True)
            TextBox3.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Reads the same three keys Closing writes: "1" for Ventas maximises, any other value gives
    ''' Normal; the colour values are turned back into colours by name. Setting WindowState raises
    ''' Resize, which repaints.
    ''' </summary>
    Public Sub Configuraciones()
        Dim archivo As Assembly
        Dim ruta As String
        archivo = System.Reflection.Assembly.GetExecutingAssembly()
        ruta = archivo.Location
        Dim path As String = ruta
        path = System.IO.Path.GetDirectoryName(path)
        Dim aa As FileInfo
        aa = New FileInfo(path & "\ElriVo.xml")

        Dim doc As XmlDocument = New XmlDocument
        doc.Load(aa.FullName)

        For Each oNODO As XmlNode In doc("configuration")("Usuario")
            If oNODO.Name = "add" Then
                If oNODO.Attributes.GetNamedItem("key").Value = "Ventas" Then
                    If oNODO.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If
                If oNODO.Attributes.GetNamedItem("key").Value = "VentasColor1" Then
                    TopLeftColor.Color = Color.FromName(oNODO.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If oNODO.Attributes.GetNamedItem("key").Value = "VentasColor2" Then
                    BottomRightColor.Color = Color.FromName(oNODO.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next oNODO
    End Sub

    ''' <summary>
    ''' Walks only the direct children of elControl, so controls nested inside a GroupBox or Panel
    ''' get neither the Escape handler nor styling. Each group of control types gets its font a
    ''' quarter point above the matching global size and its fore colour from one of the global
    ''' CONCOLOR values. Types are matched by exact class name, so a subclass with another name is
    ''' left unstyled.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)

        Dim sentFuncion As New Funcion.Funcion
        Dim TAMAÑO_1 As Single = TAMANO1 + 0.25
        Dim TAMAÑO_2 As Single = TAMANO2 + 0.25
        Dim TAMAÑO_3 As Single = TAMANO3 + 0.25
        Dim TAMAÑO_4 As Single = TAMANO4 + 0.25
        For Each otroControl As Control In elControl.Controls
            ' Every top-level control gets Salir, so Escape closes the form from any of them.
            AddHandler otroControl.KeyPress, AddressOf Salir
            If otroControl.GetType.Name = "TextBox" Or otroControl.GetType.Name = "RadioButton" Or otroControl.GetType.Name = "TxtConta" Or otroControl.GetType.Name = "ComboBox" Or otroControl.GetType.Name = "TxtMoneda" Or otroControl.GetType.Name = "DataGrid" Or otroControl.GetType.Name = "GroupBox" Then
                otroControl.Font = New Font("Microsoft Sans Serif", TAMAÑO_1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' The colour helpers split one stored CONCOLOR value into red, green and blue for
                ' FromArgb.
                otroControl.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR1), sentFuncion.ColorGreen(CONCOLOR1), sentFuncion.ColorBlue(CONCOLOR1))
            End If

            If otroControl.GetType.Name = "Label" Or otroControl.GetType.Name = "Panel" Then
                otroControl.Font = New Font("Microsoft Sans Serif", TAMAÑO_2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                otroControl.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR2), sentFuncion.ColorGreen(CONCOLOR2), sentFuncion.ColorBlue(CONCOLOR2))
            End If
            If otroControl.GetType.Name = "CheckBox" Or otroControl.GetType.Name = "FlatCheckBox" Then
                otroControl.Font = New Font("Microsoft Sans Serif", TAMAÑO_1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                otroControl.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR4), sentFuncion.ColorGreen(CONCOLOR4), sentFuncion.ColorBlue(CONCOLOR4))
            End If

            If otroControl.GetType.Name = "Button" Then
                otroControl.Font = New Font("Microsoft Sans Serif", TAMAÑO_3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                otroControl.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Key code 27 is Escape; any other key passes through to the control's own handlers.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' The cmdAnular button runs the reprint flow.
    ''' </summary>
    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click
        Reimprimir2()
    End Sub

    ''' <summary>
    ''' The validation helpers return "0" when they have nothing to report, so that value shows no
    ''' popup; any other text appears as an auto-hiding, fading popup.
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

    ''' <summary>
    ''' Passes the table, code, number and description columns to the BuscarCodigo dialog through
    ''' globals. Campo_clave_tablas is reset to "0" first, so after the dialog it holds the chosen
    ''' code only on OK and stays "0" on cancel.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim mybusqueda As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = campo_para_busqueda
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        Campo_clave_tablas = "0"
        mybusqueda.Text = nombre_tabla
        mybusqueda.ShowDialog()
        If mybusqueda.DialogResult = DialogResult.OK Then
            Dim objResultado As parametros
            objResultado = mybusqueda.ResultadoBusqueda
            Campo_clave_tablas = objResultado.CodBuscar
        End If
        mybusqueda.Dispose()
    End Sub

    ''' <summary>
    ''' Characters missing from StringCadena become 0 and are swallowed. Enter moves to the number
    ''' box; "*" (42), if StringCadena allows it, opens the comprobante type search and on a pick
    ''' copies code, number and description from the globals the search fills.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Text) = 0 Then KeyAscii = 0
        Select Case KeyAscii
            Case 13
                TextBox4.Focus()
            Case 42
                Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = Campo_numero_tablas
                    Label20.Text = Campo_descripcion_tablas

                End If
                e.Handled = True
            Case 0
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Enter on an empty number keeps focus here with a message; otherwise it moves to the date.
    ''' Filtered characters jump to salirr and are swallowed; other keys fall out at Exit Sub and
    ''' are typed normally.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Text) = 0 Then KeyAscii = 0
        Select Case KeyAscii
            Case 13
                If TextBox4.Text.Trim.Length = 0 Then
                    Mensaje("Debe ingresar un número de Remisión.")
                    TextBox4.Tag = 0
                    TextBox4.Focus()
                Else
                    TextBox5.Focus()
                End If
                e.Handled = True
                Exit Sub
            Case 0
                GoTo salirr
        End Select
        Exit Sub
salirr:
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter jumps to the print button; characters outside StringCadena are swallowed.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii), CompareMethod.Text) = 0 Then KeyAscii = 0
        Select Case KeyAscii
            Case 13
                cmdAnular.Focus()
                Exit Sub
            Case 0
                GoTo salirr
        End Select
        Exit Sub
salirr:
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and Down both move to the number box, so the arrows toggle between type and number.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up and Down both return to the type box, completing the toggle with TextBox3_KeyDown.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Checks the typed type number against TIPOCOMPROBANTE, updating the box and Label20 and
    ''' showing any message the helper returns.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Resolves the typed number to a sale and an entrega row within the chosen type, then fills
    ''' every dependent field. The type filter is put in the column-name argument ("CODCOMPROBANTE =
    ''' n AND NUMREMISION") so each lookup matches type and number together. If either code comes
    ''' back 0 the dependent boxes are cleared and focus returns here; an empty number resets the
    ''' whole form through Limpiar.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim auxLabel As New Label
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAnular, TextBox4, auxLabel, "CODENTREGA", "VENTASENTREGA", "NUMREMISION", "NUMREMISION", EmpCodigo))
        Dim numentrega As Long
        If TextBox4.Text <> "" Then
            codVenta = sentFuncion.Descripcion_Tabla("CODVENTA", "VENTASENTREGA", "CODCOMPROBANTE = " & TextBox3.Tag & " AND NUMREMISION", TextBox4.Text, EmpCodigo, True)
            numentrega = sentFuncion.Descripcion_Tabla("CODENTREGA", "VENTASENTREGA", "CODCOMPROBANTE = " & TextBox3.Tag & " AND NUMREMISION", TextBox4.Text, EmpCodigo, True)
            ' codcomp is the type of the sale itself, not the remission type in TextBox3.
            codcomp = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", codVenta, EmpCodigo, True)
            TextBox4.Tag = numentrega
            If codVenta = 0 Or numentrega = 0 Then
                Mensaje("El Número ingresado no pertenece al tipo de comprobante a reimprimir... Verifique!!!")
                TextBox1.Text = ""
                TextBox2.Text = ""
                TextBox5.Text = Today.ToShortDateString
                TextBox6.Text = ""
                TextBox4.Focus()
            Else
                TextBox1.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", codVenta, EmpCodigo, True)
                TextBox1.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", TextBox1.Tag, EmpCodigo, True)
                Label4.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO) +' '+RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo, True)
                ' Here the extra type condition is appended to the company argument instead of the
                ' column name.
                TextBox2.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "VENTASENTREGA", "NUMREMISION", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & "  ", True)
                TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Val(TextBox2.Tag), EmpCodigo, True)
                Label7.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Val(TextBox2.Tag), EmpCodigo, True)
                ' Style 103 gives dd/mm/yyyy text, the form the date validator and ImpEntrega2
                ' later compare against FECHAENTREGA.
                TextBox5.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHAENTREGA,103)", "VENTASENTREGA", "CODENTREGA", numentrega, EmpCodigo, True)
                TextBox6.Text = sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", codVenta, EmpCodigo, True)
                CargarComprobanteAsociado()

                ' The electronic-document link shows only when the type's ELECTRONICO flag is "1".
                lblDatoComprobanteDE.Visible = sentFuncion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo, True) = "1"
                Try
                    ' FN_TRAERCODIGOREMISION turns number and sale into the remission key for the
                    ' status query; any failure is ignored and the label keeps its previous text.
                    lblDatoComprobanteDE.Text = "Estado Comprobante Electronico: " & FacturacionElectronica.Configuracion.dSource.GetEstadoComprobante(Val(sentFuncion.ExecuteScalar("SELECT DBO.[FN_TRAERCODIGOREMISION] ('" & TextBox4.Text.Replace("'", "''") & "'," & codVenta & ") ")), FacturacionElectronica.NotaRemisionDE.getDatosTabla(True))
                Catch
                End Try

                ' Runs last because the grid query filters on the date just written to TextBox5.
                VerificarDatos()
            End If

        Else
            Limpiar()
        End If
    End Sub

    ''' <summary>
    ''' Re-resolves the remission by number, type and exact delivery date, so a reused number on
    ''' another day is told apart. A result of 0 or less means no match: the date reverts to today
    ''' and keeps focus. On a match the same fields as TextBox4_Validated are refilled from the
    ''' date-filtered codes; the branch lookup alone ignores the date. An empty date resets the
    ''' form.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text <> "" Then
            Dim numentrega As Long
            If sentFuncion.Validar_Tabla("CODENTREGA", "VENTASENTREGA", "NUMREMISION", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & "  AND FECHAENTREGA = '" & TextBox5.Text.Replace("'", "''") & "' ", True) <= 0 Then
                Mensaje("No existe Remisión en la fecha ingresada... Verifique!!!")
                TextBox5.Text = Today.ToShortDateString
                TextBox5.Focus()
            Else
                codVenta = sentFuncion.Validar_Tabla("CODVENTA", "VENTASENTREGA", "NUMREMISION", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & "  AND FECHAENTREGA = '" & TextBox5.Text.Replace("'", "''") & "' ", True)
                numentrega = sentFuncion.Validar_Tabla("CODENTREGA", "VENTASENTREGA", "NUMREMISION", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & "  AND FECHAENTREGA = '" & TextBox5.Text.Replace("'", "''") & "' ", True)
                codcomp = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", codVenta, EmpCodigo, True)
                If codVenta = 0 Or numentrega = 0 Then
                    Mensaje("El Número ingresado no pertenece al tipo de comprobante a reimprimir... Verifique!!!")
                    TextBox1.Text = ""
                    TextBox2.Text = ""
                    TextBox5.Text = Today.ToShortDateString
                    TextBox6.Text = ""
                    TextBox4.Focus()
                Else
                    TextBox1.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", codVenta, EmpCodigo, True)
                    TextBox1.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo, True)
                    Label4.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo, True)
                    TextBox2.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "VENTASENTREGA", "NUMREMISION", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & "  ", True)
                    TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Val(TextBox2.Tag), EmpCodigo, True)
                    Label7.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Val(TextBox2.Tag), EmpCodigo, True)
                    TextBox5.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHAENTREGA,103)", "VENTASENTREGA", "CODENTREGA", numentrega, EmpCodigo, True)
                    TextBox6.Text = sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", codVenta, EmpCodigo, True)
                    CargarComprobanteAsociado()
                    VerificarDatos()
                End If

            End If
        Else
            Limpiar()
        End If
    End Sub

    ''' <summary>
    ''' Asks the user to retype the number, shading the number box black while the prompt is open.
    ''' Values are compared after trimming; a cancelled prompt returns "" and so counts as a
    ''' mismatch and returns False.
    ''' </summary>
    Private Function VerificaNumero() As Boolean
        Dim auxpas As String
        auxpas = ",.; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ@*" & vbBack & vbCr & " "
        TextBox4.BackColor = Color.Black
        Dim resp As String
        Dim i As Integer
        resp = InputBox("Ingrese el Numero de Venta a Anular", "Reconfirmar Numero de Venta")
        If resp.Trim <> TextBox4.Text.Trim Then
            Mensaje("No coinciden el Número ingresado con la Factura a anular... Verifique!!!")
            cmdAnular.Focus()
            TextBox4.BackColor = Color.White
            Return False
        End If
        TextBox4.BackColor = Color.White
        Return True
    End Function

    ''' <summary>
    ''' Needs a number, then a Yes in the confirmation dialog. The printer name is cleared first so
    ''' it is always read fresh from sentdetpc.Ultimo for this type, machine address, company and
    ''' branch; with several rows the last one wins. Any read error leaves the name empty and only a
    ''' message is shown. Limpiar runs whether or not anything printed, unless the early exit was
    ''' taken.
    ''' </summary>
    Private Sub Reimprimir2()
        If TextBox4.Text = "" Then
            Mensaje("No ha seleccionado una remisión")
            TextBox4.Focus()
            Exit Sub
        End If
        Dim confirmacion As New frmMensaje
        confirmacion.lblMensaje.Text = "Desea imprimir este Comprobante"
        confirmacion.ShowDialog()
        If confirmacion.DialogResult = DialogResult.Yes Then
            nomImpresora = ""
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(Val(TextBox3.Tag), IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read
                            nomImpresora = dr("impresora")
                        End While
                    Catch
                    Finally
                        dr.Close()
                    End Try
                Catch
                End Try
            End If
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                traerdatosempresa()
                ImpEntrega2(nomImpresora)
            End If
        End If
        confirmacion.Dispose()
        'CADA VEZ QUE SE IMPRIMA LIMPIAR
        Limpiar()
    End Sub

    ''' <summary>
    ''' Like Reimprimir2 but keeps an already set global printer name, then reads the configured
    ''' printer again just before printing, so a row from the table overrides it and the earlier
    ''' name survives only when no row comes back.
    ''' </summary>
    Private Sub Reimprimir()
        If TextBox4.Text = "" Then
            Mensaje("No ha seleccionado una remisión")
            TextBox4.Focus()
            Exit Sub
        End If
        Dim confirmacion As New frmMensaje
        confirmacion.lblMensaje.Text = "Desea imprimir este Comprobante"
        confirmacion.ShowDialog()
        If confirmacion.DialogResult = DialogResult.Yes Then
            If nomImpresora = "" Then
                Try
                    dr = sentdetpc.Ultimo(Val(TextBox3.Tag), IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read
                            nomImpresora = dr("impresora")
                        End While
                    Catch
                    Finally
                        dr.Close()
                    End Try
                Catch
                End Try
            End If
            If nomImpresora = "" Then
                Mensaje("No ha seleccionado una impresora")
            Else
                traerdatosempresa()
                Try
                    dr = sentdetpc.Ultimo(Val(TextBox3.Tag), IpMaquina, EmpCodigo, SucCodigo)
                    Try
                        While dr.Read
                            nomImpresora = dr("impresora")
                        End While
                    Catch
                    Finally
                        dr.Close()
                    End Try
                Catch
                End Try
                ImpEntrega2(nomImpresora)
            End If
        End If
        confirmacion.Dispose()
        'CADA VEZ QUE SE IMPRIMA LIMPIAR
        Limpiar()
    End Sub
    ''' <summary>
    ''' Resolves the type code from TextBox3's text and loads stamp number, enabled flag and
    ''' validity dates for it, using IpMaquina2 for the machine. A 0 code clears the type box with a
    ''' message, yet the query still runs with 0. Errors are swallowed, so the fields keep whatever
    ''' the last successful call left.
    ''' </summary>
    Public Sub traerdatosempresa()
        Dim valor As Integer
        Try
            valor = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo, True)

            If valor = 0 Then
                Mensaje("No existe el tipo de comprobante " & TextBox3.Text & " para la secuencia !!!")
                TextBox3.Tag = 0
                TextBox3.Text = ""
                TextBox3.Focus()
            End If


            dr = sentdetpc.Ultimo(valor, IpMaquina2, EmpCodigo, SucCodigo)

            Try
                While dr.Read
                    Timbrado = dr("NROTIMBRADO")
                    HabTimbrado = dr("HABTIMBRADO")
                    iniciovigencia = dr("FECHAVALIDEZINICIO")
                    finvigencia = dr("FECHAVALIDEZFIN")
                End While
            Catch
            Finally
                dr.Close()
            End Try
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' codcompro receives the CODVENTA of the remission matched by number, delivery date and type,
    ''' and is handed to both report builders.
    ''' </summary>
    Public Sub ImpEntrega2(ByVal nomImpresora As String)
        Dim RutaEsquemas As String
        Dim sentControl As New Funcion.Sistema
        Dim sentInformes As New SentInformes.Informes
        Dim codcompro As Integer
        codcompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTASENTREGA", "NUMREMISION", TextBox4.Text, EmpCodigo & "AND CAST(FECHAENTREGA AS DATE)='" & TextBox5.Text.Trim().Replace("'", "''") & "' AND CODCOMPROBANTE = " & TextBox3.Tag & "  ", True)
        Dim numcopia As Integer
        numcopia = 0
        Dim pasacopia As String = ""

        ' Loops until a number from 1 to 4 is entered. Cancel or an empty answer leaves without
        ' printing; the default single space is neither empty nor numeric, so OK on it simply asks
        ' again. For example "5" is rejected with a message and re-prompted, while "3" leaves the
        ' loop.
        While Not IsNumeric(pasacopia)
            pasacopia = InputBox("Ingrese la cantidad de copias", "Impresión", " ")
            If pasacopia = "" Then
                Exit Sub
            End If
            If IsNumeric(pasacopia) Then
                If Val(pasacopia) <= Decimal.Zero Then
                    MessageBox.Show("Ingrese cantidad mayor a 0.", "Impresión")
                    pasacopia = ""
                ElseIf Val(pasacopia) > 4 Then
                    MessageBox.Show("Ingrese hasta 4 copias.", "Impresión")
                    pasacopia = ""
                Else
                    Exit While
                End If
            End If
        End While
        ' The Double from Val is converted to Integer by rounding, so the loop below prints that
        ' many single copies.
        numcopia = Val(pasacopia)

        ' Builds the schema path next to the application, dropping a trailing "\bin": "X\bin"
        ' becomes "X" and then "X\DsBalance.xsd". Paths not ending in bin are kept as is. The Try
        ' has no Catch, so a Substring error still propagates.
        RutaEsquemas = sentControl.AppPath(False)
        Dim carpeta As String
        Try
            carpeta = RutaEsquemas.Substring(RutaEsquemas.Length - 3, 3)
            If carpeta = "bin" Then
                RutaEsquemas = RutaEsquemas.Substring(0, RutaEsquemas.Length - 4)
            End If
        Finally
        End Try
        RutaEsquemas = RutaEsquemas & "\DsBalance.xsd"

        ' Declared without a type so either report class can be driven through the same late-bound
        ' calls. PCElectronico picks the self-printer report, fed with the stamp data from
        ' traerdatosempresa and copy index 0, or the electronic report, fed with the number text.
        Dim ImpNotaRemision
        If PCElectronico = False Then
            ImpNotaRemision = New impNotaRemisionAutoimpresor
            ImpNotaRemision.SetDataSource(sentInformes.ImpEntregaMercaderiaAutoimpresor(RutaEsquemas, EmpCodigo, EmpDescripcion, Val(TextBox4.Text), TextBox3.Text, codcomp, TextBox5.Text, Timbrado, HabTimbrado, iniciovigencia, finvigencia, 0, codcompro, SucursalTimbrado, PuntoExpedicion))
        Else
            ImpNotaRemision = New impNotaRemisionUltimo
            Dim dsimp As DataSet
            dsimp = sentInformes.ImpEntregaMercaderiaElectronico(RutaEsquemas, EmpCodigo, TextBox4.Text, 0, codcompro)
            ImpNotaRemision.SetDataSource(dsimp)
        End If

        Try
            'Laimprime
            ImpNotaRemision.PrintOptions.PrinterName = nomImpresora

            ' Each pass sends one copy; the Finally closes and disposes the report even if
            ' printing throws.
            For i As Integer = 1 To numcopia
                ImpNotaRemision.PrintToPrinter(1, False, 0, 0)
            Next
        Finally
            ImpNotaRemision.Close()
            ImpNotaRemision.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Prints exactly three copies with the self-printer report, rebuilding the data source each
    ''' time with copy index 1, 2 and 3 so the report can vary per copy.
    ''' </summary>
    Public Sub ImpEntrega2_HASTA_16092020(ByVal nomImpresora As String)
        Dim RutaEsquemas As String
        Dim sentControl As New Funcion.Sistema
        Dim sentInformes As New SentInformes.Informes
        Dim ImpNotaRemision As New impNotaRemisionAutoimpresor
        Dim codcompro As Integer
        codcompro = sentFuncion.Validar_Tabla("CODVENTA", "VENTASENTREGA", "NUMREMISION", TextBox4.Text, EmpCodigo & "AND CAST(FECHAENTREGA AS DATE)='" & TextBox5.Text.Trim().Replace("'", "''") & "' AND CODCOMPROBANTE = " & TextBox3.Tag & "  ", True)

        For i As Integer = 1 To 3
            RutaEsquemas = sentControl.AppPath(False)
            Dim carpeta As String
            Try
                carpeta = RutaEsquemas.Substring(RutaEsquemas.Length - 3, 3)
                If carpeta = "bin" Then
                    RutaEsquemas = RutaEsquemas.Substring(0, RutaEsquemas.Length - 4)
                End If
            Finally
            End Try
            RutaEsquemas = RutaEsquemas & "\DsBalance.xsd"

            ImpNotaRemision.SetDataSource(sentInformes.ImpEntregaMercaderiaAutoimpresor(RutaEsquemas, EmpCodigo, EmpDescripcion, Val(TextBox4.Text), TextBox3.Text, codcomp, TextBox5.Text, Timbrado, HabTimbrado, iniciovigencia, finvigencia, i, codcompro, SucursalTimbrado, PuntoExpedicion))

            'Laimprime
            ImpNotaRemision.PrintOptions.PrinterName = nomImpresora
            ImpNotaRemision.PrintToPrinter(1, False, 0, 0)
        Next
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    ''' <summary>
    ''' Opens the electronic-document detail dialog for the remission key that
    ''' FN_TRAERCODIGOREMISION returns for the current number and codVenta.
    ''' </summary>
    Private Sub lblDatoComprobanteDE_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblDatoComprobanteDE.LinkClicked
        ' mostrar los datos vienen del comprobante electronico
        Dim _DatosComprobanteDE As FacturacionElectronica.DatosComprobanteDE = New FacturacionElectronica.DatosComprobanteDE(Val(sentFuncion.ExecuteScalar("SELECT DBO.[FN_TRAERCODIGOREMISION] ('" & TextBox4.Text.Replace("'", "''") & "'," & codVenta & ") ")), FacturacionElectronica.NotaRemisionDE.getDatosTabla(True), UsuCodigo, EmpCodigo, NumSistemas)
        _DatosComprobanteDE.ShowDialog()
        _DatosComprobanteDE.Dispose()
    End Sub

    ''' <summary>
    ''' Needs both a number and a loaded sale. The mail goes out only when the electronic state
    ''' stored for the remission key reads APROBADO; the stored cdc value is then passed to
    ''' DocumentoAprobado, with the button disabled while that call runs.
    ''' </summary>
    Private Sub cmdEnviarMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnviarMail.Click
        If TextBox4.Text <> "" And codVenta <> 0 Then
            Dim codRemision As Long
            codRemision = Val(sentFuncion.ExecuteScalar("SELECT DBO.[FN_TRAERCODIGOREMISION] ('" & TextBox4.Text.Replace("'", "''") & "'," & codVenta & ") "))
            If sentFunction.Descripcion_Tabla("ESTADOSET", "ventasentregade", "CODENTREGA = " & codRemision & " -------", codRemision, EmpCodigo, True) = "APROBADO" Then
                Mensaje("Se esta enviando el correo...")
                cmdEnviarMail.Enabled = False
                Dim codsend As String = sentFunction.Descripcion_Tabla("cdc", "ventasentregade", "CODENTREGA = " & codRemision & " -------", codRemision, EmpCodigo, True)
                Dim notaRemisionDE As FacturacionElectronica.NotaRemisionDE = New FacturacionElectronica.NotaRemisionDE(EmpCodigo, True)
                notaRemisionDE.DocumentoAprobado(codsend)
                cmdEnviarMail.Enabled = True
            Else
                Mensaje("El comprobante aun no esta con un estadO APROBADO, intente enviarlo una vez que este aprobado")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Single-copy print with impNotaRemisionActual and the basic report data, which carries no
    ''' stamp fields and no copy index.
    ''' </summary>
    Public Sub ImpEntrega(ByVal nomImpresora As String)
        Dim RutaEsquemas As String
        Dim sentControl As New Funcion.Sistema
        Dim sentInformes As New SentInformes.Informes
        Dim ImpNotaRemision As New impNotaRemisionActual


        RutaEsquemas = sentControl.AppPath(False)
        Dim carpeta As String
        Try
            carpeta = RutaEsquemas.Substring(RutaEsquemas.Length - 3, 3)
            If carpeta = "bin" Then
                RutaEsquemas = RutaEsquemas.Substring(0, RutaEsquemas.Length - 4)
            End If
        Finally
        End Try
        RutaEsquemas = RutaEsquemas & "\DsBalance.xsd"

        ImpNotaRemision.SetDataSource(sentInformes.ImpEntregaMercaderia(RutaEsquemas, EmpCodigo, EmpDescripcion, Val(TextBox4.Text), TextBox3.Text, codcomp, TextBox5.Text))

        'Laimprime
        ImpNotaRemision.PrintOptions.PrinterName = nomImpresora
        ImpNotaRemision.PrintToPrinter(1, False, 0, 0)

    End Sub

    ''' <summary>
    ''' Loads the items for the current number, type and date into the grid and selects the last
    ''' row. The style is installed before binding so its "Table" mapping applies as the data
    ''' arrives; the "table" lookup still matches because DataTableCollection name lookup ignores
    ''' case when the name is unique.
    ''' </summary>
    Public Sub VerificarDatos()
        myDataSet2 = New DataSet
        Dim ds As DataSet
        ds = sentEntregaMercaderia.DsRecorrerDescripcionRemision(TextBox4.Text.Trim(), EmpCodigo, TextBox3.Tag, TextBox5.Text)
        detexistencia = ds.Tables("Table")
        MakeDataStyle()
        dGexistencia.DataSource = (ds.Tables("table"))

        Dim numero As Integer = detexistencia.Rows.Count - 1
        Dim dc As New DataGridCell(numero, 0)
        dGexistencia.CurrentCell = dc

    End Sub

    ''' <summary>
    ''' Shows only the code, description and quantity columns, read-only with alternating grey rows.
    ''' TableStyles is cleared before adding because adding a second style with the same MappingName
    ''' throws on repeated loads.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim GridTableStyle1 As New DataGridTableStyle

        ' Establish a mapping between the GridTableStyle and the DataTable.

        GridTableStyle1.MappingName = "Table"
        GridTableStyle1.AlternatingBackColor = Color.LightGray

        ' Add DataGridTextBoxColumns to the DataGridStyle.

        Dim nameColumn As New DataGridTextBoxColumn

        'codigoBarra

        nameColumn = New DataGridTextBoxColumn
        nameColumn.MappingName = "CodigoBarra"
        nameColumn.HeaderText = "Codigo"
        nameColumn.Width = 50
        GridTableStyle1.GridColumnStyles.Add(nameColumn)


        nameColumn = New DataGridTextBoxColumn
        nameColumn.MappingName = "Desproducto"
        nameColumn.HeaderText = "Descripción"
        nameColumn.Width = 270
        GridTableStyle1.GridColumnStyles.Add(nameColumn)

        nameColumn = New DataGridTextBoxColumn
        nameColumn.MappingName = "Cantidad"
        nameColumn.HeaderText = "Cantidad"
        nameColumn.Width = 70
        GridTableStyle1.GridColumnStyles.Add(nameColumn)

        ' Set other properties.
        GridTableStyle1.SelectionBackColor = Color.PaleGreen
        dGexistencia.ReadOnly = True

        ' Add the DataGridTableStyle instances to 
        ' the GridTableStylesCollection of the DataGrid.

        dGexistencia.TableStyles.Clear()

        dGexistencia.TableStyles.Add(GridTableStyle1)

    End Sub


    Private Sub cmdBuscaCod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscaCod.Click
        BuscarComprobante()
    End Sub
    ''' <summary>
    ''' Checks in turn that a remission is loaded, that its date is present and valid, and that
    ''' client and branch were resolved, stopping at the first failure with a message. It then lists
    ''' sales of the same client and branch dated after the remission date and with ESTADO not 5. A
    ''' pick fills TextBox7 with the sale number and its code; "0" means the search was cancelled.
    ''' </summary>
    Sub BuscarComprobante()
        If codVenta = 0 Then
            Mensaje("Primero debe cargar una Remisión.")
            TextBox4.Focus()
            Exit Sub
        End If

        If TextBox5.Text.Trim = "" Then
            Mensaje("El comprobante no posee fecha.")
            Exit Sub
        End If

        If Not (IsDate(TextBox5.Text.Trim)) Then
            Mensaje("La fecha del comprobante no es válida.")
            Exit Sub
        End If
        If Val(TextBox1.Tag) = 0 Then
            Mensaje("No se pudo identificar el cliente.")
            Exit Sub
        End If
        If Val(TextBox2.Tag) = 0 Then
            Mensaje("No se pudo identificar la sucursal.")
            Exit Sub
        End If
        Dim fecha As String
        Dim where As String
        fecha = TextBox5.Text.Trim.Replace("'", "''")
        where = "V.ESTADO <> 5 AND V.FECHAVENTA > '" & fecha & "' AND V.CODCLIENTE = " & Val(TextBox1.Tag) & " AND V.CODSUCURSAL = " & Val(TextBox2.Tag) & " AND V.CODEMPRESA = "

        Buscar_Tabla_Ultimo("VENTAS V", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103) ", "V.CODVENTA", "RTRIM(V.NUMVENTA)", "Comprobantes posteriores al " & fecha, where, "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas = "0" Then Exit Sub
        TextBox7.Tag = CLng(Campo_clave_tablas)
        TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", CLng(Campo_clave_tablas), EmpCodigo, True)
    End Sub
    ''' <summary>
    ''' Loads the form from a sale instead of a remission number: takes the newest (highest
    ''' CODENTREGA) remission of the current type with a number for that sale, then fills the same
    ''' fields as the validators. The date shown here is the sale date, not the delivery date, and
    ''' the branch comes from VENTAS. Any error is reported through Mensaje rather than thrown.
    ''' </summary>
    Private Sub CargarDesdeComprobante(ByVal codigoVenta As Long)
        Dim codEntrega As Long = 0
        Try
            codVenta = codigoVenta
            sql = "SELECT TOP 1 CODENTREGA FROM VENTASENTREGA WHERE CODVENTA = " & codigoVenta & " AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND NUMREMISION IS NOT NULL ORDER BY CODENTREGA DESC"
            codEntrega = Val(sentFuncion.ExecuteScalar(sql))
            If codEntrega = 0 Then
                Mensaje("El comprobante seleccionado no posee una Remisión.")
                Exit Sub
            End If

            lblDatoComprobanteDE.Visible = sentFuncion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, EmpCodigo, True) = "1"

            TextBox4.Tag = codEntrega
            TextBox4.Text = sentFuncion.Descripcion_Tabla("NUMREMISION", "VENTASENTREGA", "CODENTREGA", codEntrega, EmpCodigo, True)
            TextBox6.Text = sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", codigoVenta, EmpCodigo, True)
            TextBox7.Text = TextBox6.Text
            TextBox7.Tag = codigoVenta
            codcomp = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "VENTAS", "CODVENTA", codigoVenta, EmpCodigo, True)
            TextBox1.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", codigoVenta, EmpCodigo, True)
            TextBox1.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo, True)
            Label4.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo, True)
            TextBox2.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "VENTAS", "CODVENTA", codigoVenta, EmpCodigo, True)
            TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Val(TextBox2.Tag), EmpCodigo, True)
            Label7.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Val(TextBox2.Tag), EmpCodigo, True)
            TextBox5.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10), FECHAVENTA, 103)", "VENTAS", "CODVENTA", codigoVenta, EmpCodigo, True)

            Try
                lblDatoComprobanteDE.Text = "Estado Comprobante Electronico: " & FacturacionElectronica.Configuracion.dSource.GetEstadoComprobante(Val(sentFuncion.ExecuteScalar("SELECT DBO.[FN_TRAERCODIGOREMISION] ('" & TextBox4.Text.Replace("'", "''") & "'," & codigoVenta & ")")), FacturacionElectronica.NotaRemisionDE.getDatosTabla(True))
            Catch
            End Try

            VerificarDatos()
        Catch ex As Exception
            Mensaje("Error al cargar la Remisión: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the chosen sale number in NUMVENTA1 of every VENTASENTREGA row matching this
    ''' remission number, company and type. It needs a resolved remission code and a sale chosen
    ''' through search or validation (non-zero Tag), though only the visible number is written.
    ''' </summary>
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        If Val(TextBox4.Tag) = 0 Then
            Mensaje("No se pudo identificar la remisión seleccionada.")
            Exit Sub
        End If
        If TextBox7.Text.Trim = "" Then
            Mensaje("Debe seleccionar el nuevo Número de Comprobante.")
            TextBox7.Focus()
            Exit Sub
        End If
        If Val(TextBox7.Tag) = 0 Then
            Mensaje("Seleccione el comprobante utilizando el botón de búsqueda.")
            TextBox7.Focus()
            Exit Sub
        End If
        Dim confirmacion As New frmMensaje
        confirmacion.lblMensaje.Text = "Desea guardar el comprobante " & TextBox7.Text.Trim & " en la Remisión " & TextBox4.Text.Trim & "?"
        confirmacion.ShowDialog()
        If confirmacion.DialogResult = Windows.Forms.DialogResult.Yes Then
            Try
                Dim numventa As String
                Dim numentrega As String
                numventa = TextBox7.Text.Trim.Replace("'", "''")
                numentrega = TextBox4.Text.Trim.Replace("'", "''")
                ' SELECT @@ROWCOUNT in the same batch returns how many rows the UPDATE changed, so
                ' ExecuteScalar yields 0 when nothing matched.
                Dim qcomp As String = "UPDATE VENTASENTREGA SET NUMVENTA1 = '" & numventa & "' WHERE NUMREMISION = '" & numentrega & "' AND CODEMPRESA = " & EmpCodigo & " AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & "; SELECT @@ROWCOUNT"
                Dim rows As Integer = Val(sentFuncion.ExecuteScalar(qcomp))
                If rows > 0 Then
                    Mensaje("El comprobante fue actualizado correctamente.")
                    TextBox6.Text = TextBox7.Text.Trim
                Else
                    Mensaje("No se pudo actualizar el comprobante de la remisión seleccionada.")
                End If
            Catch ex As Exception
                MessageBox.Show("Error al guardar: " & ex.Message, "Reimpresión Remisión", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        confirmacion.Dispose()
    End Sub

    ''' <summary>
    ''' Enter opens the sale search rather than validating the typed number.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            BuscarComprobante()
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    ''' <summary>
    ''' Up goes back to the date and Down to the print button; the key is not marked handled.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                Exit Sub
            Case Keys.Down
                cmdAnular.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' A typed sale number must exist in VENTAS for the company; the match fills Tag with its
    ''' CODVENTA, which cmdGrabar requires to be non-zero.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If TextBox7.Text.Trim = "" Then Exit Sub
        Dim cod As Long
        cod = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox7.Text.Trim, EmpCodigo, True)
        If cod = 0 Then
            Mensaje("Número de Comprobante no Existe..!!!")
            TextBox7.Text = ""
            TextBox7.Focus()
        Else
            TextBox7.Tag = cod
        End If
    End Sub

    ''' <summary>
    ''' Shows the sale number already saved in NUMVENTA1 for this remission, ignoring blank values,
    ''' and looks up its CODVENTA for the Tag. A null or DBNull result becomes "" through
    ''' Convert.ToString and leads to the empty branch; any exception also leaves the box empty with
    ''' Tag 0.
    ''' </summary>
    Private Sub CargarComprobanteAsociado()
        Try
            Dim numventa As String
            numventa = Convert.ToString(sentFuncion.ExecuteScalar("SELECT TOP 1 NUMVENTA1 FROM VENTASENTREGA WHERE NUMREMISION = '" & TextBox4.Text.Trim.Replace("'", "''") & "' AND CODEMPRESA = " & EmpCodigo & " AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND NUMVENTA1 IS NOT NULL AND LTRIM(RTRIM(NUMVENTA1)) <> ''")).Trim
            If numventa <> "" Then
                TextBox7.Text = numventa
                TextBox7.Tag = Val(sentFuncion.ExecuteScalar("SELECT TOP 1 CODVENTA FROM VENTAS WHERE NUMVENTA = '" & numventa.Replace("'", "''") & "' AND CODEMPRESA = " & EmpCodigo))
            Else
                TextBox7.Text = ""
                TextBox7.Tag = 0
            End If
        Catch ex As Exception
            TextBox7.Text = ""
            TextBox7.Tag = 0
        End Try
    End Sub


End Class
End Namespace
