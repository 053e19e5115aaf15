' Runs the form for a partial inventory close with adjustment: the user picks a branch, a closing
' date and optional FAMILIA, LINEA and RUBRO values, then confirms, and the form hands everything
' to the inventory closing routine. On load it clears the fields and applies the window state and
' gradient colors read from an XML settings file beside the assembly. It also styles and hooks
' every direct child control, fills in the session's branch and today's date, and looks up the
' default currency and its rates for that date. Each range box stores its looked-up code in its
' Tag on validation, and those Tags, the branch Tag, the date text and the hidden rate boxes are
' what the close sends. On closing, the window state and colors are written back to the same
' settings file.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Microsoft.VisualBasic

Namespace Stock
Partial Public Class CierreInventarioParcial_Ajuste
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared helper for table lookups, range descriptions and currency rates, used by the
    ''' validation handlers, the load sequence and both closing methods.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Performs the actual closing; Cerrar and Cerrar_Complementario send it the same argument list
    ''' and read back a numeric status.
    ''' </summary>
    Dim sentInventario As New QuaneRio.Inventario_Cierre

    Dim campo_clave_tablas As String
    Dim DesdeDiario As Long
    Dim HastaDiario As Long
    ''' <summary>
    ''' Color1 and Color2 hold the color names last stored by ColorChanged; the Closing handler
    ''' writes exactly these strings back to the settings file.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Code of the default currency, set by MonedaPredeterminada on load and again each time a
    ''' valid date is validated; it is passed to the closing routine together with the two rate
    ''' boxes.
    ''' </summary>
    Public CodMoneda As Long
    ''' <summary>
    ''' Passed as the last argument of both closing calls; nothing in this class assigns it, so it
    ''' keeps whatever a caller sets before the close runs, or zero by default.
    ''' </summary>
    Public _Apertura As Long

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region " ColorPicker1_ColorChanged "

    ''' <summary>
    ''' Shows a self-hiding popup. The string "0" means there is nothing to report, so callers can
    ''' pass a validation result straight through and get no popup when it returns "0".
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_a_desplegar As String)
        If mensaje_a_desplegar <> "0" Then
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_a_desplegar
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupGosth = True
            WinPopup1.WinPopupAutoHide = True
        End If
    End Sub

    ''' <summary>
    ''' Refresh repaints the gradient with the new colors; the names are kept so the Closing handler
    ''' can save them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub
#End Region

#Region " OnPaintBackground "
    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' A zero-size client area makes the brush constructor throw; the exception is caught and the
    ''' background is left unpainted, while Finally still disposes any brush that was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim degrade As Brush = Nothing
        Try
            degrade = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(degrade, Me.ClientRectangle)
        Catch
        Finally
            If Not degrade Is Nothing Then
                degrade.Dispose()
            End If
        End Try
    End Sub
#End Region

#Region " Procedimientos "
    ''' <summary>
    ''' Styles only the direct children of elControl, not controls nested inside group boxes or
    ''' panels, and gives each one the Salir handler so Escape closes the form from any of them.
    ''' Types are matched by exact runtime class name, so a derived control with a different name
    ''' gets the key handler but no styling. Because handlers are added each time, calling this
    ''' twice would make each keypress run Salir twice.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim mControl As Control
        Dim FuncionColor As New Funcion.Funcion
        Dim tamano1 As Single
        Dim tamano2 As Single
        Dim tamano3 As Single
        Dim tamano4 As Single

        ' Each configured size gets a quarter point added: a TAMANO1 of 8 becomes an 8.25-point
        ' font. TAMANO1 sizes inputs and check boxes, TAMANO2 labels and group boxes, TAMANO3
        ' buttons.
        tamano1 = CDbl(Stock.Principal.TAMANO1) + 0.25
        tamano2 = CDbl(Stock.Principal.TAMANO2) + 0.25
        tamano3 = CDbl(Stock.Principal.TAMANO3) + 0.25
        tamano4 = CDbl(Stock.Principal.TAMANO4) + 0.25


        For Each mControl In elControl.Controls
            AddHandler mControl.KeyPress, AddressOf Salir
            If mControl.GetType.Name = "TextBox" Or _
               mControl.GetType.Name = "RadioButton" Or _
               mControl.GetType.Name = "TxtConta" Or _
               mControl.GetType.Name = "ComboBox" Or _
               mControl.GetType.Name = "TxtMoneda" Then
                mControl.Font = New Font("Microsoft Sans Serif", tamano1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' Each color setting is split into its red, green and blue parts by the Funcion
                ' helpers; CONCOLOR1 colors inputs, CONCOLOR2 labels and group boxes, CONCOLOR4
                ' check boxes and CONCOLOR3 buttons.
                mControl.ForeColor = Color.FromArgb(FuncionColor.ColorRed(Stock.Principal.CONCOLOR1), FuncionColor.ColorGreen(Stock.Principal.CONCOLOR1), FuncionColor.ColorBlue(Stock.Principal.CONCOLOR1))
            End If

            If mControl.GetType.Name = "Label" Or mControl.GetType.Name = "GroupBox" Then
                mControl.Font = New Font("Microsoft Sans Serif", tamano2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                mControl.ForeColor = Color.FromArgb(FuncionColor.ColorRed(Stock.Principal.CONCOLOR2), FuncionColor.ColorGreen(Stock.Principal.CONCOLOR2), FuncionColor.ColorBlue(Stock.Principal.CONCOLOR2))
            End If

            If mControl.GetType.Name = "CheckBox" Then
                mControl.Font = New Font("Microsoft Sans Serif", tamano1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                mControl.ForeColor = Color.FromArgb(FuncionColor.ColorRed(Stock.Principal.CONCOLOR4), FuncionColor.ColorGreen(Stock.Principal.CONCOLOR4), FuncionColor.ColorBlue(Stock.Principal.CONCOLOR4))
            End If

            If mControl.GetType.Name = "Button" Then
                mControl.Font = New Font("Microsoft Sans Serif", tamano3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                mControl.ForeColor = Color.FromArgb(FuncionColor.ColorRed(Stock.Principal.CONCOLOR3), FuncionColor.ColorGreen(Stock.Principal.CONCOLOR3), FuncionColor.ColorBlue(Stock.Principal.CONCOLOR3))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads the add entries under configuration/Usuario in the XML file next to the executing
    ''' assembly. Every add entry must carry key and value attributes, since both are read without a
    ''' null check. Value "1" for the window key maximizes the form and any other value restores it;
    ''' the two color keys are parsed with Color.FromName, so they must hold color names. A missing
    ''' file or a missing Usuario element makes this throw out of Load.
    ''' </summary>
    Public Sub Configuraciones()
        Dim Ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Ruta As String = Ensamblado.Location.ToString()
        Dim CarpetaAplicacion As String = Ruta
        CarpetaAplicacion = System.IO.Path.GetDirectoryName(Ruta)
        Dim archivo As New System.IO.FileInfo(CarpetaAplicacion & "\ElriVo.xml")
        Dim miConsulta As New System.Xml.XmlDocument
        miConsulta.Load(archivo.FullName)

        Dim nodo As System.Xml.XmlNode
        For Each nodo In miConsulta("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneral" Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneralColor1" Then
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneralColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rewrites the same add entries on close: the window key becomes "1" when maximized and "0"
    ''' otherwise, and the color keys receive Color1 and Color2. Only existing entries are updated;
    ''' no entry is created for a missing key, and the whole document is saved back over the file
    ''' even if no key matched.
    ''' </summary>
    Private Sub CierreInventarioGeneral_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Ruta As String = Ensamblado.Location.ToString()
        Dim CarpetaAplicacion As String = Ruta
        CarpetaAplicacion = System.IO.Path.GetDirectoryName(Ruta)

        Dim archivo As New System.IO.FileInfo(CarpetaAplicacion & "\ElriVo.xml")
        Dim miConsulta As New System.Xml.XmlDocument
        miConsulta.Load(archivo.FullName)
        Dim nodo As System.Xml.XmlNode
        For Each nodo In miConsulta("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneral" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneralColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "CierreInventarioGeneralColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        miConsulta.Save(archivo.FullName)
    End Sub

    ''' <summary>
    ''' Character 27 is Escape; AsignarEventos attaches this handler to every direct child control.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Builds the current date as two-digit day, two-digit month and four-digit year separated by
    ''' slashes; this fills the date box on load and when the asterisk key is pressed there.
    ''' </summary>
    Private Function funFecha() As String
        Dim A As String
        A = Format(Now, "dd")
        A += "/" & Format(Now, "MM")
        A += "/" & Format(Now, "yyyy")
        Return A
    End Function

    ''' <summary>
    ''' Empties the branch box, the date box and the six range boxes with their description labels,
    ''' then writes the two warning texts and gives them and GroupBox1 a bold navy style. Tags are
    ''' not touched here.
    ''' </summary>
    Private Sub Limpiar()
        Me.TextBox2.Text = ""
        Me.TextBox4.Text = ""
        Me.TextBox7.Text = ""
        Me.TextBox8.Text = ""
        Me.TextBox9.Text = ""
        Me.TextBox10.Text = ""
        Me.TextBox11.Text = ""
        Me.TextBox12.Text = ""

        Me.Label19.Text = ""
        Me.Label20.Text = ""
        Me.Label21.Text = ""
        Me.Label22.Text = ""
        Me.Label25.Text = ""
        Me.Label27.Text = ""

        Me.Label1.Text = "REALICE BACKUP DE LOS DATOS ANTES DE CORRER ESTE PROCESO"
        Me.Label2.Text = "SOLO REALICE ESTE PROCESO UNA VEZ QUE SE HAYAN GRABADO Y" & ControlChars.NewLine
        Me.Label2.Text += " VERIFICADO TODOS LOS DATOS REFERENTES AL INVENTARIO "

        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.Color.Navy

    End Sub

    ''' <summary>
    ''' Limpiar runs before AsignarEventos, so if Label1, Label2 or GroupBox1 are direct children,
    ''' their bold navy style is then replaced by the configured label font and color.
    ''' </summary>
    Private Sub CierreInventario_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        Configuraciones()
        AsignarEventos(Me)

        ' The branch code goes into the Tag, which Validaciones and the closing call read, while
        ' the Text shows the branch number and Label5 its description.
        TextBox2.Tag = Stock.Principal.SucCodigo
        TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Stock.Principal.SucCodigo, Stock.Principal.EmpCodigo)
        Label5.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Stock.Principal.SucCodigo, Stock.Principal.EmpCodigo)
        TextBox4.Text = funFecha()
        ' The rate boxes stay hidden; they only carry the looked-up rates into the closing call.
        TxtMoneda1.Visible = False
        TxtMoneda2.Visible = False
        ' Must follow the date assignment, because the rate is looked up for the date in TextBox4.
        ' It runs again when a valid date is entered in TextBox4.
        MonedaPredeterminada()

        cmdCierre.Focus()

    End Sub

    ''' <summary>
    ''' Enter (13) jumps to the close button. The asterisk (42) opens the branch search; a result
    ''' other than "0" copies the chosen number and description, and the asterisk itself is
    ''' swallowed. Only Text and Label5 change here, not the Tag.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            cmdCierre.Focus()
        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                Me.TextBox2.Text = MdBuscador.Campo_numero_tablas
                Me.Label5.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Any character not found in Principal.StringCadena is dropped by marking the event
        ' handled, so only allowed characters reach the date box; Enter and the asterisk are acted
        ' on only if that string contains them.
        If InStr(Stock.Principal.StringCadena, (Chr(KeyAscii))) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdCierre.Focus()
            End If

            If KeyAscii = 42 Then
                Me.TextBox4.Text = funFecha()
                Mensaje("Fecha de hoy cargada como fecha de Cierre")
                e.Handled = True
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub


    ''' <summary>
    ''' Up and Down both move to the date box, since the branch and date are the only two header
    ''' fields.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            '####################################################
            Case Keys.Up

                Me.TextBox4.Focus()

            Case Keys.Down

                Me.TextBox4.Focus()

                '####################################################
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            '####################################################
            Case Keys.Up

                Me.TextBox2.Focus()

            Case Keys.Down

                Me.TextBox2.Focus()

                '####################################################
        End Select
    End Sub

    ''' <summary>
    ''' The dependent-code validation receives the branch box, its label and the close button; its
    ''' returned text is shown unless it is "0".
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdCierre, Me.TextBox2, Me.Label5, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", Stock.Principal.EmpCodigo))
    End Sub

    ''' <summary>
    ''' An empty date is left for Validaciones to reject; a non-date keeps focus in the box, and a
    ''' valid date reloads the default currency rates for it.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Trim() <> "" Then
            If Not IsDate(TextBox4.Text) Then
                Mensaje("No ha ingresado una fecha correcta")
                TextBox4.Focus()
            Else
                MonedaPredeterminada()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resolves voucher type "AJA" and concepts "3" and "4" to their codes for the session company,
    ''' then sends them with the branch Tag, the date text, the currency, both base rate values, the
    ''' six range Tags and _Apertura. Range Tags are set only in the Validated handlers, so a box
    ''' the user never left sends its initial Tag.
    ''' </summary>
    Public Sub Cerrar()
        Dim resultado As Long
        Dim CodTipo As Long
        Dim CodConceptoI As Long
        Dim CodConceptoE As Long
        CodTipo = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "AJA", Stock.Principal.EmpCodigo)
        CodConceptoI = sentFuncion.Validar_Tabla("CODCONCEPTO", "CONCEPTO", "NUMCONCEPTO", "3", Stock.Principal.EmpCodigo)
        CodConceptoE = sentFuncion.Validar_Tabla("CODCONCEPTO", "CONCEPTO", "NUMCONCEPTO", "4", Stock.Principal.EmpCodigo)

        resultado = sentInventario.CierreInventarioParcialConAjuste_vital2(Stock.Principal.UsuCodigo, Stock.Principal.EmpCodigo, Me.TextBox2.Tag, Me.TextBox4.Text, Stock.Principal.IpMaquina, CodTipo, CodConceptoI, CodConceptoE, CodMoneda, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Me.TextBox7.Tag, Me.TextBox8.Tag, Me.TextBox9.Tag, Me.TextBox10.Tag, Me.TextBox11.Tag, Me.TextBox12.Tag, Me._Apertura)

        ' Status 0 means closed, 1 not closed, 2 nothing available to close; any other value shows
        ' no message.
        Select Case resultado
            Case 0
                Mensaje("Inventario Parcial cerrado correctamente")
            Case 1
                Mensaje("El inventario Parcial no se ha cerrado, vuelva a intentarlo")
            Case 2
                Mensaje("No existen registros de Inventario Parcial disponibles para el cierre")
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Same lookups, arguments and status messages as Cerrar, but it calls the complementary
    ''' closing routine.
    ''' </summary>
    Public Sub Cerrar_Complementario()
        Dim resultado As Long
        Dim CodTipo As Long
        Dim CodConceptoI As Long
        Dim CodConceptoE As Long
        CodTipo = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "AJA", Stock.Principal.EmpCodigo)
        CodConceptoI = sentFuncion.Validar_Tabla("CODCONCEPTO", "CONCEPTO", "NUMCONCEPTO", "3", Stock.Principal.EmpCodigo)
        CodConceptoE = sentFuncion.Validar_Tabla("CODCONCEPTO", "CONCEPTO", "NUMCONCEPTO", "4", Stock.Principal.EmpCodigo)

        resultado = sentInventario.CierreInventarioParcialConAjuste_vital_Complementario(Stock.Principal.UsuCodigo, Stock.Principal.EmpCodigo, Me.TextBox2.Tag, Me.TextBox4.Text, Stock.Principal.IpMaquina, CodTipo, CodConceptoI, CodConceptoE, CodMoneda, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Me.TextBox7.Tag, Me.TextBox8.Tag, Me.TextBox9.Tag, Me.TextBox10.Tag, Me.TextBox11.Tag, Me.TextBox12.Tag, Me._Apertura)

        Select Case resultado
            Case 0
                Mensaje("Inventario Parcial cerrado correctamente")
            Case 1
                Mensaje("El inventario Parcial no se ha cerrado, vuelva a intentarlo")
            Case 2
                Mensaje("No existen registros de Inventario Parcial disponibles para el cierre")
            Case Else
        End Select
    End Sub

    Private Sub cmdSalir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The close runs only after Validaciones passes and the user answers Yes.
    ''' </summary>
    Private Sub cmdCierre_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCierre.Click
        If Validaciones() Then
            If MsgBox("¿Desea Cerrar el Inventario?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Cierre Inventario Parcial") = MsgBoxResult.Yes Then
                Cerrar()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks the branch first, then the date, stopping at the first failure and focusing that box.
    ''' A branch Tag that Val reads as 0 counts as no branch; an empty date and an unparsable date
    ''' get different messages.
    ''' </summary>
    Private Function Validaciones() As Boolean
        If Val(Me.TextBox2.Tag) = 0 Then 'codigo_sucursal = 0
            Mensaje("Ingrese una sucursal, para Realizar el Cierre")
            Me.TextBox2.Focus()
            Return False
        ElseIf Me.TextBox4.Text <> "" Then
            If IsDate(Me.TextBox4.Text) = False Then 'si la fecha no es valida
                Mensaje("Ingrese 1 Fecha valida")
                Me.TextBox4.Focus()
                Return False
            End If
        Else 'fecha no fue ingresada
            Mensaje("Ingrese una Fecha")
            Me.TextBox4.Focus()
            Return False
        End If
        Return True
    End Function
#End Region

#Region " Inventario Valorizado"


    'Moneda
    Private Sub MonedaPredeterminada()
        ' The third argument adds a PRIORIDAD = 1 condition ahead of the NUMMONEDA column, so only
        ' the priority-one currency whose number matches Principal.MONEDA1 is found. A code of 0
        ' or less skips the rate lookup and leaves the rate boxes as they were.
        CodMoneda = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "PRIORIDAD = 1 AND NUMMONEDA", Stock.Principal.MONEDA1, Stock.Principal.EmpCodigo)

        If CodMoneda > 0 Then
            MonedaCotizacion()
        End If
    End Sub

    'Moneda
    Private Sub MonedaCotizacion()
        Try
            Dim dsDatosMoneda As New DataSet
            dsDatosMoneda = sentFuncion.Moneda_Cotizacion(Stock.Principal.EmpCodigo, CodMoneda, Me.TextBox4.Text)


            ' Old bindings must be removed first, because adding a second binding to the same Text
            ' property throws.
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()

            ' Each box binds to a column of the returned table named Table and shows its current
            ' row; with no rows the text stays empty.
            TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsDatosMoneda, "Table.Cotizacion1venta"))
            TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsDatosMoneda, "Table.Cotizacion2venta"))
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Catch

        Finally
            ' Runs after success or any exception: an empty rate in either box, as when no rate
            ' exists for the date, shows the missing-rate message for that date.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Me.TextBox4.Text & " , por favor ingrese una")
            End If

        End Try

    End Sub
#End Region


    ''' <summary>
    ''' TextBox7 to TextBox12 form a loop with the branch box: Down goes 7, 8, 9, 10, 11, 12 and
    ''' back to the branch, Up goes the other way, and Up from TextBox7 returns to the date box.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            '####################################################
            Case Keys.Up
                Me.TextBox4.Focus()
            Case Keys.Down
                Me.TextBox8.Focus()

                '####################################################
        End Select
    End Sub

    ''' <summary>
    ''' TextBox7 and TextBox8 both search FAMILIA, TextBox9 and TextBox10 LINEA, TextBox11 and
    ''' TextBox12 RUBRO; in each, Enter moves to the next box and an asterisk opens the matching
    ''' search, copying number and description only when the result is not "0".
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Me.TextBox8.Focus()
        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar Familia", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                Me.TextBox7.Text = MdBuscador.Campo_numero_tablas
                Me.Label19.Text = MdBuscador.Campo_descripcion_tablas
            End If

            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            '####################################################
            Case Keys.Up
                Me.TextBox7.Focus()
            Case Keys.Down
                Me.TextBox9.Focus()
                '####################################################
        End Select

    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Me.TextBox9.Focus()
        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar Familia", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                Me.TextBox8.Text = MdBuscador.Campo_numero_tablas
                Me.Label20.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            '####################################################
            Case Keys.Up
                Me.TextBox8.Focus()
            Case Keys.Down
                Me.TextBox10.Focus()
                '####################################################
        End Select

    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Me.TextBox10.Focus()
        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Linea", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                Me.TextBox9.Text = MdBuscador.Campo_numero_tablas
                Me.Label21.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' The box shows the number the user typed; Validated resolves it to the internal code kept in
    ''' the Tag, which is what Cerrar sends. The range description helper receives Label19 and its
    ''' returned text is shown unless it is "0".
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(sentFuncion.descripcion_rango(Me.TextBox7, Me.Label19, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", Stock.Principal.EmpCodigo))
        Me.TextBox7.Tag = sentFuncion.Validar_Tabla("CODFAMILIA", "FAMILIA", "NUMFAMILIA", Me.TextBox7.Text, Stock.Principal.EmpCodigo)

    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.descripcion_rango(Me.TextBox8, Me.Label20, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", Stock.Principal.EmpCodigo))
        Me.TextBox8.Tag = sentFuncion.Validar_Tabla("CODFAMILIA", "FAMILIA", "NUMFAMILIA", Me.TextBox8.Text, Stock.Principal.EmpCodigo)

    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(sentFuncion.descripcion_rango(Me.TextBox9, Me.Label21, "NUMLINEA", "LINEA", "DESLINEA", Stock.Principal.EmpCodigo))
        Me.TextBox9.Tag = sentFuncion.Validar_Tabla("CODLINEA", "LINEA", "NUMLINEA", Me.TextBox9.Text, Stock.Principal.EmpCodigo)

    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            '####################################################
            Case Keys.Up
                Me.TextBox9.Focus()
            Case Keys.Down
                Me.TextBox11.Focus()

                '####################################################
        End Select

    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Me.TextBox11.Focus()
        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Linea", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                Me.TextBox10.Text = MdBuscador.Campo_numero_tablas
                Me.Label22.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as the other range boxes: description into Label22, resolved LINEA code into
    ''' the Tag.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(sentFuncion.descripcion_rango(Me.TextBox10, Me.Label22, "NUMLINEA", "LINEA", "DESLINEA", Stock.Principal.EmpCodigo))
        Me.TextBox10.Tag = sentFuncion.Validar_Tabla("CODLINEA", "LINEA", "NUMLINEA", Me.TextBox10.Text, Stock.Principal.EmpCodigo)

    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            '####################################################
            Case Keys.Up
                Me.TextBox10.Focus()
            Case Keys.Down
                Me.TextBox12.Focus()

                '####################################################
        End Select
    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Me.TextBox12.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar Rubro", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                Me.TextBox11.Text = MdBuscador.Campo_numero_tablas
                Me.Label25.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(sentFuncion.descripcion_rango(Me.TextBox11, Me.Label25, "NUMRUBRO", "RUBRO", "DESRUBRO", Stock.Principal.EmpCodigo))
        Me.TextBox11.Tag = sentFuncion.Validar_Tabla("CODRUBRO", "RUBRO", "NUMRUBRO", Me.TextBox11.Text, Stock.Principal.EmpCodigo)
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            '####################################################
            Case Keys.Up

                Me.TextBox11.Focus()

            Case Keys.Down

                Me.TextBox2.Focus()

                '####################################################
        End Select
    End Sub

    ''' <summary>
    ''' Enter on the last range box goes to the close button instead of looping back to the branch
    ''' box.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Me.cmdCierre.Focus()
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar Rubro", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                Me.TextBox12.Text = MdBuscador.Campo_numero_tablas
                Me.Label27.Text = MdBuscador.Campo_descripcion_tablas
            End If

            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Last range box; its resolved RUBRO code in the Tag is the final range argument of both
    ''' closing calls.
    ''' </summary>
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(sentFuncion.descripcion_rango(Me.TextBox12, Me.Label27, "NUMRUBRO", "RUBRO", "DESRUBRO", Stock.Principal.EmpCodigo))
        Me.TextBox12.Tag = sentFuncion.Validar_Tabla("CODRUBRO", "RUBRO", "NUMRUBRO", Me.TextBox12.Text, Stock.Principal.EmpCodigo)
    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

    End Sub
End Class
End Namespace
