' Part of the production stock-adjustment form: it paints the gradient background, keeps the two
' gradient colours per form in an XML settings file, and resets the form for a new entry. On load,
' Texto sets captions, fonts and working tables and hooks the Escape key, then Nuevo clears every
' input through Limpiar, fills in the current user, date and default currency, and switches the
' buttons into editing mode. Colour changes are kept in Color1 and Color2, which _Closing writes
' back to the "Usuario" section of OndaNet.xml under keys made from the form's Name plus "Color1"
' or "Color2". HabilitarBotones and DeshabilitarBotones switch between browsing and editing button
' states.
Imports System.ComponentModel

Namespace Stock
Partial Public Class AjustesProduccion
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"
#End Region

#Region "Funciones Graficas"
    ''' <summary>
    ''' Refresh repaints through OnPaintBackground with the new colours, and the colour names are
    ''' stored in Color1 and Color2 so that _Closing can save them to the settings file.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' Any exception is swallowed, for example the one LinearGradientBrush throws for an empty
    ''' rectangle when the form is minimized. The Finally block disposes the brush on every path.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush = Nothing
        Try
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            If b IsNot Nothing Then b.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Grid styles are rebuilt for the new size and any error is ignored. The form is then
    ''' repainted so the gradient stretches across the new client area.
    ''' </summary>
    Private Sub Ajustes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads OndaNet.xml from the folder of the executing assembly and scans the children of
    ''' configuration/Usuario. An "add" node whose key is Name &amp; "Color1", such as
    ''' "AjustesProduccionColor1", sets TopLeftColor, and Name &amp; "Color2" sets BottomRightColor.
    ''' There is no error handling, so a missing file or section raises an exception.
    ''' </summary>
    Private Sub Configuraciones()
        Dim assem As Reflection.Assembly
        assem = Reflection.Assembly.GetExecutingAssembly()
        Dim sPath As String = assem.Location
        Dim swPath As String = sPath
        swPath = System.IO.Path.GetDirectoryName(sPath)
        Dim fiArchivoDB As New System.IO.FileInfo(swPath & "\OndaNet.xml")
        Dim a As New Xml.XmlDocument
        a.Load(fiArchivoDB.FullName)
        Dim n As Xml.XmlNode
        For Each n In a.Item("configuration").Item("Usuario")
            If n.Name = "add" Then
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Color.FromName(n.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Color.FromName(n.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Texto must run first so that the tables, captions and key handler exist before Nuevo clears
    ''' the form and starts a blank entry.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Texto()
        Me.Nuevo()
    End Sub

    ''' <summary>
    ''' Only updates keys that already exist in the Usuario section; missing keys are not added. The
    ''' whole file is loaded, edited in memory and saved back on every close.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        Dim assem As Reflection.Assembly
        assem = Reflection.Assembly.GetExecutingAssembly()
        Dim sPath As String = assem.Location
        Dim swPath As String = sPath
        swPath = System.IO.Path.GetDirectoryName(sPath)
        Dim fiArchivoDB As New System.IO.FileInfo(swPath & "\OndaNet.xml")
        Dim a As New Xml.XmlDocument
        a.Load(fiArchivoDB.FullName)
        Dim n As Xml.XmlNode
        For Each n In a.Item("configuration").Item("Usuario")
            If n.Name = "add" Then
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    n.Attributes.GetNamedItem("value").Value = Color1
                End If
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    n.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        a.Save(fiArchivoDB.FullName)
    End Sub
#End Region

#Region "Funciones Generales"
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. Asc of the Escape character is 27, which equals
    ''' Keys.Escape. In editing mode, where cmdCancelar is enabled, Escape cancels the edit;
    ''' otherwise it closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim n As Short
        n = Asc(e.KeyChar)
        If n = Keys.Escape Then
            If cmdCancelar.Enabled = True Then
                Me.Cancelar()
            Else
                Me.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Blanks every header, total and detail field, empties detAjustes and the grid, and restores
    ''' defaults such as "En menos", an unchecked production box and EstadoDetalle 0.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        Textbox4.Text = ""
        TextBox6.Text = ""
        Fecha1.Text = ""
        Fecha1.ResetText()
        TextBox7.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox5.Text = ""
        TextBox5.Tag = Nothing
        Label14.Text = ""
        detAjustes.Rows.Clear()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda19.Text = ""
        TxtMoneda34.Text = ""
        Label1.Text = ""
        Label7.Text = ""
        Label20.Text = ""
        Label29.Text = ""
        Label88.Text = ""
        Label89.Text = ""
        RadioButton2.Checked = True
        cmdGrabar.Text = ""
        EstadoDetalle = 0
        RadioButton1.Enabled = True
        RadioButton2.Enabled = True
        FlatCheckBox1.Checked = False
        FlatCheckBox1.Text = "Sin Producción"

        ' The date comes from the database server, formatted with style 103 (dd/mm/yyyy), and is
        ' parsed by CDate under the current culture.
        Fecha1.Text = CDate(funcion.Descripcion_Tabla("''), " & _
                                          "CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---" _
                                          , "", "", "", EmpCodigo))
        'campos nuevos
        actualizarProduccion = False
        ' Also resets the detail entry area, which brings Volcar1 back to the front.
        limpiarDetalle()
    End Sub
    ''' <summary>
    ''' Bindings must be cleared before rebinding, because adding a second binding for the same
    ''' property of a control throws.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        Textbox4.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        Label1.DataBindings.Clear()
        Label7.DataBindings.Clear()
        Label14.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label29.DataBindings.Clear()
        Label88.DataBindings.Clear()
        Label89.DataBindings.Clear()
        RadioButton1.DataBindings.Clear()

    End Sub
    ''' <summary>
    ''' Same as LimpiarDatabinds for the currency boxes. TxtMoneda34 is not unbound here, although
    ''' Limpiar blanks it.
    ''' </summary>
    Private Sub LimpiarDatabindsMoneda()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        TxtMoneda19.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Clears only the inputs for one detail line, leaving the header and the detAjustes rows
    ''' untouched.
    ''' </summary>
    Private Sub limpiarDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda19.Text = ""
        TxtMoneda6.Text = ""

    End Sub
    ''' <summary>
    ''' Creates fresh, empty CODIGO, DESCRIPCION and PRODUCTO tables each time it runs, so it
    ''' belongs in form load before anything fills them.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDatos = New DataTable("PRODUCTO")
        Label5.Text = "Depósito*"
        Label2.Text = "Comprobante*"
        Label3.Text = "Numero"
        Label4.Text = "Fecha"
        Label6.Text = "Moneda*"
        Label9.Text = "Cotización"
        Label8.Text = "Producto*"
        Label10.Text = "Cantidad"
        Label11.Text = "Costo"
        Label13.Text = "Sub Total"
        Label18.Text = "Total"
        Label28.Text = "Concepto*"
        RadioButton1.Text = "En mas (+)"
        RadioButton2.Text = "En menos (-)"
        Label12.Text = "Lote*"
        FlatCheckBox1.Text = "Sin Producción"
        FlatCheckBox2.Text = "Sin Producción Gallina"

        ' These three boxes show five decimals, so unit costs and their derived amounts keep extra
        ' precision.
        TxtMoneda3.TxtMonedaDecimales = 5
        TxtMoneda19.TxtMonedaDecimales = 5
        TxtMoneda34.TxtMonedaDecimales = 5

        TextBox1.Visible = False
        TxtMoneda2.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda4.Visible = False

        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Textbox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Textbox4.ForeColor = Color.IndianRed
        TxtMoneda34.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        RadioButton1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        RadioButton2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label18.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda12.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        ' The save button's caption is drawn at 1 point in white.
        cmdGrabar.Font = New Font("Microsoft Sans Serif", 1, FontStyle.Regular)
        cmdGrabar.ForeColor = Color.White
        Label88.Font = New Font("Microsoft Sans Serif", 11, FontStyle.Bold)
        Label88.ForeColor = Color.IndianRed
        Label89.Font = New Font("Microsoft Sans Serif", 11, FontStyle.Bold)
        Label89.ForeColor = Color.IndianRed
        ' Texto runs once per load. Calling it again would attach Salir twice and run Escape
        ' handling twice.
        AddHandler KeyPress, AddressOf Me.Salir
    End Sub

    ''' <summary>
    ''' Browsing state: navigation, new, delete and search are on, save and cancel are off, and the
    ''' detail buttons are hidden.
    ''' </summary>
    Sub HabilitarBotones() 'HABILITAR TODOS LOS BOTONES EXCEPTO CANCELAR Y GRABAR
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Editing state: only save and cancel stay active, and the detail transfer and delete buttons
    ''' become visible.
    ''' </summary>
    Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False

        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True
    End Sub
    ''' <summary>
    ''' Limpiar runs first. Its server date in Fecha1 is then replaced with the local short date
    ''' from Now.
    ''' </summary>
    Private Sub Nuevo()
        Limpiar()
        usuario = CStr(funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", UsuCodigo, EmpCodigo))
        Label88.Text = usuario
        Label89.Visible = False
        Label91.Visible = False
        Fecha1.Text = Now.ToShortDateString
        MonedaPredeterminada()
        txtFocus.Text = "agregarNuevoDetalle()"

        DeshabilitarBotones()
        ' Limpiar blanked this caption. The ampersand gives the button an Alt+G shortcut.
        cmdGrabar.Text = "&Grabar"
        TextBox2.Focus()
    End Sub

    Private Sub Modificar()

    End Sub


#End Region

End Class
End Namespace
