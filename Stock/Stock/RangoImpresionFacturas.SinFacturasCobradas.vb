' A form collects ranges of branch number, voucher type, sale number and sale date, turns them
' into a SQL condition fragment, and prints one Crystal Reports invoice per matching sale straight
' to the configured printer. On load it styles the controls, fills default values, sets captions
' and reads its window state and gradient colors from ElriVo.xml; on closing it writes those
' settings back to the same file. Pressing asterisk in a branch or voucher box opens a lookup
' dialog through buscar_tabla, which leaves the chosen key in campo_clave_tablas for the key
' handler to bind. Printing runs Validaciones, then ArmarCondicion, then fetches sale codes and
' passes each one to ImprimeComprobantesDirecto, which hands it to Impfactura through
' codventa_imprimir.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.IO


Namespace stock
Public Class RangoImpresionFacturas

#Region " Código generado por el Diseñador de Windows Forms "
#End Region

#Region "Informes"
    ''' <summary>
    ''' Used only by cmdImprimir_Click to fetch the sale codes; the Impfactura methods create their
    ''' own Informes instance to build the report data.
    ''' </summary>
    Private SentInformes As New SentInformes.Informes
#End Region

#Region "Instancias"
    Dim sentFuncion As New Funcion.Funcion
#End Region

#Region "Vaiables Globales"
    ''' <summary>
    ''' Rebuilt from scratch by ArmarCondicion before each print. Every clause starts with AND, and
    ''' the whole text goes unchanged to RETORNACODVENTA.
    ''' </summary>
    Dim condiciones As String = ""
    Dim orden As String = ""
    Dim existencia As Long = 0
    Dim costo As Long = 0
    ''' <summary>
    ''' Carries the key chosen in the last lookup dialog from buscar_tabla to the KeyPress handler
    ''' that opened it. Limpiar sets it to 0, which becomes the string "0", and a cancelled lookup
    ''' leaves the previous value in place.
    ''' </summary>
    Dim campo_clave_tablas As String
    Dim moneda_informe As Long = 0
    Dim fecha_ingreso As Boolean

#End Region

#Region "Instancias"
    Dim ann As New Funcion.Sistema
#End Region

#Region "Parametro"
    Dim CargarDatos As Boolean = True   'Revisa que entre en la subrutina buscar.
    Dim ds As New DataSet
    Dim DsMover As New DataSet
#End Region

    ''' <summary>
    ''' Only ColorChanged assigns these color names, and the Closing handler writes them to
    ''' ElriVo.xml as the two gradient colors.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Dim decimales As Integer
    ''' <summary>
    ''' Passed as the decimals argument when the printer path builds the report data, while the
    ''' DataSet-returning Impfactura passes Principal.CANDECIMALESIMPORTE instead.
    ''' </summary>
    Dim candecimales As Integer
    Dim nombrereport As String
    ''' <summary>
    ''' Hands the sale code from ImprimeComprobantesDirecto to Impfactura(String), so it must be set
    ''' before that method runs.
    ''' </summary>
    Dim codventa_imprimir As Long

    ''' <summary>
    ''' Repaints so the background gradient shows the new colors at once, then keeps the color names
    ''' for the Closing handler to save.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()

        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient over the client area. Any exception
    ''' while building or using the brush is swallowed, so a failed paint leaves the background
    ''' unpainted instead of raising an error. For example, LinearGradientBrush rejects a rectangle
    ''' of zero width or height, as when the form is minimized.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim bsh As System.Drawing.Brush
        Try
            bsh = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(bsh, Me.ClientRectangle)
        Catch
        Finally
            ' GDI+ brushes hold unmanaged handles, so the brush is released here whether or not
            ' the fill succeeded.
            If Not (bsh Is Nothing) Then bsh.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' The gradient depends on the client size, so the whole form is repainted on every resize;
    ''' otherwise only the newly exposed strips would be redrawn with a gradient of a different
    ''' size.
    ''' </summary>
    Private Sub Linea_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the executable's folder and applies the add entries under
    ''' configuration/Usuario. A missing file or missing configuration/Usuario nodes throw here, and
    ''' so does an add element without a key attribute.
    ''' </summary>
    Public Sub Configuraciones()

        Dim thisExe As System.Reflection.Assembly
        thisExe = System.Reflection.Assembly.GetExecutingAssembly()
        Dim file As String
        ' Location is the full path of the running assembly. GetDirectoryName then removes the
        ' file name, so the settings file is looked for beside the executable.
        file = thisExe.Location

        Dim ruta As String = file
        ruta = System.IO.Path.GetDirectoryName(file)
        Dim fcInfo As New FileInfo(ruta & "\ElriVo.xml")
        Dim xmlDoc As New Xml.XmlDocument()
        xmlDoc.Load(fcInfo.FullName)

        Dim elem As Xml.XmlNode

        ' Every child node of Usuario is visited, including comments. Only elements named add go
        ' on to the key checks.
        For Each elem In xmlDoc("configuration")("Usuario")

            If elem.Name = "add" Then
                If elem.Attributes.GetNamedItem("key").Value = "RangoImpresionFacturas" Then
                    ' Any value other than "1", including "0" or an empty string, gives a normal
                    ' window.
                    If elem.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If elem.Attributes.GetNamedItem("key").Value = "RangoImpresionFacturasColor1" Then
                    ' The stored text is read as a color name, the same form that ColorChanged
                    ' captures through Color.Name.
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(elem.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If elem.Attributes.GetNamedItem("key").Value = "RangoImpresionFacturasColor2" Then
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName(elem.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it loads the same file, rewrites the values of the three keys and
    ''' saves. Keys not already in the file are not added, so only entries that exist are kept up to
    ''' date. A missing file or missing nodes throw here during closing, just as they do on load.
    ''' </summary>
    Private Sub RangoImpresionFacturas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim thisExe As System.Reflection.Assembly
        thisExe = System.Reflection.Assembly.GetExecutingAssembly()
        Dim file As String
        file = thisExe.Location

        Dim ruta As String = file
        ruta = System.IO.Path.GetDirectoryName(file)
        Dim fcInfo As New FileInfo(ruta & "\ElriVo.xml")
        Dim xmlDoc As New Xml.XmlDocument()
        xmlDoc.Load(fcInfo.FullName)

        Dim elem As Xml.XmlNode


        For Each elem In xmlDoc("configuration")("Usuario")

            If elem.Name = "add" Then
                If elem.Attributes.GetNamedItem("key").Value = "RangoImpresionFacturas" Then
                    ' A minimized form is saved as "0", the same as a normal one.
                    If Me.WindowState = FormWindowState.Maximized Then
                        elem.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        elem.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If elem.Attributes.GetNamedItem("key").Value = "RangoImpresionFacturasColor1" Then
                    elem.Attributes.GetNamedItem("value").Value = Color1
                End If

                If elem.Attributes.GetNamedItem("key").Value = "RangoImpresionFacturasColor2" Then
                    elem.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The whole document is written back, so entries this form did not touch are saved as they
        ' were loaded.
        xmlDoc.Save(fcInfo.FullName)


    End Sub

#Region "Asignacion de eventos a los controles"
    ''' <summary>
    ''' Sets only fonts and fore colors, despite its name. Controls are matched by their exact
    ''' runtime type name, so a subclass with a different name is not styled, and only direct
    ''' children of elControl are visited, not controls nested inside a GroupBox. Each size is the
    ''' matching Principal size plus 0.25 points.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim sentFuncion As New Funcion.Funcion

        Dim tamanoLetra1 As Single = Principal.TAMANO1 + 0.25
        Dim tamanoLetra2 As Single = Principal.TAMANO2 + 0.25
        Dim tamanoLetra3 As Single = Principal.TAMANO3 + 0.25
        Dim tamanoLetra4 As Single = Principal.TAMANO4 + 0.25

        ''''''''''''''''''''''''''''''''''''''''
        ' Eventos de todos los controles
        ''''''''''''''''''''''''''''''''''''''''
        Dim miControl As System.Windows.Forms.Control
        For Each miControl In elControl.Controls
            If miControl.GetType.Name = "TextBox" Or miControl.GetType.Name = "RadioButton" Or miControl.GetType.Name = "TxtConta" Or miControl.GetType.Name = "ComboBox" Then
                miControl.Font = New Font("Microsoft Sans Serif", tamanoLetra1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The configured color is split into red, green and blue by the Funcion helpers
                ' and cast to Byte. A component outside 0–255 makes CType raise OverflowException.
                miControl.ForeColor = System.Drawing.Color.FromArgb(CType(sentFuncion.ColorRed(Principal.CONCOLOR1), Byte), CType(sentFuncion.ColorGreen(Principal.CONCOLOR1), Byte), CType(sentFuncion.ColorBlue(Principal.CONCOLOR1), Byte))
            End If
            ' Labels and group boxes use size 2 with color 2, check boxes use size 1 with color 4,
            ' and buttons use size 3 with color 3.
            If miControl.GetType.Name = "Label" Or miControl.GetType.Name = "GroupBox" Then
                miControl.Font = New Font("Microsoft Sans Serif", tamanoLetra2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                miControl.ForeColor = System.Drawing.Color.FromArgb(CType(sentFuncion.ColorRed(Principal.CONCOLOR2), Byte), CType(sentFuncion.ColorGreen(Principal.CONCOLOR2), Byte), CType(sentFuncion.ColorBlue(Principal.CONCOLOR2), Byte))
            End If
            If miControl.GetType.Name = "CheckBox" Then
                miControl.Font = New Font("Microsoft Sans Serif", tamanoLetra1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                miControl.ForeColor = System.Drawing.Color.FromArgb(CType(sentFuncion.ColorRed(Principal.CONCOLOR4), Byte), CType(sentFuncion.ColorGreen(Principal.CONCOLOR4), Byte), CType(sentFuncion.ColorBlue(Principal.CONCOLOR4), Byte))
            End If
            If miControl.GetType.Name = "Button" Then
                miControl.Font = New Font("Microsoft Sans Serif", tamanoLetra3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                miControl.ForeColor = System.Drawing.Color.FromArgb(CType(sentFuncion.ColorRed(Principal.CONCOLOR3), Byte), CType(sentFuncion.ColorGreen(Principal.CONCOLOR3), Byte), CType(sentFuncion.ColorBlue(Principal.CONCOLOR3), Byte))
            End If
        Next

    End Sub


#End Region

#Region "Mensaje"
    ''' <summary>
    ''' The text "0" counts as "nothing to report", so the results of the validation helpers can be
    ''' passed straight in. Any other text shows a popup that appears, fades and hides by itself.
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
#End Region

#Region "Limpiar"
    Public Sub Limpiar()
        'Pone en nada los text box
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""

        TextBox16.Text = funFecha()


        Label18.Text = ""
        Label21.Text = ""
        Label30.Text = ""
        Label33.Text = ""

        ' Both ends of the branch range default to the current branch: the box shows its number,
        ' the Tag holds its code and the label shows its description. A freshly cleared form
        ' therefore prints only the current branch.
        TextBox1.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox1.Tag = SucCodigo
        Label18.Text = SucDescripcion

        TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox2.Tag = SucCodigo
        Label30.Text = SucDescripcion


        ' With the From date also set to today, the default date range covers just today.
        If TextBox15.Text = "" Then
            TextBox15.Text = funFecha()
        End If

        If TextBox16.Text = "" Then
            TextBox16.Text = funFecha()
        End If

        ' Resets the lookup key so an earlier lookup result is not reused.
        campo_clave_tablas = 0
        fecha_ingreso = False

        TextBox1.Focus()
    End Sub
#End Region

#Region "Texto"
    ' Pone los textos de las etiquetas y botones
    Public Sub texto()
        Label1.Text = "Sucursal"
        Label4.Text = "Tipo Comprobante"
        Label5.Text = "Desde Número"
        Label2.Text = "Desde Fecha"
        cmdImprimir.Text = "&Imprimir"
        Tool.SetToolTip(cmdImprimir, "Emite los comprobantes")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub
#End Region

#Region "Load"

    ''' <summary>
    ''' Controls are styled first, then filled and captioned. Configuraciones runs last, so an error
    ''' reading ElriVo.xml happens after the fields are already set.
    ''' </summary>
    Private Sub RangoImpresionFacturas_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub

#End Region

#Region "Buscar"
    ''' <summary>
    ''' Shows the Buscar dialog modally, loaded with the code, number and description rows from
    ''' func.Buscar for the given table and company. Only an OK result updates campo_clave_tablas.
    ''' On cancel the callers still re-query with whatever key was there before. The dialog is
    ''' disposed explicitly because a form shown with ShowDialog is not disposed when it closes.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)

        Dim mBuscar As New Buscar
        Dim func As New Funcion.Funcion

        mBuscar.Text = nombre_tabla
        mBuscar.Cargar_Datos(func.Buscar(nombre_campo_codigo, nombre_campo_numcodigo, nombre_campo_descripcion, nombre_tabla, EmpCodigo, ordenbusqueda))


        mBuscar.ShowDialog()

        If mBuscar.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim row As parametros
            'Recupera la clase
            row = mBuscar.ResultadoBusqueda
            campo_clave_tablas = (row.CodBuscar)
        End If

        mBuscar.Dispose()

    End Sub
#End Region

#Region "Comportamiento de las teclas en el textbox"
    'Al presionar una tecla
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter (13) moves to the next field, asterisk (42) opens the branch lookup, and a NUL
        ' character (0) is swallowed.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 Then
            Dim data_set As New DataSet
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
            ' The old binding is removed first because WinForms throws if a second binding is
            ' added for the same Text property.
            TextBox1.DataBindings.Clear()
            data_set.Dispose()
            data_set.Clear()
            ' The result is bound through its table named Table and column NUMCODIGO, so the box
            ' shows the number of the record picked in the dialog.
            data_set = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", data_set, "Table.NUMCODIGO"))
            Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            ' Descripcion_Tabla returns "0" when no description is found, and that is shown as a
            ' blank label.
            If Label18.Text = "0" Then
                Label18.Text = ""
            End If
            ' Marks the asterisk as handled so it is not typed into the box.
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same lookup flow as TextBox1 for the "to" branch. Enter moves on to the first voucher type
    ''' box.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        If KeyAscii = 42 Then
            Dim data_set As New DataSet
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
            TextBox2.DataBindings.Clear()
            data_set.Dispose()
            data_set.Clear()
            data_set = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", data_set, "Table.NUMCODIGO"))
            Label30.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            If Label30.Text = "0" Then
                Label30.Text = ""
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Voucher type "from" box: the same lookup flow, against TIPOCOMPROBANTE.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox8.Focus()
        End If
        If KeyAscii = 42 Then
            Dim data_set As New DataSet
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            TextBox7.DataBindings.Clear()
            data_set.Dispose()
            data_set.Clear()
            data_set = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
            TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", data_set, "Table.NUMCODIGO"))
            Label21.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
            If Label21.Text = "0" Then
                Label21.Text = ""
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Voucher type "to" box: the same lookup flow, writing its description into Label33.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 42 Then
            Dim data_set As New DataSet
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            TextBox8.DataBindings.Clear()
            data_set.Dispose()
            data_set.Clear()
            data_set = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
            TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", data_set, "Table.NUMCODIGO"))
            Label33.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
            If Label33.Text = "0" Then
                Label33.Text = ""
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The sale number boxes have no lookup; Enter only moves focus.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox10.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox15.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    'Al mover las teclas
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' The arrow keys step through the fields in a fixed cycle: 1, 2, 7, 8, 9, 10, 15, 16 and
        ' back to 1. Up from TextBox1 wraps around to TextBox16.
        Select Case e.KeyCode
            Case Keys.Up    'Flecha para arriba.
                TextBox16.Focus()
            Case Keys.Down 'Flecha para abajo.
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up    'Flecha para arriba.
                TextBox1.Focus()
            Case Keys.Down 'Flecha para abajo.
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up    'Flecha para arriba.
                TextBox2.Focus()
            Case Keys.Down 'Flecha para abajo.
                TextBox8.Focus()
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up    'Flecha para arriba.
                TextBox7.Focus()
            Case Keys.Down 'Flecha para abajo.
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up    'Flecha para arriba.
                TextBox8.Focus()
            Case Keys.Down 'Flecha para abajo.
                TextBox10.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up    'Flecha para arriba.
                TextBox9.Focus()
            Case Keys.Down 'Flecha para abajo.
                TextBox15.Focus()
        End Select
    End Sub
#End Region

#Region "Limpiar"
    ' Limpia

    Private Sub cmdLimpiar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
#End Region

#Region "Imprimir"
    'Imprime

    Private Sub cmdImprimir_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdImprimir.Click
        'Trae el criuteriode seleccion
        If Validaciones() Then
            ' The condition is built only after both range checks pass.
            ArmarCondicion()

            Dim Dr As SqlClient.SqlDataReader
            Dr = SentInformes.RETORNACODVENTA(condiciones, EmpCodigo)

            Try
                ' Each row prints one invoice. Limpiar runs inside the loop, but the query has
                ' already been executed with the earlier condition, so the remaining rows are
                ' still printed.
                While Dr.Read
                    ImprimeComprobantesDirecto(Dr("CODVENTA"))
                    Mensaje("Imprimiendo factura/s...!")
                    Limpiar()
                End While
            Finally
                ' The reader is closed even if a print throws part way through.
                Dr.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Prints to the printer named in Principal.nomImpresora.
    ''' </summary>
    Public Sub ImprimeComprobantesDirecto(ByVal CODVENTA As Long)
        codventa_imprimir = CODVENTA
        Impfactura(Principal.nomImpresora)
    End Sub

    Public Sub Impfactura(ByVal nomImpresora As String)
        Dim reporte As String
        Dim ruta As String

        Dim Sist As New Funcion.Sistema
        Dim InformesCrystal As New SentInformes.Informes

        nombrereport = "impFacturaNuevoFormato"

        ' When the application path ends in bin, the last four characters are removed, so
        ' "C:\App\bin" becomes "C:\App" and the .rpt and .xsd files are looked for in the parent
        ' folder. A path shorter than three characters makes Substring throw, and the empty
        ' Finally does not stop that.
        ruta = Sist.AppPath(False)
        Try
            Dim simb As String = ruta.Substring(ruta.Length - 3, 3)
            If simb = "bin" Then
                ruta = ruta.Substring(0, ruta.Length - 4)
            End If
        Finally

        End Try
        reporte = ruta
        ' The report file is named after nombrereport, giving impFacturaNuevoFormato.rpt in that
        ' folder.
        reporte = reporte & "\" & nombrereport & ".rpt"
        'abre el archivo RPT
        Dim rp As New ReportDocument()
        rp.Load(reporte)
        ruta = ruta & "\" & "DsBalance.xsd"
        ' The schema path, the current company and branch, the stored sale code and the decimal
        ' count are passed to the Informes helper, which returns the report's data source.
        rp.SetDataSource(InformesCrystal.impFacturaNuevoFormato(ruta, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, codventa_imprimir, candecimales))
        rp.PrintOptions.PrinterName = nomImpresora
        ' Prints one copy, uncollated. Start and end pages of 0 tell Crystal Reports to print all
        ' pages.
        rp.PrintToPrinter(1, False, 0, 0)
        ' Closing and disposing frees the loaded report before the next invoice in the loop loads
        ' it again.
        rp.Close()
        rp.Dispose()
    End Sub

    ''' <summary>
    ''' Prints through the report class compiled into the project instead of loading the .rpt file,
    ''' using the DataSet returned by Impfactura(Long).
    ''' </summary>
    Private Sub PrintReport(ByVal printerName As String, ByVal CODVENTA As Long)
        Dim printedReport As New impFacturaNuevoFormato

        ' Get the report's page margins.
        Dim margins As CrystalDecisions.Shared.PageMargins = printedReport.PrintOptions.PageMargins

        ' Change the margins.
        margins.bottomMargin = 350
        ' Crystal Reports margins are in twips, so 350 is about 6 mm on each side.
        margins.leftMargin = 350
        margins.rightMargin = 350
        margins.topMargin = 350

        ' Apply the margins.
        printedReport.PrintOptions.ApplyPageMargins(margins)

        'Abre el reporte
        printedReport.SetDataSource(Impfactura(CODVENTA))
        ' The printer is chosen after the margins are applied and the data is set, and just before
        ' printing.
        printedReport.PrintOptions.PrinterName = printerName
        printedReport.PrintToPrinter(1, False, 0, 0)
        'Fin de la impresion
    End Sub

    ''' <summary>
    ''' Uses the same path rule as Impfactura(String) to locate DsBalance.xsd, but returns the
    ''' report data for the given sale instead of printing. The decimal count comes from
    ''' Principal.CANDECIMALESIMPORTE.
    ''' </summary>
    Public Function Impfactura(ByVal CODVENTA As Long) As DataSet
        Dim ruta As String

        Dim Sist As New Funcion.Sistema
        Dim InformesCrystal As New SentInformes.Informes
        Dim VerInformes As New VerInformes

        ruta = Sist.AppPath(False)
        Try
            Dim simb As String = ruta.Substring(ruta.Length - 3, 3)
            If simb = "bin" Then
                ruta = ruta.Substring(0, ruta.Length - 4)
            End If

        Finally


        End Try
        ruta = ruta & "\" & "DsBalance.xsd"
        Dim valor As DataSet
        valor = InformesCrystal.impFacturaNuevoFormato(ruta, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, CODVENTA, Principal.CANDECIMALESIMPORTE)
        Return valor
    End Function

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a SQL string literal: O'Neil becomes
    ''' O''Neil.
    ''' </summary>
    Private Function SinComillas(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Each of the four pairs (branch, sale number, voucher type, date) adds both bounds when both
    ''' boxes have text, one bound when only one does, and nothing when both are empty. Branch and
    ''' sale number boxes test raw length, while voucher type and date boxes test trimmed length.
    ''' For example, branches 1 to 3 with every other box empty give "AND S.NUMSUCURSAL &gt;= '1'
    ''' AND S.NUMSUCURSAL &lt;= '3' ".
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""

        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & SinComillas(TextBox1.Text) & "' AND S.NUMSUCURSAL <= '" & SinComillas(TextBox2.Text) & "' "
        End If

        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & SinComillas(TextBox1.Text) & "'"
        End If

        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & SinComillas(TextBox2.Text) & "' "
        End If

        ' Sale numbers are compared as quoted literals, the same way as the branch and voucher
        ' numbers.
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            condiciones = condiciones & "AND V.NUMVENTA >= '" & SinComillas(TextBox9.Text) & "' AND V.NUMVENTA <= '" & SinComillas(TextBox10.Text) & "' "
        End If

        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condiciones = condiciones & "AND V.NUMVENTA >= '" & SinComillas(TextBox9.Text) & "'"
        End If

        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condiciones = condiciones & "AND V.NUMVENTA <= '" & SinComillas(TextBox10.Text) & "' "
        End If

        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND T.NUMTIPOCOMPRO >= '" & SinComillas(TextBox7.Text.Trim) & "' AND T.NUMTIPOCOMPRO <= '" & SinComillas(TextBox8.Text.Trim) & "' "
        End If

        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND T.NUMTIPOCOMPRO >= '" & SinComillas(TextBox7.Text.Trim) & "' "
        End If

        If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND T.NUMTIPOCOMPRO <= '" & SinComillas(TextBox8.Text.Trim) & "' "
        End If

        If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
            ' Dates go into SQL as text cast to DATETIME. How a day/month string is read depends
            ' on the SQL Server session date format, and BETWEEN includes both ends.
            condiciones = condiciones & " AND V.FECHAVENTA " & "BETWEEN CAST('" & SinComillas(TextBox15.Text) & "' AS DATETIME ) AND CAST('" & SinComillas(TextBox16.Text) & "' AS DATETIME ) "
        End If
        If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length = 0 Then
            condiciones = condiciones & " AND  V.FECHAVENTA " & " >= CAST('" & SinComillas(TextBox15.Text) & "' AS DATETIME ) "
        End If
        If TextBox15.Text.Trim.Length = 0 And TextBox16.Text.Trim.Length <> 0 Then
            condiciones = condiciones & " AND V.FECHAVENTA " & "  <= CAST('" & SinComillas(TextBox16.Text) & "' AS DATETIME ) "
        End If


    End Sub


    ''' <summary>
    ''' Only the branch and voucher type pairs are checked here; sale numbers are not checked, and
    ''' dates are checked in their Validated handlers. When both values are numeric they are
    ''' compared with Val, otherwise as text. For example, "10" against "9" is accepted numerically,
    ''' but as text "10" sorts before "9". On failure it shows the popup, focuses the "to" box and
    ''' returns False.
    ''' </summary>
    Public Function Validaciones() As Boolean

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

        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox7.Text) And IsNumeric(TextBox8.Text) Then
                If Val(TextBox7.Text) > Val(TextBox8.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox8.Focus()
                    Return False
                End If
            Else
                If TextBox7.Text > TextBox8.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox8.Focus()
                    Return False
                End If
            End If
        End If


        Return True
    End Function

#End Region

#Region "validaciones"

    ''' <summary>
    ''' descripcion_rango fills the branch label, then validacion_rango_informe checks the pair.
    ''' Each result is shown unless it is "0".
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))

    End Sub

    Private Sub TextBoX2_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub

    ''' <summary>
    ''' The same two checks for the voucher type "from" box and its description label.
    ''' </summary>
    Private Sub TextBoX7_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBox7.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox7, Label21, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub

    Private Sub TextBoX8_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Mensaje(sentFuncion.descripcion_rango(TextBox8, Label33, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub


    ''' <summary>
    ''' CDate turns the text into a date and back into text in the current culture's format, which
    ''' also checks that it is a valid date. An unreadable "to" date also lands in the Catch and
    ''' shows the same "badly written" message.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBox15.Validated
        If TextBox15.Text.Trim.Length <> 0 Then
            Try
                Try
                    TextBox15.Text = CDate(TextBox15.Text)
                    If TextBox16.Text.Trim.Length <> 0 Then
                        If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                            Mensaje("La fecha desde debe ser menor")
                            TextBox15.Focus()
                        End If
                    End If
                Catch ex As Exception
                    Mensaje("La fecha esta mal escrita")
                    TextBox15.Focus()
                End Try
            Finally

            End Try
        End If
    End Sub

    ''' <summary>
    ''' IsDate guards the "from" value, so a bad From date does not raise here and only the To
    ''' date's own parse can reach the Catch.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBox16.Validated
        If TextBox16.Text.Trim.Length <> 0 Then
            Try
                TextBox16.Text = CDate(TextBox16.Text)
                If TextBox15.Text.Trim.Length <> 0 Then
                    If IsDate(TextBox15.Text) AndAlso CDate(TextBox15.Text) > CDate(TextBox16.Text) Then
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

    ''' <summary>
    ''' Asterisk loads today's date into the From box. Enter moves to the To date.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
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

    ''' <summary>
    ''' Enter moves straight to the print button, so Enter can be used to move through the whole
    ''' form up to printing.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            cmdImprimir.Focus()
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

            Case Keys.Up    'Flecha para arriba.
                TextBox10.Focus()

            Case Keys.Down 'Flecha para abajo.
                TextBox16.Focus()


        End Select
    End Sub

    ''' <summary>
    ''' Down from the last field wraps around to TextBox1, closing the arrow-key cycle.
    ''' </summary>
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown

        Select Case e.KeyCode

            Case Keys.Up    'Flecha para arriba.
                TextBox15.Focus()

            Case Keys.Down 'Flecha para abajo.
                TextBox1.Focus()


        End Select
    End Sub

#End Region

#Region "PROGRESS BAR"

    ''' <summary>
    ''' Builds day/month/year from Now with literal slashes, so the separator is always "/" whatever
    ''' the culture.
    ''' </summary>
    Private Function funFecha() As String
        Dim fecha As String
        fecha = Format(Now, "dd")
        fecha = fecha & "/" & Format(Now, "MM")
        fecha = fecha & "/" & Format(Now, "yyyy")
        funFecha = fecha
        'Fin de la funcion para controlar la fecha.

    End Function

#End Region

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub
End Class
End Namespace
