' Collects branch, seller and date ranges plus a report currency and exchange rate, checks them,
' and turns the ranges into a SQL predicate string before infVendedorComision is called. On load,
' the controls are styled and the fields are reset: the branch defaults to the user's own, the end
' date to today, and the currency and rate to the company defaults. Captions are then set and the
' saved layout is applied. Enter and the arrow keys move focus around TextBox5, TextBox4,
' TextBox1, TextBox2, Fecha1, Fecha2, TextBox3, TxtMoneda1 and back. Pressing '*' opens a lookup
' whose choice comes back through the shared Campo_*_tablas variables. When a box loses focus, its
' Validated handler fills the matching description label and reports problems through Mensaje.
Option Strict Off
Option Explicit On 

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Windows.Forms
Imports System.Reflection
Imports System.Drawing.Drawing2D

Imports System
Imports System.IO
Imports System.Xml
Imports System.Data.SqlClient
Namespace stock
''' <summary>
''' Filter form for the sales commission report. The report is shown only after the ranges pass
''' Validaciones and condiciones has been rebuilt. Window state and the two gradient colours are
''' read from ElriVo.xml on load and written back on closing.
''' </summary>
Partial Public Class RangoComisionVendedores
    Inherits System.Windows.Forms.Form
Dim SentInformes As New SentInformes.Informes
Dim sentFuncion As New Funcion.Funcion
''' <summary>
''' Rebuilt from scratch by ArmarCondicion on each Mostrar click. Every fragment starts with "AND ",
''' so whatever consumes it must already have a condition before it. It stays empty when no range is
''' filled.
''' </summary>
Dim condiciones As String = ""
Dim orden As String = ""
Dim existencia As Long = 0
Dim costo As Long = 0
Dim moneda_informe As Long = 0
Dim fecha_ingreso As Boolean
Dim ann As Funcion.Sistema = New Funcion.Sistema
Dim ds As New DataSet
Dim DsMover As New DataSet

''' <summary>
''' Colour names captured by ColorChanged; Linea_Closing writes them back as the two saved colour
''' settings, and Configuraciones turns them back into colours with Color.FromName.
''' </summary>
Dim Color1 As String
Dim Color2 As String

''' <summary>
''' Set by DecimalMoneda from the chosen currency's DECIMALES column: 0 when that column reads "0",
''' otherwise CANDECIMALESIMPORTE.
''' </summary>
Dim canDecimales As Integer


    ''' <summary>
    ''' Repaints first so OnPaintBackground draws the gradient with the new colour, then records
    ''' both current colour names for saving on close.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor across the whole client area. LinearGradientBrush throws for an empty
    ''' rectangle, as happens when the window is minimised. The empty Catch lets painting continue
    ''' in that case, and Finally disposes the brush only if it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim pincel As Brush
        Try
            pincel = New LinearGradientBrush(Me.ClientRectangle, _
                TopLeftColor.Color, BottomRightColor.Color, _
                LinearGradientMode.ForwardDiagonal)
          
            e.Graphics.FillRectangle(pincel, Me.ClientRectangle)
        Catch
        Finally
            If Not pincel Is Nothing Then pincel.Dispose()
        End Try

    End Sub


    ''' <summary>
    ''' The gradient is sized to the client rectangle, so a full repaint on resize is needed.
    ''' Without it, newly exposed areas would show a gradient that does not match the rest.
    ''' </summary>
    Private Sub Linea_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly and scans the "add" entries under
    ''' configuration/Usuario. The form's window-state key maximises the form for value "1" and
    ''' restores it to normal for any other value. The two colour keys set the gradient colours by
    ''' name. Keys that are absent leave the designer defaults. Each "add" entry must carry both key
    ''' and value attributes, because GetNamedItem returns Nothing for a missing one and the Value
    ''' access then throws.
    ''' </summary>
    Sub Configuraciones()
        'LEE LAS PROPIEDADES DEL FOMULARIO
        Dim xpath As Assembly
        Dim unlista As String
        Dim otrapalabra1 As String
        Dim otrapalabra2 As String

        xpath = System.Reflection.Assembly.GetExecutingAssembly
        otrapalabra1 = xpath.Location
        otrapalabra2 = otrapalabra1
        otrapalabra2 = Path.GetDirectoryName(otrapalabra1)

        unlista = otrapalabra2 & "\" & "ElriVo.xml"
        Dim otrodoc As System.IO.FileInfo = New System.IO.FileInfo(unlista)

        Dim Doc As XmlDocument = New XmlDocument
        ' ElriVo.xml must sit beside the executing assembly and contain configuration/Usuario.
        ' Otherwise Load throws here and the form does not finish loading.
        Doc.Load(otrodoc.FullName)
        Dim Nodo As XmlNode

        ' Non-"add" children such as XML comments are skipped by the Name test.
        For Each Nodo In Doc("configuration")("Usuario")
            If Nodo.Name = "add" Then

                If Nodo.Attributes.GetNamedItem("key").Value = "RangoComisionVendedores" Then
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If Nodo.Attributes.GetNamedItem("key").Value = "RangoComisionVendedoresColor1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)

                End If

                If Nodo.Attributes.GetNamedItem("key").Value = "RangoComisionVendedoresColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reloads the same ElriVo.xml, overwrites the values of the three form keys and saves the
    ''' whole file back. Only entries that already exist are updated and none are added, so a key
    ''' missing from the file is never persisted. The window state is stored as "1" for maximised
    ''' and "0" for anything else. Load and save failures are not caught, so they surface while the
    ''' form is closing.
    ''' </summary>
    Private Sub Linea_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        'Graba las propiedades del formulario
        Dim xpath As Assembly
        Dim unlista As String
        Dim otrapalabra1 As String
        Dim otrapalabra2 As String
        xpath = System.Reflection.Assembly.GetExecutingAssembly
        otrapalabra1 = xpath.Location
        otrapalabra2 = otrapalabra1
        otrapalabra2 = Path.GetDirectoryName(otrapalabra1)

        
        unlista = otrapalabra2 & "\" & "ElriVo.xml"
        Dim otrodoc As System.IO.FileInfo = New System.IO.FileInfo(unlista)

        Dim Doc As XmlDocument = New XmlDocument
        Doc.Load(otrodoc.FullName)
        Dim Nodo As XmlNode

        For Each Nodo In Doc("configuration")("Usuario")
            If Nodo.Name = "add" Then

                If Nodo.Attributes.GetNamedItem("key").Value = "RangoComisionVendedores" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If


                If Nodo.Attributes.GetNamedItem("key").Value = "RangoComisionVendedoresColor1" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If

                If Nodo.Attributes.GetNamedItem("key").Value = "RangoComisionVendedoresColor2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next

        Doc.Save(otrodoc.FullName)

    End Sub
    ''' <summary>
    ''' Styles and hooks only the direct children of elControl, with no recursion, so controls
    ''' nested inside a container are not reached. Each control is matched by the exact runtime type
    ''' name, which means a derived class with a different name gets no styling. Font sizes are the
    ''' shared TAMANO values plus 0.25 points. Colours come from the CONCOLOR values, split into
    ''' red, green and blue by sentFuncion.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFuncion As New Funcion.Funcion
        Dim f1 As Single = TAMANO1 + 0.25
        Dim f2 As Single = TAMANO2 + 0.25
        Dim f3 As Single = TAMANO3 + 0.25
        Dim f4 As Single = TAMANO4 + 0.25


        For Each ctrl As Control In elControl.Controls
            ' TxtConta and TxtMoneda are matched by their own type names, not by being text boxes.
            If ctrl.GetType.Name = "TextBox" Or ctrl.GetType.Name = "RadioButton" Or ctrl.GetType.Name = "TxtConta" Or ctrl.GetType.Name = "ComboBox" Then

                ctrl.Font = New Font("Microsoft Sans Serif", f1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR1), sentFuncion.ColorGreen(CONCOLOR1), sentFuncion.ColorBlue(CONCOLOR1))

            End If

            If ctrl.GetType.Name = "Label" Or ctrl.GetType.Name = "GroupBox" Then
                ctrl.Font = New Font("Microsoft Sans Serif", f2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR2), sentFuncion.ColorGreen(CONCOLOR2), sentFuncion.ColorBlue(CONCOLOR2))
            End If

            If ctrl.GetType.Name = "CheckBox" Then
                ctrl.Font = New Font("Microsoft Sans Serif", f1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR4), sentFuncion.ColorGreen(CONCOLOR4), sentFuncion.ColorBlue(CONCOLOR4))
            End If

            If ctrl.GetType.Name = "Button" Then
                ctrl.Font = New Font("Microsoft Sans Serif", f3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If

            If ctrl.GetType.Name = "TxtMoneda" Then
                ctrl.Font = New Font("Microsoft Sans Serif", f3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If

            If ctrl.GetType.Name = "Combobox" Then
                ctrl.Font = New Font("Microsoft Sans Serif", f3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If


            ' Every direct child gets Salir, whatever its type, so Escape closes the form from any
            ' of them. Calling this method twice on the same container would attach the handler
            ' twice.
            AddHandler ctrl.KeyPress, AddressOf Salir
        Next

    End Sub

    ''' <summary>
    ''' Character code 27 is Escape.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' "0" means "no message". The range helpers' results can therefore be passed straight in from
    ''' the Validated handlers, and only real text configures WinPopup1 with the title, the text and
    ''' the auto-hide fade settings.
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
    ''' Empties every input and description label, then restores the defaults. Fecha2 is set to
    ''' today before MonedaPredeterminada runs because MonedaCotizacion looks up the rate for
    ''' Fecha2.Text. Reversing that order would query the rate with an empty date.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        Fecha1.Clear()
        Fecha2.Clear()
        TextBox3.Text = ""
        TextBox5.Text = ""
        TextBox4.Text = ""
        TxtMoneda1.Text = ""
        Label7.Text = ""
        Label8.Text = ""
        Label9.Text = ""
        Label11.Text = ""
        Label10.Text = ""

        ' Sets both branch ends to the user's current branch, so the default report covers that
        ' one branch.
        cargarsucursal()
        Fecha2.Text = Now.ToShortDateString
        MonedaPredeterminada()
        TextBox1.Focus()

    End Sub
    ''' <summary>
    ''' Fixed Spanish captions and tooltips. DecimalMoneda runs here again so the rate box's decimal
    ''' setting matches the currency already chosen by Limpiar.
    ''' </summary>
    Public Sub texto()

        Label13.Text = "Desde Sucursal"
        Label12.Text = "Hasta Sucursal"

        Label1.Text = "Desde Vendedor"
        Label2.Text = "Hasta Vendedor"
        Label3.Text = "Desde Fecha"
        Label4.Text = "Hasta Fecha"
        Label5.Text = "Moneda"
        Label6.Text = "Cotización"
        DecimalMoneda()

        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"


        'traduccion tooltip
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")

    End Sub

    ''' <summary>
    ''' Runs in order: styling and Escape hooks, then default values, then captions, then the saved
    ''' window state and colours. Because Configuraciones runs last, an unreadable ElriVo.xml throws
    ''' out of Load only after the fields are already filled.
    ''' </summary>
    Private Sub InformeProductos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' The predicate is rebuilt only after Validaciones returns True, so a rejected click leaves
    ''' condiciones as it was from the last valid run.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            infVendedorComision()
        End If
    End Sub

    ''' <summary>
    ''' For each range, filling both ends adds a lower and an upper bound, filling one end adds a
    ''' single bound, and filling neither adds nothing. Text is trimmed and single quotes are
    ''' doubled so it stays inside the SQL string literal. For example, TextBox5 "1" with TextBox4
    ''' empty gives "AND S.NUMSUCURSAL &gt;= '1' ". The aliases S, VE and V must be defined by the
    ''' query that receives condiciones.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""

        If TextBox5.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextBox5.Text.Trim.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & TextBox4.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextBox5.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox5.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & TextBox4.Text.Trim.Replace("'", "''") & "' "
        End If

        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND VE.NUMVENDEDOR >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' AND VE.NUMVENDEDOR <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND VE.NUMVENDEDOR >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            condiciones = condiciones & "AND VE.NUMVENDEDOR <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If


        ' Dates go in as FechaCadena strings wrapped in CAST(... AS DATETIME), so the database
        ' parses the string in its own date format.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condiciones = condiciones & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena.Replace("'", "''") & "' AS DATETIME) AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena.Replace("'", "''") & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condiciones = condiciones & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena.Replace("'", "''") & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condiciones = condiciones & "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena.Replace("'", "''") & "' AS DATETIME) "
        End If

    End Sub

    ''' <summary>
    ''' Returns True only on the two Return True paths. Every other exit leaves the function value
    ''' unassigned, so a Boolean function returns False there. Both from/to pairs are compared
    ''' numerically when both sides are numeric and as strings otherwise. For example, TextBox5 "10"
    ''' with TextBox4 "9" gives Val 10 &gt; 9 and is rejected, whereas as strings "10" sorts before
    ''' "9" and would pass. Non-numeric codes such as "B" to "A" fall to the string comparison and
    ''' are rejected.
    ''' </summary>
    Function Validaciones() As Boolean


        If TextBox5.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox5.Text) And IsNumeric(TextBox4.Text) Then
                If Val(TextBox5.Text) > Val(TextBox4.Text) Then
                    Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox4.Focus()
                    Validaciones = False
                    Exit Function
                End If
            Else
                If Me.TextBox5.Text > Me.TextBox4.Text Then
                    Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox4.Focus()
                    Validaciones = False
                    Exit Function
                End If
            End If

        End If

        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox1.Text) And IsNumeric(TextBox2.Text) Then
                If Val(TextBox1.Text) > Val(TextBox2.Text) Then
                    Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Validaciones = False
                    Exit Function
                End If
            Else
                If Me.TextBox1.Text > Me.TextBox2.Text Then
                    Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Validaciones = False
                    Exit Function
                End If
            End If
        End If

        ' Currency, rate and date order are checked as one If/ElseIf chain, so only the first
        ' failing condition produces a message.
        If Me.TextBox3.Text.Trim = "" Then
            Call Mensaje("Debe ingresar una moneda para el informe")
            TextBox3.Focus()
        ElseIf Me.TxtMoneda1.Text.Trim = "" Then
            Call Mensaje("Debe ingresar una cotizacion")
            TxtMoneda1.Focus()

        ElseIf Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            If Me.Fecha2.FechaDate < Me.Fecha1.FechaDate Then
                Call Mensaje("La fecha desde debe ser Menor")
                Me.Fecha2.Focus()
                ' Exits without setting the result, so the function returns False.
                Exit Function
            End If
            Return True
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Asks sentFuncion.Predeterminado for the company's default MONEDA row. It binds the
    ''' description to Label9, the number to TextBox3.Text and the internal code to TextBox3.Tag,
    ''' which MonedaCotizacion uses next. Bindings are cleared first because adding a second binding
    ''' for the same property throws. Any exception is swallowed, and Finally warns when no currency
    ''' number ended up in TextBox3.
    ''' </summary>
    Private Sub MonedaPredeterminada()

        Try
            Dim tablam As DataSet = New DataSet
            tablam = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            Me.TextBox3.DataBindings.Clear()
            Me.Label9.DataBindings.Clear()
            Me.Label9.DataBindings.Add(New Binding("Text", tablam, "Table.DESMONEDA"))
            Me.TextBox3.DataBindings.Add(New Binding("Text", tablam, "Table.NUMMONEDA"))
            Me.TextBox3.DataBindings.Add(New Binding("Tag", tablam, "Table.CODMONEDA"))

            DecimalMoneda()

            MonedaCotizacion()

        Catch
        Finally
            If Me.TextBox3.Text = "" Then
                Call Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Fetches the currency's rate for the date in Fecha2 using TextBox3.Tag. The binding is added
    ''' only to pull Cotizacion1Venta into TxtMoneda1 and is cleared straight after, so later edits
    ''' are not tied to the dataset. Errors are shown in full in a message box. Finally warns with
    ''' the date when the box is still empty.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim tabla5 As DataSet = New DataSet
            tabla5 = sentFuncion.Moneda_Cotizacion(EmpCodigo, Me.TextBox3.Tag, Me.Fecha2.Text)

            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda1.DataBindings.Add(New Binding("Text", tabla5, "Table.Cotizacion1Venta"))

            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If Me.TxtMoneda1.Text.Length = 0 Then
                Call Mensaje("No existe una cotización cargada para la fecha " & Me.Fecha2.Text & " , por favor ingrese una")
            End If


        End Try
    End Sub

    ''' <summary>
    ''' Two separate decimal settings. The rate box's decimals follow the company-wide
    ''' DecimalPrincipal flag (0 when False, otherwise CANDECIMALESIMPORTE). canDecimales follows
    ''' the DECIMALES column of the currency whose number is in TextBox3.
    ''' </summary>
    Private Sub DecimalMoneda()

        If sentFuncion.DecimalPrincipal(EmpCodigo) = False Then
            Me.TxtMoneda1.TxtMonedaDecimales = 0
        Else
            Me.TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Me.TextBox3.Text, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on. '*' opens the seller lookup, and a non-zero Campo_clave_tablas is taken as a
    ''' selection that fills the code, number and description. Zeroing KeyAscii and setting Handled
    ''' stops the '*' itself from being typed. The other KeyPress handlers follow the same pattern.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Long = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 Then

            Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If

            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Long = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha1.Focus()
        End If
        If KeyAscii = 42 Then

            Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Here '*' fills the box with today's date instead of opening a lookup.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Long = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Fecha1.Text = Today
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Long = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        If KeyAscii = 42 Then
            Fecha2.Text = Today
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Characters not in StringCadena are discarded, and Enter moves focus only if StringCadena
    ''' contains it. The '*' lookup can run only when StringCadena contains '*', because otherwise
    ''' KeyAscii has already been zeroed. After a currency is picked, the decimals and the rate are
    ''' refreshed for it.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Long = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda1.Focus()
            End If
        End If

        If KeyAscii = 42 Then

            Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label9.Text = Campo_descripcion_tablas
                DecimalMoneda()
                MonedaCotizacion()
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' '*' in the rate box also reopens the currency lookup, which replaces both the currency and
    ''' the rate together.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Long = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If

        If KeyAscii = 42 Then
            'Llamar al form Moneda
            Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label9.Text = Campo_descripcion_tablas
                DecimalMoneda()
                MonedaCotizacion()
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The Up and Down arrows follow the same ring as Enter. Up from TextBox1 goes to TextBox4 and
    ''' Down from TxtMoneda1 wraps to TextBox5.
    ''' </summary>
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
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Looks up the number and description of SucCodigo and copies them into both ends of the
    ''' branch range.
    ''' </summary>
    Private Sub cargarsucursal()
        TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Label11.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox4.Text = TextBox5.Text
        Label10.Text = Label11.Text
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Long = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        If KeyAscii = 42 Then

            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label11.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Long = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox1.Focus()
        End If
        If KeyAscii = 42 Then

            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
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

    ''' <summary>
    ''' descripcion_rango fills the label for the typed code, and validacion_rango_informe checks
    ''' the from/to pair. Each result goes through Mensaje, which drops a "0" result, so only real
    ''' messages pop up.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Call Mensaje(sentFuncion.descripcion_rango(TextBox1, Label7, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
        Call Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Call Mensaje(sentFuncion.descripcion_rango(TextBox2, Label8, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
        Call Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub

    ''' <summary>
    ''' Typing a currency by hand updates only Label9. The decimals and rate are refreshed only
    ''' through the '*' lookup paths.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Call Mensaje(sentFuncion.descripcion_rango(TextBox3, Label9, "NUMMONEDA", "MONEDA", "RTRIM(DESMONEDA)", EmpCodigo))

    End Sub

    ''' <summary>
    ''' Leaving either branch box re-checks the TextBox5/TextBox4 pair, just as the seller boxes
    ''' re-check TextBox1/TextBox2.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Call Mensaje(sentFuncion.descripcion_rango(TextBox4, Label10, "NUMSUCURSAL", "SUCURSAL", "RTRIM(DESSUCURSAL)", EmpCodigo))
        Call Mensaje(sentFuncion.validacion_rango_informe(TextBox5, TextBox4))
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Call Mensaje(sentFuncion.descripcion_rango(TextBox5, Label11, "NUMSUCURSAL", "SUCURSAL", "RTRIM(DESSUCURSAL)", EmpCodigo))
        Call Mensaje(sentFuncion.validacion_rango_informe(TextBox5, TextBox4))
    End Sub

    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged

    End Sub
End Class
End Namespace
