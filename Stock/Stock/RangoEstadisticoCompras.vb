' Builds a filtered purchases report. The form collects from/to pairs for SUCURSAL, PRODUCTOS bar
' codes, FAMILIA, LINEA, RUBRO, COLOR and TALLE, plus a movement date range and a product state,
' and hands them to a report viewer. Each code box has a "*" key that opens the BuscarCodigo
' lookup, which stores the picked key in campo_clave_tablas and binds the box to the matching
' number, while the Validated handlers fetch descriptions. The Mostrar click runs Validaciones,
' ArmarCondicion, MesesAfectados and then EstadisticoCompras, in that order, because the last step
' reads the condiciones, fechadesde and fechahasta fields that the others fill. Window state and
' the gradient colours are read from, and written back to, an XML settings file beside the
' assembly.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Reflection
Imports System.IO

Namespace stock
Partial Public Class RangoEstadisticoCompras
    Inherits System.Windows.Forms.Form

    Private SentInformes As New SentInformes.Informes
    ''' <summary>
    ''' Shared helper for every lookup, description, range check and state-code query in the form;
    ''' one instance serves all handlers.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion

    ''' <summary>
    ''' Filter text that ArmarCondicion rebuilds from scratch on each Mostrar. Every fragment starts
    ''' with "AND " and ends with a space, so pieces join by plain concatenation. An empty string
    ''' means no extra filter.
    ''' </summary>
    Private condiciones As String = ""
    Private orden As String = ""
    ''' <summary>
    ''' Key picked in the most recent lookup dialog. It is reset to 0 before each dialog, so a
    ''' cancelled lookup leaves 0, and the KeyPress handlers pass that value on to the binding and
    ''' description queries. The field is declared String but is assigned numbers, so it holds their
    ''' text form.
    ''' </summary>
    Private campo_clave_tablas As String
    ''' <summary>
    ''' Starts as a day/month prefix only. MesesAfectados completes it with a year or replaces it
    ''' with the typed date, and EstadisticoCompras reads it only after that step in
    ''' cmdMostrar_Click.
    ''' </summary>
    Private fechadesde As String = "01/01/"
    Private fechahasta As String = "31/12/"
    ''' <summary>
    ''' Colour names captured by ColorChanged and written back by the Closing handler under the
    ''' Color1 and Color2 keys.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _
                                    TopLeftColor.ColorChanged, _
                                    BottomRightColor.ColorChanged

        ' Refresh invalidates the whole form, so OnPaintBackground redraws the gradient at once
        ' with the new corner colour.
        Me.Refresh()

        ' The names are kept so Closing can write them to ElriVo.xml and Configuraciones can
        ' rebuild them from the stored name.
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' The base background paint is not called, so the gradient is the only background. It runs
    ''' diagonally from the top-left colour to the bottom-right colour across the client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim gradient As Drawing.Brush = Nothing
        ' The inner Try swallows any drawing error, such as the brush constructor rejecting a
        ' zero-width or zero-height client rectangle while the form is minimized. This keeps a
        ' failed paint from escaping the handler, and the outer Finally still disposes the brush
        ' whenever one was created.
        Try
            Try
                gradient = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
                      Me.TopLeftColor.Color, _
                      Me.BottomRightColor.Color, _
                      Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(gradient, Me.ClientRectangle)
            Catch
            End Try
        Finally
            If gradient IsNot Nothing Then gradient.Dispose()
        End Try
    End Sub

    Private Sub RangoEstadisticoCompras_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        ' The gradient is sized to ClientRectangle, so a resize must repaint the full area.
        ' Otherwise only the newly exposed strips would be redrawn, and the diagonal would not
        ' line up with the old part.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Restores window state and both gradient colours from ElriVo.xml next to the executing
    ''' assembly. The file must exist and contain configuration/Usuario, and every "add" child there
    ''' needs both a key and a value attribute, or this throws during Load.
    ''' </summary>
    Public Sub Configuraciones()

        ' The settings file is found from the executing assembly's folder rather than the working
        ' directory, so the same file is used however the program is started.
        Dim oPat As Assembly = Assembly.GetExecutingAssembly
        Dim sLoc As String = oPat.Location
        Dim sDIRini As String = sLoc
        sDIRini = Path.GetDirectoryName(sLoc)
        Dim oFInf As New IO.FileInfo(sDIRini & "\ElriVo.xml")
        Dim oXDoc As New XmlDocument

        oXDoc.Load(oFInf.FullName)
        Dim oNod As XmlNode

        ' Walks every child of configuration/Usuario. Comment nodes and other non-"add" nodes fail
        ' the Name test and are skipped. The three key tests are independent, so when the file
        ' repeats a key, the last node with that key wins.
        For Each oNod In oXDoc("configuration")("Usuario")
            If oNod.Name = "add" Then
                If oNod.Attributes.GetNamedItem("key").Value = "RangoEstadisticoCompras" Then
                    ' Only the exact text "1" maximizes the window; any other stored value gives a
                    ' normal window.
                    If oNod.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If oNod.Attributes.GetNamedItem("key").Value = "RangoEstadisticoComprasColor1" Then
                    ' Funcion.AColor turns the stored text back into a Color. The text is the same
                    ' Color.Name string that ColorChanged captures and Closing writes.
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(oNod.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If oNod.Attributes.GetNamedItem("key").Value = "RangoEstadisticoComprasColor2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(oNod.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the same three keys back into ElriVo.xml. Only existing "add" nodes are updated, so
    ''' a key missing from the file is never created. The file is saved even when no key matched.
    ''' </summary>
    Private Sub RangoEstadisticoCompras_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' Reloads the file from disk instead of keeping the document read at Load. The save
        ' therefore starts from the file's current content, including every key this form does not
        ' touch.
        Dim oPat As Assembly = Assembly.GetExecutingAssembly
        Dim sLoc As String = oPat.Location
        Dim sDIRini As String = sLoc
        sDIRini = Path.GetDirectoryName(sLoc)
        Dim oFInf As New IO.FileInfo(sDIRini & "\ElriVo.xml")
        Dim oXDoc As New XmlDocument
        Dim oNod As XmlNode

        oXDoc.Load(oFInf.FullName)

        For Each oNod In oXDoc("configuration")("Usuario")
            If oNod.Name = "add" Then
                If oNod.Attributes.GetNamedItem("key").Value = "RangoEstadisticoCompras" Then
                    ' Mirrors Configuraciones: "1" for maximized and "0" otherwise. A form closed
                    ' while minimized is therefore stored as "0" and reopens in a normal window.
                    If Me.WindowState = FormWindowState.Maximized Then
                        oNod.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        oNod.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If oNod.Attributes.GetNamedItem("key").Value = "RangoEstadisticoComprasColor1" Then
                    oNod.Attributes.GetNamedItem("value").Value = Color1
                End If
                If oNod.Attributes.GetNamedItem("key").Value = "RangoEstadisticoComprasColor2" Then
                    oNod.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        oXDoc.Save(oFInf.FullName)
    End Sub

    ''' <summary>
    ''' Styles only the direct children of elControl and hooks Salir to each of them. There is no
    ''' recursion, so controls nested inside a GroupBox or panel get neither the styling nor the
    ''' Escape handler.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim obj As New Funcion.Funcion

        ' Each size is the stored value plus a quarter point; for example, a TAMANO1 of 8 gives
        ' 8.25.
        Dim tam1 As Single = TAMANO1 + 0.25
        Dim tam2 As Single = TAMANO2 + 0.25
        Dim tam3 As Single = TAMANO3 + 0.25
        Dim tam4 As Single = TAMANO4 + 0.25

        Dim d As Control
        For Each d In elControl.Controls
            ' Salir is added on every call, so calling AsignarEventos twice would attach it twice.
            ' Load calls it once.
            AddHandler d.KeyPress, AddressOf Salir
            ' Matching is by the runtime type's short Name. A control class whose name is not in
            ' these tests keeps its designer font and colour. The tests are separate Ifs, not
            ' ElseIf, so one control can match more than one of them.
            If d.GetType.Name = "TextBox" Or d.GetType.Name = "RadioButton" Or d.GetType.Name = "TxtConta" Or d.GetType.Name = "ComboBox" Then
                d.Font = New System.Drawing.Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' ColorRed, ColorGreen and ColorBlue split the stored colour into channels. CByte
                ' throws an overflow error if any returned value lies outside 0 to 255.
                d.ForeColor = Drawing.Color.FromArgb(CByte(obj.ColorRed(CONCOLOR1)), CByte(obj.ColorGreen(CONCOLOR1)), CByte(obj.ColorBlue(CONCOLOR1)))
            End If
            If d.GetType.Name = "Label" Or d.GetType.Name = "GroupBox" Then
                d.Font = New System.Drawing.Font("Microsoft Sans Serif", tam2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                d.ForeColor = Drawing.Color.FromArgb(CByte(obj.ColorRed(CONCOLOR2)), CByte(obj.ColorGreen(CONCOLOR2)), CByte(obj.ColorBlue(CONCOLOR2)))
            End If
            If d.GetType.Name = "CheckBox" Then
                d.Font = New System.Drawing.Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                d.ForeColor = Drawing.Color.FromArgb(CByte(obj.ColorRed(CONCOLOR4)), CByte(obj.ColorGreen(CONCOLOR4)), CByte(obj.ColorBlue(CONCOLOR4)))
            End If
            If d.GetType.Name = "Button" Then
                d.Font = New System.Drawing.Font("Microsoft Sans Serif", tam3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                d.ForeColor = Drawing.Color.FromArgb(CByte(obj.ColorRed(CONCOLOR3)), CByte(obj.ColorGreen(CONCOLOR3)), CByte(obj.ColorBlue(CONCOLOR3)))
            End If
            ' A ComboBox already matched the first test, so these later assignments replace tam1
            ' and CONCOLOR1 with tam3 and CONCOLOR3 for it.
            If d.GetType.Name = "ComboBox" Then
                d.Font = New System.Drawing.Font("Microsoft Sans Serif", tam3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                d.ForeColor = Drawing.Color.FromArgb(CByte(obj.ColorRed(CONCOLOR3)), CByte(obj.ColorGreen(CONCOLOR3)), CByte(obj.ColorBlue(CONCOLOR3)))
            End If
        Next
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Asc gives the key's character code, and 27 is Escape. Since this handler sits on every
        ' top-level control, Escape in any of them closes the form, which also runs the Closing
        ' handler that saves settings.
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 27 Then ' SI PRESIONO LA TECLA ESCAPE
            Me.Close()
        End If
    End Sub

    Sub Mensaje(ByVal mensaje_desplegar As String)
        ' A message of exactly "0" is dropped. The Validated handlers pass the return values of
        ' sentFuncion's range helpers straight in, so "0" serves as the nothing-to-show value.
        If mensaje_desplegar = "0" Then
            Exit Sub
        Else
            ' Every message reuses the one WinPopup1 control, setting its title, text and display
            ' flags each time before it shows.
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' Resets every range box and description label, puts today's short date in both date boxes,
    ''' and rebuilds the product state list.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""

        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""
        ' Both date boxes start at today. A Mostrar with no date edits therefore gives
        ' MesesAfectados two equal filled dates and reports a single day.
        TextBox15.Text = Now.ToShortDateString
        TextBox16.Text = Now.ToShortDateString

        Label6.Text = ""
        Label7.Text = ""
        Label10.Text = ""
        Label11.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        Label21.Text = ""
        Label22.Text = ""
        Label25.Text = ""
        Label27.Text = ""
        Label3.Text = ""
        Label9.Text = ""
        Label17.Text = ""
        Label18.Text = ""

        ComboBox3.Items.Clear()
        cargarcombobox3()
        ComboBox3.SelectedIndex = 0

        ' Assigns the number 0, which is stored as the text "0" in this String field.
        campo_clave_tablas = 0
        TextBox1.Focus()

    End Sub

    ''' <summary>
    ''' Sets captions at run time. The three product-attribute label pairs build their wording from
    ''' PRODUCTO1, PRODUCTO2 and PRODUCTO3, so those values must be set before Load calls this.
    ''' </summary>
    Sub texto()
        Label1.Text = "Desde Sucursal"
        Label12.Text = "Hasta Sucursal"
        Label2.Text = "Desde Codigo"
        Label13.Text = "Hasta Codigo"
        Label4.Text = "Desde " & PRODUCTO1
        Label28.Text = "Hasta " & PRODUCTO1
        Label5.Text = "Desde " & PRODUCTO2
        Label29.Text = "Hasta " & PRODUCTO2
        Label26.Text = "Desde " & PRODUCTO3
        Label30.Text = "Hasta " & PRODUCTO3
        Label14.Text = "Desde Color"
        Label15.Text = "Hasta Color"
        Label23.Text = "Desde Talle"
        Label24.Text = "Hasta Talle"
        Label8.Text = "Desde Fecha Mov."
        Label32.Text = "Hasta Fecha Mov."
        ' When CheckBox3 is checked, ArmarCondicion skips every range filter at once.
        CheckBox3.Text = "TODOS"

        ' The ampersand makes M and L the Alt access keys of the two buttons.
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub

    Private Sub cargarcombobox3()
        Dim sSQLestado As String
        Dim x As New BD.ABD
        Dim cn As SqlConnection
        Dim SqlEstado As New System.Data.SqlClient.SqlCommand
        Dim drEstado As SqlDataReader
        ComboBox3.Items.Add("TODOS")
        cn = x.Abrir
        sSQLestado = ""
        sSQLestado = "SELECT CODESTADOPRODUCTO AS CODIGO, DESESTADOPRODUCTO AS ESTADO FROM ESTADOPRODUCTO WHERE CODEMPRESA = @CODEMPRESA "
        Try
            SqlEstado = New SqlClient.SqlCommand(sSQLestado, cn)
            SqlEstado.Parameters.AddWithValue("@CODEMPRESA", EmpCodigo)
            ' If ExecuteReader throws, the outer Finally still returns the connection through
            ' x.Cerrar, and the exception then reaches Limpiar and its caller.
            drEstado = SqlEstado.ExecuteReader
            Try
                ' Errors while reading rows are swallowed by the empty Catch, which keeps the
                ' states already added. The reader is closed in the inner Finally before the outer
                ' Finally releases the connection.
                Do While drEstado.Read
                    ComboBox3.Items.Add(drEstado("ESTADO"))
                Loop
            Catch ex As Exception
            Finally
                drEstado.Close()
            End Try

        Finally
            x.Cerrar(cn)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here. AsignarEventos styles the controls, Limpiar fills the state list and
    ''' selects index 0, texto sets captions, and Configuraciones runs last, so a missing or
    ''' malformed settings file throws only after the rest of the form is set up.
    ''' </summary>
    Private Sub RangoEstadisticoCompras_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Opens the generic BuscarCodigo lookup modally. The four shared names (CodigoBus,
    ''' NumCodigoBus, DescripcionBus and NombretablaBus) are assigned before ShowDialog so they are
    ''' in place while the dialog runs. On OK, campo_clave_tablas takes the picked CodBuscar; on any
    ''' other result it stays 0.
    ''' </summary>
    Sub buscar(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, _
                ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)
        Dim frmBuscar As New BuscarCodigo
        campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        frmBuscar.Text = nombre_tabla
        frmBuscar.ShowDialog()
        If frmBuscar.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim result As parametros = frmBuscar.ResultadoBusqueda()
            campo_clave_tablas = result.CodBuscar
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' after its result has been read.
        frmBuscar.Dispose()
    End Sub

    ''' <summary>
    ''' Follows the same set-globals, show, read-key, dispose sequence as buscar, with a different
    ''' variable name for the dialog.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, _
              ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal where As String = "", Optional ByVal ordenbusqueda As Long = 0)
        Dim buscar As New BuscarCodigo
        campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        buscar.Text = nombre_tabla
        buscar.ShowDialog()
        If buscar.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim result As parametros = buscar.ResultadoBusqueda()
            campo_clave_tablas = result.CodBuscar
        End If
        buscar.Dispose()
    End Sub

    ''' <summary>
    ''' Product lookup over PRODUCTOS joined to RUBRO, COLOR and TALLE, with a composite description
    ''' as the displayed text. The inner join lists only products whose CODRUBRO matches a RUBRO
    ''' row. The outer joins combined with ISNULL keep products that have no colour or size, showing
    ''' empty parts instead of a NULL description.
    ''' </summary>
    Sub buscar_producto()
        Dim buscar As New BuscarCodigo
        Dim sent As New Funcion.Funcion
        campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - ' + ISNULL(RTRIM(R.DESRUBRO),'') + ' - ' + ISNULL(RTRIM(C.DESCOLOR),'') + ' - ' + ISNULL(RTRIM(T.DESTALLE),'')"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN RUBRO R ON P.CODRUBRO=R.CODRUBRO LEFT OUTER JOIN COLOR C ON P.NUMCOLOR=C.NUMCOLOR AND P.COL_CODEMPRESA=C.CODEMPRESA LEFT OUTER JOIN TALLE T ON P.TAL_CODEMPRESA=T.CODEMPRESA AND P.NUMTALLE=T.NUMTALLE"
        buscar.sentencia_where = "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA ="
        buscar.Text = "PRODUCTOS"
        buscar.ShowDialog()
        If buscar.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim result As parametros = buscar.ResultadoBusqueda()
            campo_clave_tablas = result.CodBuscar
        End If
        buscar.Dispose()
    End Sub

    ''' <summary>
    ''' Enter (13) moves to the next box in the entry order 1, 2, 3, 4, 7, 8, 9, 10, 11, 12, 5, 6,
    ''' 13, 14, 15, 16, and from TextBox16 on to Mostrar. The "*" key (42) opens the SUCURSAL lookup
    ''' instead of typing an asterisk.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox2.Focus()
        End If
        If tecla = 42 Then
            Dim ds As New DataSet
            buscar("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 1)
            ' Old bindings are cleared first because adding a second binding to the same Text
            ' property throws.
            Me.TextBox1.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ' DsRecorrerTabla fetches NUMSUCURSAL for the chosen CODSUCURSAL key. Binding Text to
            ' its Table.NUMCODIGO column puts the branch number, not the internal key, in the box,
            ' and that number is what ArmarCondicion filters on.
            ds = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            Me.TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label6.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            ' A description result of "0" is shown as an empty label.
            If Label6.Text = "0" Then Label6.Text = ""
            ' Handled stops the asterisk from being typed into the box.
            e.Handled = True
        End If
        ' Code 0 is the null character and is swallowed.
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox3.Focus()
        End If
        If tecla = 42 Then
            Dim ds As New DataSet
            buscar("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 1)
            Me.TextBox2.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            Me.TextBox2.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label7.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            If Label7.Text = "0" Then Label7.Text = ""
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox4.Focus()
        End If
        If tecla = 42 Then
            Dim ds As New DataSet
            ' Product boxes use the joined product lookup and then map the CODPRODUCTO key to
            ' CODIGOBARRA. The box therefore holds the bar code that Validaciones and
            ' ArmarCondicion compare.
            buscar_producto()
            Me.TextBox3.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            Me.TextBox3.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label10.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            If Label10.Text = "0" Then Label10.Text = ""
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox7.Focus()
        End If
        If tecla = 42 Then
            Dim ds As New DataSet
            buscar_producto()
            Me.TextBox4.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            Me.TextBox4.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label11.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            If Label11.Text = "0" Then Label11.Text = ""
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox6.Focus()
        End If
        If tecla = 42 Then
            Dim ds As New DataSet
            ' COLOR and TALLE pass NUMCOLOR or NUMTALLE as both the key column and the shown
            ' number, so the box value is the key itself.
            buscar("COLOR", "DESCOLOR", "NUMCOLOR", "NUMCOLOR", 2)
            Me.TextBox5.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMCOLOR", "COLOR", "NUMCOLOR", campo_clave_tablas, EmpCodigo)
            Me.TextBox5.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label3.Text = sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", campo_clave_tablas, EmpCodigo)
            If Label3.Text = "0" Then Label3.Text = ""
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox13.Focus()
        End If
        If tecla = 42 Then
            Dim ds As New DataSet
            buscar("COLOR", "DESCOLOR", "NUMCOLOR", "NUMCOLOR", 2)
            Me.TextBox6.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMCOLOR", "COLOR", "NUMCOLOR", campo_clave_tablas, EmpCodigo)
            Me.TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label9.Text = sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", campo_clave_tablas, EmpCodigo)
            If Label9.Text = "0" Then Label9.Text = ""
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox8.Focus()
        End If
        If tecla = 42 Then
            Dim ds As New DataSet
            ' FAMILIA follows the SUCURSAL pattern, as do LINEA and RUBRO below: the CODxxx column
            ' is the lookup key, while the NUMxxx column is what the box shows and what gets
            ' filtered.
            buscar("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", 1)
            Me.TextBox7.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, EmpCodigo)
            Me.TextBox7.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label19.Text = sentFuncion.Descripcion_Tabla("DESFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, EmpCodigo)
            If Label19.Text = "0" Then Label19.Text = ""
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox9.Focus()
        End If
        If tecla = 42 Then
            Dim ds As New DataSet
            buscar("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", 1)
            Me.TextBox8.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, EmpCodigo)
            Me.TextBox8.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label20.Text = sentFuncion.Descripcion_Tabla("DESFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, EmpCodigo)
            If Label20.Text = "0" Then Label20.Text = ""
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox10.Focus()
        End If
        If tecla = 42 Then
            Dim ds As New DataSet
            buscar("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", 1)
            Me.TextBox9.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
            Me.TextBox9.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label21.Text = sentFuncion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
            If Label21.Text = "0" Then Label21.Text = ""
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox11.Focus()
        End If
        If tecla = 42 Then
            Dim ds As New DataSet
            buscar("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", 1)
            Me.TextBox10.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
            Me.TextBox10.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label22.Text = sentFuncion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
            If Label22.Text = "0" Then Label22.Text = ""
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox12.Focus()
        End If
        If tecla = 42 Then
            Dim ds As New DataSet
            buscar("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", 1)
            Me.TextBox11.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
            Me.TextBox11.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label25.Text = sentFuncion.Descripcion_Tabla("DESRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
            If Label25.Text = "0" Then Label25.Text = ""
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            ' Enter in the last RUBRO box jumps to TextBox5, the first COLOR box. Navigation
            ' follows the entry order rather than the control numbering.
            TextBox5.Focus()
        End If
        If tecla = 42 Then
            Dim ds As New DataSet
            buscar("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", 1)
            Me.TextBox12.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
            Me.TextBox12.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label27.Text = sentFuncion.Descripcion_Tabla("DESRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
            If Label27.Text = "0" Then Label27.Text = ""
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox14.Focus()
        End If
        If tecla = 42 Then
            Dim ds As New DataSet
            buscar("TALLE", "DESTALLE", "NUMTALLE", "NUMTALLE", 2)
            Me.TextBox13.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMTALLE", "TALLE", "NUMTALLE", campo_clave_tablas, EmpCodigo)
            Me.TextBox13.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label17.Text = sentFuncion.Descripcion_Tabla("DESTALLE", "TALLE", "NUMTALLE", campo_clave_tablas, EmpCodigo)
            If Label17.Text = "0" Then Label17.Text = ""
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox15.Focus()
        End If
        If tecla = 42 Then
            Dim ds As New DataSet
            buscar("TALLE", "DESTALLE", "NUMTALLE", "NUMTALLE", 2)
            Me.TextBox14.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMTALLE", "TALLE", "NUMTALLE", campo_clave_tablas, EmpCodigo)
            Me.TextBox14.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            Label18.Text = sentFuncion.Descripcion_Tabla("DESTALLE", "TALLE", "NUMTALLE", campo_clave_tablas, EmpCodigo)
            If Label18.Text = "0" Then Label18.Text = ""
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Filters keystrokes in the date box. Any character other than a digit, "/", Backspace, Enter,
    ''' space or "*" becomes 0 and is then discarded through Handled.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        Dim teclapermitida As Object = "/0123456789" & Chr(Keys.Back) & vbCr & " *"
        If InStr(teclapermitida, Chr(tecla)) = 0 Then
            tecla = 0
        End If
        ' The test uses the text length before the key lands, and the "/" goes at the end of the
        ' text. Typing the digits 1, 2, 3, 4 and 5 into an empty box therefore gives 12/34/5.
        If tecla >= 48 And tecla <= 57 And (TextBox15.Text.Length = 2 Or TextBox15.Text.Length = 5) Then TextBox15.AppendText("/")
        If tecla = 13 Then
            TextBox16.Focus()
        End If
        ' "*" fills in today's date and is then turned into 0, so the asterisk itself is not
        ' typed.
        If tecla = 42 Then
            Mensaje("Fecha de hoy cargada como fecha desde")
            TextBox15.Text = Now.ToShortDateString
            tecla = 0
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        Dim teclapermitida As Object = "/0123456789*" & Chr(Keys.Back) & vbCr & " *"
        If InStr(teclapermitida, Chr(tecla)) = 0 Then
            tecla = 0
        End If
        If tecla >= 48 And tecla <= 57 And (TextBox16.Text.Length = 2 Or TextBox16.Text.Length = 5) Then TextBox16.AppendText("/")
        ' The same filtering, slash insertion and "*" shortcut apply to the to date, except that
        ' Enter moves focus to the Mostrar button.
        If tecla = 13 Then
            cmdMostrar.Focus()
        End If
        If tecla = 42 Then
            Mensaje("Fecha de hoy cargada como fecha hasta")
            TextBox16.Text = Now.ToShortDateString
            tecla = 0
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Arrow keys walk the same order as Enter, with Up stepping back. Up in TextBox1 wraps to the
    ''' last date box, and Down in TextBox16 wraps back to TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up from the first COLOR box goes back to the last RUBRO box, mirroring the Enter order.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox13.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox12.Focus()
        End Select
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox14.Focus()
        End Select
    End Sub

    Private Sub TextBox14_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                TextBox15.Focus()
        End Select
    End Sub

    Private Sub TextBox15_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox14.Focus()
            Case Keys.Down
                TextBox16.Focus()
        End Select
    End Sub

    Private Sub TextBox16_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click

        ' Validaciones also rewrites the date boxes through CDate, so MesesAfectados reads
        ' normalized text. When it returns False, nothing else runs and condiciones and the dates
        ' keep their values from the previous Mostrar.
        If Validaciones() Then
            ArmarCondicion()
            MesesAfectados()
            EstadisticoCompras()
        End If

    End Sub

    ''' <summary>
    ''' For each range pair: both boxes filled gives &gt;= and &lt;=, only the from box gives &gt;=,
    ''' only the to box gives &lt;=, and neither adds nothing. Values are trimmed, single quotes are
    ''' doubled, and the result is wrapped in quotes. For example, TextBox1 "3" with TextBox2 empty
    ''' produces "AND S.NUMSUCURSAL &gt;= '3' ".
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""

        ' A checked CheckBox3 drops every range filter; the product state filter after this block
        ' still applies.
        If CheckBox3.Checked = False Then
            'SUCURSAL
            If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
            End If

            'PRODUCTO
            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND P.CODIGOBARRA >= '" & TextBox3.Text.Trim.Replace("'", "''") & "' AND P.CODIGOBARRA <= '" & TextBox4.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND P.CODIGOBARRA >= '" & TextBox3.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND P.CODIGOBARRA <= '" & TextBox4.Text.Trim.Replace("'", "''") & "' "
            End If

            'FAMILIA
            If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND F.NUMFAMILIA >= '" & TextBox7.Text.Trim.Replace("'", "''") & "' AND F.NUMFAMILIA <= '" & TextBox8.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND F.NUMFAMILIA >= '" & TextBox7.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND F.NUMFAMILIA <= '" & TextBox8.Text.Trim.Replace("'", "''") & "' "
            End If

            'LINEA
            If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND L.NUMLINEA >= '" & TextBox9.Text.Trim.Replace("'", "''") & "' AND L.NUMLINEA <= '" & TextBox10.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND L.NUMLINEA >= '" & TextBox9.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox9.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND L.NUMLINEA <= '" & TextBox10.Text.Trim.Replace("'", "''") & "' "
            End If

            'RUBRO
            If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND R.NUMRUBRO >= '" & TextBox11.Text.Trim.Replace("'", "''") & "' AND R.NUMRUBRO <= '" & TextBox12.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND R.NUMRUBRO >= '" & TextBox11.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox11.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND R.NUMRUBRO <= '" & TextBox12.Text.Trim.Replace("'", "''") & "' "
            End If

            'COLOR
            If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND CO.NUMCOLOR >='" & TextBox5.Text.Trim.Replace("'", "''") & "' AND CO.NUMCOLOR <='" & TextBox6.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox5.Text.Trim.Length > 0 And TextBox6.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND CO.NUMCOLOR >='" & TextBox5.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox5.Text.Trim.Length = 0 And TextBox6.Text.Trim.Length > 0 Then
                condiciones = condiciones & "AND CO.NUMCOLOR <='" & TextBox6.Text.Trim.Replace("'", "''") & "' "
            End If

            'TALLE
            If TextBox13.Text.Trim.Length <> 0 And TextBox14.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND T.NUMTALLE  >='" & TextBox13.Text.Trim.Replace("'", "''") & "' AND T.NUMTALLE <='" & TextBox14.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox13.Text.Trim.Length > 0 And TextBox14.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND T.NUMTALLE >='" & TextBox13.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox13.Text.Trim.Length = 0 And TextBox14.Text.Length > 0 Then
                condiciones = condiciones & "AND T.NUMTALLE <='" & TextBox14.Text.Trim.Replace("'", "''") & "' "
            End If
        End If
        If ComboBox3.Text <> "TODOS" Then
            Dim CodEstado As Long
            CodEstado = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "ESTADOPRODUCTO", "DESESTADOPRODUCTO", ComboBox3.Text, EmpCodigo)
            condiciones = condiciones & "AND P.CODESTADOPRODUCTO = " & CodEstado & " "
        End If
    End Sub

    ''' <summary>
    ''' Fills fechadesde and fechahasta. Both boxes empty gives the whole current year. Only a from
    ''' date runs to 31/12 of that date's year. Only a to date starts at 01/01 of its year. Both
    ''' filled are used as they stand. The year is always the last four characters taken by
    ''' Funcion.Cadenas.Derecha, so the short date text is expected to end in a four-digit year.
    ''' </summary>
    Sub MesesAfectados()
        If TextBox15.Text.Trim = "" And TextBox16.Text.Trim = "" Then
            fechadesde = "01/01/" & Funcion.Cadenas.Derecha(DateTime.Now.ToShortDateString(), 4)
            fechahasta = "31/12/" & Funcion.Cadenas.Derecha(DateTime.Now.ToShortDateString(), 4)
        Else

            If TextBox16.Text.Trim = "" Then
                fechadesde = TextBox15.Text
                fechahasta = "31/12/" & Funcion.Cadenas.Derecha(TextBox15.Text, 4)
            Else
                If TextBox15.Text.Trim = "" Then
                    fechadesde = "01/01/" & Funcion.Cadenas.Derecha(TextBox16.Text, 4)
                    fechahasta = TextBox16.Text
                Else
                    fechadesde = TextBox15.Text
                    fechahasta = TextBox16.Text
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Checks each pair only when both sides are filled and stops at the first failure, showing a
    ''' message and focusing the to box, or the date box in error.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' The SUCURSAL, product, FAMILIA, LINEA and RUBRO pairs compare as strings. A from of
            ' "9" with a to of "10" therefore fails, because "9" sorts after "1".
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If TextBox3.Text > TextBox4.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            If TextBox7.Text > TextBox8.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox8.Focus()
                Return False
            End If
        End If
        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            If TextBox9.Text > TextBox10.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox10.Focus()
                Return False
            End If
        End If

        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
            If TextBox11.Text > TextBox12.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox12.Focus()
                Return False
            End If
        End If
        If (TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0) Then
            ' COLOR and TALLE compare numerically through Val when both sides are numeric, so 9 to
            ' 10 passes here. Non-numeric or mixed text falls back to string comparison.
            If ((IsNumeric(TextBox5.Text) And IsNumeric(TextBox6.Text))) Then
                If (Val(TextBox5.Text) > Val(TextBox6.Text)) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox6.Focus()
                    Return False
                End If
            Else
                If TextBox5.Text > TextBox6.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox6.Focus()
                    Return False
                End If
            End If
        End If
        If (TextBox13.Text.Trim.Length <> 0 And TextBox14.Text.Trim.Length <> 0) Then
            If ((IsNumeric(TextBox13.Text) And IsNumeric(TextBox14.Text))) Then
                If (Val(TextBox13.Text) > Val(TextBox14.Text)) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox14.Focus()
                    Return False
                End If
            Else
                If TextBox13.Text > TextBox14.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox14.Focus()
                    Return False
                End If
            End If
        End If
        ' Each filled date box is parsed with CDate under the current culture and written back as
        ' that culture's short date text, so later steps see normalized dates.
        If TextBox15.Text.Trim.Length <> 0 Or TextBox16.Text.Trim.Length <> 0 Then
            If TextBox15.Text.Trim <> "" Then
                Try
                    TextBox15.Text = CDate(TextBox15.Text)
                Catch e As Exception
                    Mensaje("La Fecha Desde esta mal escrita")
                    TextBox15.Focus()
                    Return False
                End Try
            End If
            If TextBox16.Text.Trim <> "" Then
                Try
                    TextBox16.Text = CDate(TextBox16.Text)
                Catch e As Exception
                    Mensaje("La Fecha Hasta esta mal escrita")
                    TextBox16.Focus()
                    Return False
                End Try
            End If
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                ' Equal dates pass; only a to date strictly earlier than the from date fails.
                If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                    Mensaje("La fecha desde debe ser Menor")
                    TextBox16.Focus()
                    Return False
                End If
            End If
        End If
        Return True
    End Function

    Private Sub TextBox1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' On leaving a box, the box and its label go to descripcion_rango, and the pair goes to
        ' validacion_rango_informe. Each returns text that Mensaje shows unless it is "0".
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label6, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub

    Private Sub TextBoX2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label7, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' The field text passed for products starts with "PRODUCTOACTIVO = 1 AND", the same
        ' active-product condition used in the product lookup's sentencia_where.
        Mensaje(sentFuncion.descripcion_rango(TextBox3, Label10, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox4, Label11, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox4))
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox5, Label3, "NUMCOLOR", "COLOR", "DESCOLOR", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox5, TextBox6))
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox6, Label9, "NUMCOLOR", "COLOR", "DESCOLOR", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox5, TextBox6))
    End Sub

    Private Sub TextBoX7_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox7, Label19, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub

    Private Sub TextBoX8_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox8, Label20, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox8))
    End Sub

    Private Sub TextBoX9_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox9, Label21, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox9, TextBox10))
    End Sub

    Private Sub TextBoX10_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox10, Label22, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox9, TextBox10))
    End Sub

    Private Sub TextBoX11_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox11, Label25, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub

    Private Sub TextBoX12_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox12, Label27, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox11, TextBox12))
    End Sub

    Private Sub TextBox13_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox13, Label17, "NUMTALLE", "TALLE", "DESTALLE", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox13, TextBox14))
    End Sub

    Private Sub TextBox14_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox14, Label18, "NUMTALLE", "TALLE", "DESTALLE", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox13, TextBox14))
    End Sub

    ''' <summary>
    ''' Unlike Validaciones, which only reports problems, this handler clears the from box and
    ''' refocuses it when the date does not parse or is later than the to date.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        If TextBox15.Text.Trim.Length <> 0 Then
            Try
                TextBox15.Text = CDate(TextBox15.Text)
                If TextBox16.Text.Trim.Length <> 0 Then
                    If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                        Mensaje("La fecha desde debe ser menor")
                        TextBox15.Text = ""
                        TextBox15.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox15.Text = ""
                TextBox15.Focus()
            End Try
        End If
    End Sub

    Private Sub TextBox16_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If TextBox16.Text.Trim.Length <> 0 Then
            Try
                TextBox16.Text = CDate(TextBox16.Text)
                If TextBox15.Text.Trim.Length <> 0 Then
                    ' The to box is cleared when it is earlier than the from date, or when the
                    ' last four characters, the year, differ from the from box. This keeps both
                    ' dates in one calendar year, as MesesAfectados also assumes when it pads a
                    ' single date.
                    If CDate(TextBox15.Text) > CDate(TextBox16.Text) Then
                        Mensaje("La fecha Hasta debe ser mayor")
                        TextBox16.Text = ""
                        TextBox16.Focus()
                    ElseIf Funcion.Cadenas.Derecha(TextBox15.Text, 4) <> Funcion.Cadenas.Derecha(TextBox16.Text, 4) Then
                        Mensaje("La Fecha Hasta debe estar dentro del mismo año")
                        TextBox16.Text = ""
                        TextBox16.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox16.Text = ""
                TextBox16.Focus()
            End Try
        Else
            ' An empty to box is refilled with today's date when focus leaves it. The error
            ' branches above leave it empty instead.
            TextBox16.Text = Now.ToShortDateString
        End If
    End Sub

    Private Sub TextBox15_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub
    ''' <summary>
    ''' Shows the amounts bought of each product in each branch and month from fechadesde to
    ''' fechahasta, for the ranges of condiciones.
    ''' </summary>
    Private Sub EstadisticoCompras()
        ' A new viewer form and a new report are created on every Mostrar and shown non-modally,
        ' so several report windows can be open at once.
        Ver = New VerInformes
        reporte = New Reportes.infEstadisticoComprasImportePorSucursal
        ' informe.infEstadisticoComprasImporte receives the date strings and the condiciones
        ' fragment exactly as built, and its result becomes the report's data source before the
        ' report is attached to the viewer.
        reporte.SetDataSource(informe.infEstadisticoComprasImporte(fechadesde, fechahasta, condiciones))
        ' The group tree panel is hidden, and the viewer is maximized before Show.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
End Class
End Namespace
