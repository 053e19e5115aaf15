' Windows form for keeping derived-product production formulas: a header (product, number, date,
' currency, exchange rates, yield and active flag) plus a grid of raw-material lines with
' quantity, converted unit cost and subtotal. Records are browsed through dtCodigo, whose
' BindingContext position picks a formula code; AsignarDataBinds then copies that formula into the
' controls through short-lived bindings, and CargarDetalle rebuilds the in-memory detMateriaPrima
' table from the stored lines. Nuevo or Modificar unlock editing, line edits travel through
' txtFocus, agregarDetalle, MakeDataSet and MakeTotales, and Grabar hands the header and
' detMateriaPrima to formulaDerivado to insert or update. The CargarDatos flag decides when
' VerificarDatos must refetch the code list, and the two gradient colours are read from and
' written back to ElriVo.xml beside the executable.
Imports System.IO
Imports System.Xml
Imports Stock.Principal

Namespace Stock
Partial Public Class FormulaProduccionDerivado
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Data-access object for formulas; every read, insert, update, delete and activation done by
    ''' this form goes through it.
    ''' </summary>
    Private formulaDerivado As New SentFormula.FormulaDerivado

    ''' <summary>
    ''' Names of the two gradient colours as last reported by ColorChanged; _Closing writes these
    ''' strings back to the configuration file.
    ''' </summary>
    Private Color1 As String, Color2 As String
    Private Linea As Integer ' linea = 0 agregar una nueva linea en el arreglo del datagridview
    ' linea > 0 al dar click la linea cargo el valor de e indico modificar los datos de la linea en el datagridview
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Detail edit mode: 0 means the next line from the entry controls is appended, 2 means it
    ''' overwrites row Linea. CargarLinea sets 2; MakeDataSet, EliminarDetalle and Limpiar return it
    ''' to 0.
    ''' </summary>
    Dim EstadoDetalle As Integer

    ''' <summary>
    ''' One row per formula code (CODFORMULA); its BindingContext position is the navigation cursor
    ''' moved by Primero, Anterior, Siguiente and Ultimo.
    ''' </summary>
    Private dtCodigo As DataTable
    ''' <summary>
    ''' Header data of the single formula being shown, reloaded each time a record is displayed.
    ''' </summary>
    Private dtDescripcion As DataTable
    ''' <summary>
    ''' In-memory raw-material lines of the formula on screen, created by MakeTable and bound to
    ''' dgDetalle; it is the detail handed to Insertar and Modificar.
    ''' </summary>
    Private detMateriaPrima As DataTable
    ''' <summary>
    ''' Product data (description, currency, last and average cost) for the raw-material code typed
    ''' in TextBox9.
    ''' </summary>
    Private dtDatos As DataTable
    Private dtMoneda As DataTable
    ''' <summary>
    ''' Working values for converting a raw material's average cost from its own currency into the
    ''' formula currency: costoPromedio * cotiproducto / cotizacion.
    ''' </summary>
    Private costo As Decimal
    Private costoPromedio As Decimal
    Private cotiproducto As Decimal
    Private cotizacion As Decimal
    Private cantidad As Decimal
    ''' <summary>
    ''' Decimal places for line subtotals and the total, set in DecimalMoneda from the formula
    ''' currency: 0 when that currency's DECIMALES is "0", otherwise CANDECIMALESIMPORTE.
    ''' </summary>
    Private Candecimales As Integer


#Region " Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        ' MakeTable must run before Limpiar, because Limpiar clears the rows of detMateriaPrima;
        ' the colours are read last so they replace the designer defaults.
        MakeTable()
        Limpiar()
        AsignarEventos(Me)

        Configuraciones()

    End Sub

    ''' <summary>
    ''' Repaints with the new gradient and remembers both colour names so _Closing can store them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' Fills the background with a diagonal gradient between the two colour controls. A
    ''' LinearGradientBrush cannot be built for an empty rectangle, as when the form is minimized,
    ''' so such failures are swallowed and the default background stays; the Finally disposes the
    ''' brush only if it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim b As Brush

        Try
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)

        Catch ex As Exception

        Finally
            If Not b Is Nothing Then
                b.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The description column width depends on the form width (Me.Width - 720), so the grid style
    ''' is rebuilt on every resize; a 1000-pixel form gives that column 280 pixels.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyle()
        Catch ex As Exception

        End Try
        Me.Refresh()
    End Sub


#End Region

#Region " Windows Usuario agregado codigo "

    ''' <summary>
    ''' Applies the two colour entries found among the add elements under configuration/Usuario;
    ''' keys other than the two colour keys are ignored. The file, the configuration element and its
    ''' Usuario child are expected to exist.
    ''' </summary>
    Private Sub Configuraciones()

        Dim mPath As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim strFullPath As String = mPath.Location
        Dim strPath As String = strFullPath
        strPath = System.IO.Path.GetDirectoryName(strFullPath)

        ' The file name is fixed and resolved against the folder of the running assembly, not the
        ' working directory.
        Dim fiConfigFile As FileInfo = New FileInfo(strPath + "\ElriVo.xml")

        'now lets load the xml file
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(fiConfigFile.FullName)

        Dim nodo As XmlNode
        For Each nodo In xmlDoc(("configuration"))(("Usuario"))
            If (nodo.Name = "add") Then
                If (nodo.Attributes.GetNamedItem("key").Value = "FormulaProduccionBalanceadoColor1") Then
                    ' Color.FromName takes the same colour name string that _Closing stores.
                    TopLeftColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If (nodo.Attributes.GetNamedItem("key").Value = "FormulaProduccionBalanceadoColor2") Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Texto must run before VerificarDatos because it creates dtCodigo and dtDescripcion, which
    ''' VerificarDatos and AsignarDataBinds clear and refill.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        HabilitarBotones()
        VerificarDatos()
    End Sub
    ''' <summary>
    ''' Rewrites the two colour entries of ElriVo.xml with Color1 and Color2 and saves the whole
    ''' document; every other node is written back as loaded.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim mPath As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim strFullPath As String = mPath.Location
        Dim strPath As String = strFullPath
        strPath = System.IO.Path.GetDirectoryName(strFullPath)

        Dim fiConfigFile As FileInfo = New FileInfo(strPath + "\ElriVo.xml")

        'now lets load the xml file
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(fiConfigFile.FullName)

        Dim nodo As XmlNode

        For Each nodo In xmlDoc(("configuration"))(("Usuario"))
            If (nodo.Name = "add") Then
                If (nodo.Attributes.GetNamedItem("key").Value = "FormulaProduccionBalanceadoColor1") Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If (nodo.Attributes.GetNamedItem("key").Value = "FormulaProduccionBalanceadoColor2") Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        xmlDoc.Save(fiConfigFile.FullName)

    End Sub

    ''' <summary>
    ''' Escape handler attached in Texto: while an edit is open (cmdCancelar enabled) it asks to
    ''' cancel, otherwise it closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Key As Short = Asc(e.KeyChar)
        If Key = Keys.Escape Then
            If cmdCancelar.Enabled Then
                Cancelar()
            Else : Me.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Empties the header and detail controls, the detail table and the grid, and puts line entry
    ''' back in add mode (EstadoDetalle 0). The date ends up as the server's current date, and
    ''' cmdGrabar.Text is emptied, so Nuevo or Modificar must set the save mode again.
    ''' </summary>
    Public Sub Limpiar()

        TextBox2.Text = "" ' PRODUCTO
        Textbox4.Text = ""
        TextBox6.Text = ""
        Fecha1.Text = ""
        Fecha1.ResetText()
        TextBox9.Text = ""
        TextBox10.Text = ""
        detMateriaPrima.Rows.Clear()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda19.Text = ""
        Label1.Text = "Datos del Producto"
        Label7.Text = ""
        cmdGrabar.Text = ""
        EstadoDetalle = 0
        FlatCheckBox1.Checked = False
        ' The column argument carries a SQL expression returning the server date in style 103
        ' (dd/mm/yyyy), so the form starts on the server's date rather than the workstation's.
        Fecha1.Text = CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo))
        limpiarDetalle()
    End Sub
    ''' <summary>
    ''' Removes the header bindings so the values stay as plain text and a later Add on the same
    ''' property does not raise an error for a duplicate binding.
    ''' </summary>
    Private Sub LimpiarDatabinds()

        TextBox2.DataBindings.Clear()
        Textbox4.DataBindings.Clear()

        Fecha1.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        Label1.DataBindings.Clear()
        Label7.DataBindings.Clear()
        FlatCheckBox1.DataBindings.Clear()

    End Sub

    Private Sub LimpiarDatabindsMoneda()

        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        TxtMoneda19.DataBindings.Clear()

    End Sub

    ''' <summary>
    ''' Empties only the line-entry fields (product, description, quantity, unit cost, subtotal) and
    ''' shows the idle add picture; the hidden cost and rate fields keep their values.
    ''' </summary>
    Private Sub limpiarDetalle()

        Volcar1.BringToFront()
        Volcar2.SendToBack()

        TextBox9.Text = "" 'Productos
        TextBox10.Text = "" 'Productos
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda6.Text = ""

    End Sub
    ''' <summary>
    ''' Creates the record tables, sets captions, decimals and fonts, and hides fields that only
    ''' hold values used in calculations: TxtMoneda2 (second rate), TxtMoneda15 (the raw material's
    ''' rate), TxtMoneda18 and TxtMoneda19 (last and average cost).
    ''' </summary>
    Private Sub Texto()

        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDatos = New DataTable("PRODUCTO")
        Label2.Text = "Equivalente a Producir"
        Label5.Text = "Producto*"
        Label3.Text = "Número"
        Label4.Text = "Fecha"
        Label6.Text = "Moneda*"
        Label9.Text = "Cotización"
        Label8.Text = "Materia Prima*"
        Label10.Text = "Cantidad"
        Label11.Text = "Costo"
        Label13.Text = "Sub Total"
        Label18.Text = "Total Costo"

        FlatCheckBox1.Text = "Activo"

        LinkLabel1.Text = "Imprimir Fórmula"
        LinkLabel2.Text = "Listado de Fórmulas"

        ' Quantity, unit cost, yield and the material total keep five decimals; subtotal and total
        ' follow Candecimales instead.
        TxtMoneda3.TxtMonedaDecimales = 5
        TxtMoneda4.TxtMonedaDecimales = 5
        TxtMoneda5.TxtMonedaDecimales = 5
        TxtMoneda7.TxtMonedaDecimales = 5
        TxtMoneda2.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda19.Visible = False

        Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Textbox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Textbox4.ForeColor = Color.IndianRed
        Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        TxtMoneda12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        TxtMoneda5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        FlatCheckBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)

        AddHandler Me.KeyPress, AddressOf Me.Salir


    End Sub
    ''' <summary>
    ''' Browsing state: navigation and record buttons on, save and cancel off, line pictures hidden;
    ''' LinkLabel3 (activate/deactivate) can only be used here.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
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

        LinkLabel3.Enabled = True

    End Sub
    ''' <summary>
    ''' Editing state, the inverse of HabilitarBotones; cmdGrabar.Enabled is what other handlers
    ''' test to know an edit is open.
    ''' </summary>
    Public Sub DeshabilitarBotones()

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

        LinkLabel3.Enabled = False

    End Sub
    ''' <summary>
    ''' The new number is the highest purely numeric NUMFORMULA plus one, skipping numbers that
    ''' contain '/'; with stored numbers 7, 12 and 3/1 the form proposes 13. Setting txtFocus to
    ''' agregarNuevoDetalle() makes its first focus only clear the line fields.
    ''' </summary>
    Private Sub Nuevo()

        Limpiar()
        Textbox4.Text = funcion.Maximo("CONVERT(NUMERIC (8), NUMFORMULA)", "PRODUCCIONDERIVADOFORMULA WHERE NUMFORMULA NOT LIKE '%/%' ") + 1
        ' Replaces the server date set by Limpiar with the workstation's date.
        Fecha1.Text = Now.ToShortDateString()
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        FlatCheckBox1.Checked = False
        TextBox2.Focus()

    End Sub
    ''' <summary>
    ''' Only unlocks editing; the changes are written later by Grabar, which chooses Modificar
    ''' because of the "&amp;Grabar Mod." caption.
    ''' </summary>
    Private Sub Modificar()
        If MsgBox("¿Desea modificar esta Fórmula?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Fórmula") = vbYes Then
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
        End If
    End Sub
    ''' <summary>
    ''' Validates and saves the formula. The caption of cmdGrabar selects the action: "&amp;Grabar"
    ''' inserts with the typed number from Textbox4.Text, any other caption updates the formula
    ''' whose code is in Textbox4.Tag. Checks stop at the first failure and focus that field; a
    ''' product without a cost currency (TextBox6.Tag 0) only gets a message.
    ''' </summary>
    Private Sub Grabar()

        If TextBox2.Text = "" Then
            Mensaje("Ingrese un Producto", WinPopup1)
            TextBox2.Focus()
            Exit Sub
        End If

        If TextBox6.Tag = 0 Then
            Mensaje("Producto no tiene definido una Moneda de Costo", WinPopup1)
            TextBox6.Focus()
        Else

            If TxtMoneda1.Text = "" Then
                Mensaje("Ingrese una Cotizacion", WinPopup1)
                TxtMoneda1.Focus()
                Exit Sub
            End If

            If Val(TxtMoneda1.Text) = 0 Then
                Mensaje("La cotizacion no puede ser 0", WinPopup1)
                TxtMoneda1.Focus()
                Exit Sub
            End If

            ' TxtMoneda2 is hidden, yet the second rate must still be present and non-zero; it
            ' comes from MonedaCotizacion or from the stored header.
            If TxtMoneda2.Text = "" Then
                Mensaje("Ingrese una Cotizacion", WinPopup1)
                TxtMoneda2.Focus()
                Exit Sub
            End If

            If Val(TxtMoneda2.Text) = 0 Then
                Mensaje("La cotizacion no puede ser 0", WinPopup1)
                TxtMoneda2.Focus()
                Exit Sub
            End If

            ' A formula needs at least one raw-material line before it can be stored.
            If detMateriaPrima.Rows.Count = 0 Then
                Mensaje("La Fórmula número " + Textbox4.Text + " no contiene líneas de Materia Prima", WinPopup1)
                TextBox9.Focus()
                Exit Sub
            End If

            If cmdGrabar.Text = "&Grabar" Then

                ' The yield (TxtMoneda5) and both rates are passed in base form, and
                ' detMateriaPrima carries all lines.
                If formulaDerivado.Insertar(Textbox4.Text, TextBox2.Tag, Fecha1.FechaCadena, TxtMoneda5.TxtMonedaBase, 0, UsuCodigo, EmpCodigo, detMateriaPrima, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase) Then
                    Mensaje("Registro grabado correctamente", WinPopup1)
                Else
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                    Exit Sub
                End If
            Else

                If formulaDerivado.Modificar(Textbox4.Tag, TextBox2.Tag, Fecha1.FechaCadena, TxtMoneda5.TxtMonedaBase, 0, UsuCodigo, EmpCodigo, detMateriaPrima, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase) Then
                    Mensaje("Registro modificado correctamente", WinPopup1)
                Else
                    Mensaje("El registro no se ha modificado, vuelva a intentarlo", WinPopup1)
                    Exit Sub
                End If
            End If

            ' After a successful save the form returns to browsing, and CargarDatos makes the next
            ' navigation refetch the code list.
            HabilitarBotones()
            cmdNuevo.Focus()
            CargarDatos = True
            ' After an update only the caption is reset; after an insert the new CODFORMULA is
            ' looked up by the typed number and the formula is reloaded from the database, so the
            ' screen shows what was stored.
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
            Else
                Textbox4.Tag = funcion.Validar_Tabla("CODFORMULA", "PRODUCCIONDERIVADOFORMULA", "NUMFORMULA", Textbox4.Text, EmpCodigo)
                AsignarDataBindsBuscar(Textbox4.Tag)
            End If

        End If

    End Sub
    ''' <summary>
    ''' On confirmation drops all unsaved changes and shows the formula at the cursor again,
    ''' refetching the code list first.
    ''' </summary>
    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Fórmula") = vbYes Then
            Mensaje("Operación Cancelada", WinPopup1)
            Limpiar()
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            cmdNuevo.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Needs a shown formula (a non-zero number); after a successful delete the code list is
    ''' refetched and the formula now at the cursor is shown.
    ''' </summary>
    Private Sub Eliminar()

        If Val(Textbox4.Text) = 0 Then
            Exit Sub
        End If

        If MsgBox("¿Desea eliminar esta Fórmula?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Fórmula") = vbYes Then
            If formulaDerivado.Eliminar(Textbox4.Tag, TextBox2.Tag, UsuCodigo, EmpCodigo) Then
                Mensaje("Registro eliminado correctamente", WinPopup1)
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                limpiarDetalle()
            Else
                Mensaje("El registro no se ha eliminado", WinPopup1)
            End If
        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Navigation: VerificarDatos first refreshes dtCodigo if CargarDatos is set, the
    ''' CurrencyManager position moves, and AsignarDataBinds loads the code now current. The
    ''' CurrencyManager keeps the position inside 0..Count-1, so Anterior on the first record or
    ''' Siguiente on the last stays put.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position() = 0
        AsignarDataBinds()
    End Sub

    Public Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position() += 1
        AsignarDataBinds()
    End Sub

    Public Sub Anterior()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position() -= 1
        AsignarDataBinds()
    End Sub

    Public Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position() = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Opens the search over formulas joined with their product; a returned key other than "0" is a
    ''' chosen CODFORMULA, which is loaded directly without moving the dtCodigo cursor.
    ''' </summary>
    Public Sub Buscar()
        Buscar_Tabla("PRODUCCIONDERIVADOFORMULA PF INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PF.CODPRODUCTO", _
                "RTRIM(P.CODIGOBARRA) + ' - ' + RTRIM(P.DESPRODUCTO)", "PF.CODFORMULA", "PF.NUMFORMULA", "Buscar Fórmula", "PF.CODEMPRESA = ", _
                 "", "", "CONVERT(VARCHAR(10), PF.FECHAFORMULA, 103)", "Fecha", "(CASE PF.ESTADO WHEN 0 THEN 'No' ELSE 'Si' END)", "Activo", "", "", "", "", "", "", 0, "100")

        If Not Campo_clave_tablas = "0" Then
            Textbox4.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Val(Textbox4.Tag))
            CargarDatos = True
        End If
    End Sub

    ''' <summary>
    ''' Refetches dtCodigo only when CargarDatos is set, then shows the current record and clears
    ''' the flag, so plain navigation does not query the list every time.
    ''' </summary>
    Public Sub VerificarDatos()

        If CargarDatos Then
            dtCodigo.Rows.Clear()
            dtCodigo = formulaDerivado.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Shows the formula at the dtCodigo cursor. Binding Textbox4.Tag to dtCodigo reads the current
    ''' CODFORMULA, which selects the dtDescripcion data; each header control is bound just long
    ''' enough to copy its value, then all bindings are removed. DecimalMoneda must follow the
    ''' TextBox6.Tag binding, and CargarDetalle needs TxtMoneda1 filled because it converts material
    ''' costs with that rate.
    ''' </summary>
    Private Sub AsignarDataBinds()

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        Textbox4.DataBindings.Add(New Binding("Tag", dtCodigo, "CODFORMULA"))

        dtDescripcion.Rows.Clear()
        dtDescripcion = formulaDerivado.DsRecorrerDescripcion(Val(Textbox4.Tag))
        Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMFORMULA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPRODUCTO"))
        Label1.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))
        ' Label2.Tag keeps the product's unit-of-measure code.
        Label2.Tag = funcion.Validar_Tabla("CODMEDIDA", "PRODUCTOS", "CODPRODUCTO", Val(TextBox2.Tag), EmpCodigo)
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
        DecimalMoneda()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        FlatCheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADO"))

        ' The link caption offers the opposite of the current active state.
        If FlatCheckBox1.Checked Then
            LinkLabel3.Text = "Desactivar"
        Else
            LinkLabel3.Text = "Activar"
        End If
        TxtMoneda5.DataBindings.Add(New Binding("Text", dtDescripcion, "RENDIMIENTO"))
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)

        ' Dropping the bindings leaves the copied values as plain text, so typing afterwards does
        ' not write back into dtDescripcion.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        CargarDetalle()

    End Sub
    ''' <summary>
    ''' Same loading steps as AsignarDataBinds for a code given directly (from Buscar or after an
    ''' insert), so dtCodigo and its cursor play no part.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        dtDescripcion.Rows.Clear()
        dtDescripcion = formulaDerivado.DsRecorrerDescripcion(parametro_busqueda)
        Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMFORMULA"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPRODUCTO"))
        Label1.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))
        Label2.Tag = funcion.Validar_Tabla("CODMEDIDA", "PRODUCTOS", "CODPRODUCTO", Val(TextBox2.Tag), EmpCodigo)
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
        DecimalMoneda()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        FlatCheckBox1.DataBindings.Add(New Binding("Checked", dtDescripcion, "ESTADO"))

        If FlatCheckBox1.Checked Then
            LinkLabel3.Text = "Desactivar"
        Else
            LinkLabel3.Text = "Activar"
        End If

        TxtMoneda5.DataBindings.Add(New Binding("Text", dtDescripcion, "RENDIMIENTO"))
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        CargarDetalle()

    End Sub

    ''' <summary>
    ''' The two rates get 0 or CANDECIMALESIMPORTE decimals depending on funcion.DecimalPrincipal
    ''' for the company; subtotal and total get Candecimales from the formula currency. TextBox6.Tag
    ''' must already hold the currency code.
    ''' </summary>
    Private Sub DecimalMoneda()

        If Not funcion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0

        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo) = "0" Then
            Candecimales = 0
        Else
            Candecimales = CANDECIMALESIMPORTE
        End If
        TxtMoneda6.TxtMonedaDecimales = Candecimales
        TxtMoneda12.TxtMonedaDecimales = Candecimales

    End Sub
    ''' <summary>
    ''' Loads both selling rates of the formula currency for the formula date. Each control is bound
    ''' to the returned table only to copy the value, then unbound. Both are preset to "0", so if
    ''' the lookup fails or finds nothing the swallowed error leaves "0" and the Finally warns that
    ''' no rate is loaded for that date.
    ''' </summary>
    Private Sub MonedaCotizacion()

        Try
            TxtMoneda1.Text = "0"
            TxtMoneda2.Text = "0"
            Dim DataBaseLocal As New DataSet
            DecimalMoneda()
            DataBaseLocal = funcion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", DataBaseLocal, "Table.Cotizacion1venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", DataBaseLocal, "Table.Cotizacion2venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Catch

        Finally

            If TxtMoneda1.Text = "0" Or TxtMoneda2.Text = "0" Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Same copy-through-binding step for the raw material's currency (TextBox10.Tag): its first
    ''' selling rate lands in the hidden TxtMoneda15 and is later used as cotiproducto.
    ''' </summary>
    Private Sub CotizacionMonedaProducto()

        Dim DataBaseLocal As New DataSet
        DataBaseLocal = funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", DataBaseLocal, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)

    End Sub
    ''' <summary>
    ''' Five decimals on the hidden rate and cost fields that feed the currency conversion.
    ''' </summary>
    Public Sub DecimalCotizacionProducto()
        TxtMoneda15.TxtMonedaDecimales = 5
        TxtMoneda18.TxtMonedaDecimales = 5
        TxtMoneda19.TxtMonedaDecimales = 5
    End Sub

    '*******************************     BOTONES    **********************************
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    '*******************************PICTUREBOX**************************************

    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        ' Clicking the add picture routes through txtFocus with "linea", so txtFocus_GotFocus adds
        ' or updates the current line.
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        ' Removes the line last picked in the grid (Linea); with no line picked nothing is
        ' removed.
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Hover swap: the plain picture hides and the active one appears under the mouse; the
    ''' MouseLeave handlers undo it.
    ''' </summary>
    Private Sub b_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub b_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    Private Sub v_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub v_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    ''' <summary>
    ''' Enter moves to the yield field; '*' (character 42) opens the active-product search and, if a
    ''' product is chosen, fills its key, code and description. Character 0 is swallowed.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = Keys.Enter Then
            TxtMoneda5.Focus()
        End If
        If Key = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "", "", 0, "100")

            If Not Campo_clave_tablas = "0" Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label1.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key = 0 Then : e.Handled = True
        End If
    End Sub

    Private Sub fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = Keys.Enter Then
            TxtMoneda5.Focus()
        End If
        If Key = 0 Then : e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' '*' opens the product search only while an edit is open; Enter jumps to the quantity.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 42 Then
            If cmdGrabar.Enabled Then
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "", "", 0, "100")
                If Not Campo_clave_tablas = 0 Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    TextBox10.Text = Campo_descripcion_tablas
                End If
            End If
            e.Handled = True
        End If

        If Key = Keys.Enter Then
            TxtMoneda3.Focus()
        End If

        If Key = 0 Then : e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = Keys.Enter Then
            TxtMoneda3.Focus()
        End If
        If Key = 0 Then : e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = Keys.Enter Then
            TxtMoneda4.Focus()
        End If
        If Key = 0 Then : e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter on the unit cost stores the line through txtFocus; TxtMoneda6 does the same below.
    ''' </summary>
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = Keys.Enter Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If Key = 0 Then : e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = Keys.Enter Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If Key = 0 Then : e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Arrow keys move between entry fields; the line fields form a loop in which Down from the
    ''' unit cost returns to the product code.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox2.Focus()

            Case Keys.Down
                TxtMoneda5.Focus()

        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox6.Focus()

            Case Keys.Down
                TxtMoneda3.Focus()

        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox9.Focus()

            Case Keys.Down
                TxtMoneda3.Focus()

        End Select
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TextBox9.Focus()

            Case Keys.Down
                TxtMoneda4.Focus()

        End Select
    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TxtMoneda3.Focus()

            Case Keys.Down
                TextBox9.Focus()

        End Select
    End Sub

    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TxtMoneda4.Focus()

            Case Keys.Down
                TextBox9.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Up from the header product wraps to the quantity of the line entry.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Up
                TxtMoneda3.Focus()

            Case Keys.Down
                Fecha1.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Resolves the typed raw-material code to an active product, rejects one already in the grid,
    ''' then fills description, currency, costs and the unit cost in the formula currency. In add
    ''' mode every row is compared; in edit mode the row being edited (Linea) is skipped, so keeping
    ''' its own code is allowed. An empty code clears the line fields and moves to the save button.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated

        If TextBox9.Text <> "" Then ' ingreso en textbox producto

            Dim i As Integer

            ' The company argument carries an extra condition so only active products resolve; a
            ' tag of 0 means not found.
            TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")

            If Val(TextBox9.Tag) <> 0 Then

                For i = 1 To detMateriaPrima.Rows.Count
                    If EstadoDetalle = 2 And Not (i = Linea) Then
                        If detMateriaPrima.Rows(i - 1)("codigo") = TextBox9.Text Then
                            Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    Else
                        If EstadoDetalle = 0 Then
                            If detMateriaPrima.Rows(i - 1)("codigo") = TextBox9.Text Then
                                Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        End If
                    End If
                Next

                ' Row 0 holds the product's data; the code was resolved just above.
                dtDatos = formulaDerivado.ProductoDatos(TextBox9.Tag)
                TextBox10.Text = dtDatos.Rows(0)("DESPRODUCTO")
                TextBox10.Tag = dtDatos.Rows(0)("CODMONEDA")

                DecimalCotizacionProducto()
                CotizacionMonedaProducto()

                TxtMoneda18.Text = CDec(dtDatos.Rows(0)("ULTIMOCOSTO"))
                TxtMoneda19.Text = CDec(dtDatos.Rows(0)("COSTOPP"))
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)

                ' When the material's currency differs from the formula's, the average cost is
                ' converted as costoPromedio * cotiproducto / cotizacion; average cost 4 with
                ' material rate 6.5 and formula rate 1 gives 26. The converted value replaces both
                ' hidden costs; with the same currency the average cost is used unchanged.
                If TextBox10.Tag <> TextBox6.Tag Then

                    ' A non-numeric or zero formula rate would make the division fail, so the line
                    ' is refused until a rate exists.
                    If Not IsNumeric(TxtMoneda1.Text) OrElse Not IsNumeric(TxtMoneda15.Text) OrElse CDec(TxtMoneda1.Text) = 0 Then
                        Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
                        TextBox9.Focus()
                        Exit Sub
                    End If

                    costo = CDec(TxtMoneda18.Text)
                    costoPromedio = CDec(TxtMoneda19.Text)
                    cotiproducto = CDec(TxtMoneda15.Text)
                    cotizacion = CDec(TxtMoneda1.Text)

                    TxtMoneda4.TextoSQL(costoPromedio * cotiproducto / cotizacion)
                    TxtMoneda19.TextoSQL(costoPromedio * cotiproducto / cotizacion)
                    TxtMoneda18.TextoSQL(CDec(TxtMoneda4.Text))

                Else
                    TxtMoneda4.TextoSQL(CDec(TxtMoneda19.Text))
                End If

            Else : Mensaje("El codigo de producto no existe", WinPopup1)
                limpiarDetalle()
                TextBox9.Focus()
            End If
        Else
            limpiarDetalle()
            cmdGrabar.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Shows the date control's own message, then warns if the entered year is later than the
    ''' server's year, taking the server date from the same SQL expression as Limpiar; earlier years
    ''' are accepted.
    ''' </summary>
    Private Sub fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, WinPopup1)
        Dim fechaServidor As String = CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo))
        ' fechaServidor now holds only the year, compared as a number below.
        fechaServidor = (CDate(fechaServidor)).Year
        If (CDate(Fecha1.Text)).Year > fechaServidor Then
            MsgBox("El año ingresado es mayor al año del servidor...", vbInformation, "Validación de Fecha")
            Fecha1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' After the common validation of the product code, copies the product's cost currency into
    ''' TextBox6, loads that currency's rates for the formula date, sets decimals and keeps the
    ''' product's unit of measure in Label2.Tag.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated

        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label1, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "PRODUCTOACTIVO = 1 AND CODIGOBARRA", EmpCodigo), WinPopup1)

        If TextBox2.Text <> "" Then

            TextBox6.Tag = funcion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODPRODUCTO", Val(TextBox2.Tag), EmpCodigo)
            TextBox6.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Val(TextBox6.Tag), EmpCodigo)
            Label7.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Val(TextBox6.Tag), EmpCodigo)
            MonedaCotizacion()
            DecimalMoneda()
            Label2.Tag = funcion.Validar_Tabla("CODMEDIDA", "PRODUCTOS", "CODPRODUCTO", Val(TextBox2.Tag), EmpCodigo)

        End If

    End Sub

    ''' <summary>
    ''' Line subtotal is quantity times unit cost rounded to Candecimales, so 2.5 * 3.2 gives 8 with
    ''' Candecimales 0. Math.Round rounds halves to even by default, so 2 * 1.25 = 2.5 gives 2.
    ''' Nothing happens until both fields have text.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated

        If TxtMoneda3.Text = "" Or TxtMoneda4.Text = "" Then
            Exit Sub
        Else
            TxtMoneda6.TextoSQL(Math.Round(CDec(TxtMoneda3.Text) * CDec(TxtMoneda4.Text), Candecimales))
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds detMateriaPrima from the stored lines of the formula in Textbox4.Tag by replaying
    ''' each line through the entry controls and MakeDataSet, so stored lines get the same
    ''' conversion and subtotal as typed ones. It relies on EstadoDetalle being 0 so that each
    ''' MakeDataSet appends instead of overwriting.
    ''' </summary>
    Public Sub CargarDetalle()

        Dim i As Integer
        detMateriaPrima.Rows.Clear()

        Dim dt As DataTable
        dt = formulaDerivado.DsRecorrerDetalle(Val(Textbox4.Tag))

        limpiarDetalle()

        Try

            For i = 0 To dt.Rows.Count - 1

                TextBox9.Tag = dt.Rows(i)("CODPRODUCTO")
                TextBox9.Text = dt.Rows(i)("CODIGOBARRA")
                TextBox10.Text = dt.Rows(i)("DESPRODUCTO")
                TextBox10.Tag = dt.Rows(i)("CODMONEDA")
                DecimalCotizacionProducto()
                ' The material's rate is looked up again for the formula date, while the formula
                ' rate in TxtMoneda1 comes from the stored header.
                CotizacionMonedaProducto()
                TxtMoneda3.Text = CDec(dt.Rows(i)("CANTIDAD"))
                TxtMoneda18.Text = CDec(dt.Rows(i)("COSTOULTIMO"))
                TxtMoneda19.Text = CDec(dt.Rows(i)("COSTOPROMEDIO"))
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)

                If TextBox10.Tag <> TextBox6.Tag Then

                    costo = CDec(TxtMoneda18.Text)
                    costoPromedio = CDec(TxtMoneda19.Text)
                    cotiproducto = CDec(TxtMoneda15.Text)
                    cotizacion = CDec(TxtMoneda1.Text)

                    ' On this path the converted cost is rounded to Candecimales, unlike the entry
                    ' path in TextBox9_Validated.
                    TxtMoneda4.TextoSQL(Math.Round(costoPromedio * cotiproducto / cotizacion, Candecimales))
                    TxtMoneda19.TextoSQL(Math.Round(costoPromedio * cotiproducto / cotizacion, Candecimales))
                    TxtMoneda18.TextoSQL(CDec(TxtMoneda4.Text))

                Else
                    TxtMoneda4.TextoSQL(CDec(TxtMoneda19.Text))
                End If

                ' Subtotal from the stored quantity times the unit cost just set, rounded as in
                ' TxtMoneda3_Validated.
                TxtMoneda6.Text = CDec(Math.Round(CDec(dt.Rows(i)("CANTIDAD")) * CDec(TxtMoneda4.Text), Candecimales))
                TxtMoneda3.TextoSQL(CDec(TxtMoneda3.Text))
                TxtMoneda19.TextoSQL(CDec(TxtMoneda19.Text))
                TxtMoneda6.TextoSQL(CDec(TxtMoneda6.Text))

                MakeDataSet()
                limpiarDetalle()

            Next i

        Finally

            ' Runs even if a row fails, so the grid gets its style and shows the lines loaded so
            ' far; the last row becomes current, and an empty table unbinds the grid.
            MakeDataStyle()
            dgDetalle.DataSource = detMateriaPrima

            If detMateriaPrima.Rows.Count <> 0 Then

                Dim lngRow As Integer = detMateriaPrima.Rows.Count - 1
                Dim dtCell As New System.Windows.Forms.DataGridCell(lngRow, 0)
                dgDetalle.CurrentCell = dtCell

            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If

        End Try

        cmdNuevo.Focus()

    End Sub
    ''' <summary>
    ''' Defines the in-memory detail table. Quantities and amounts are kept as text and converted
    ''' back with CDec when read. Other code uses different casings (CODPRODUCTO, CostoPromedio,
    ''' codigo), which a DataTable resolves case-insensitively when only one column matches.
    ''' </summary>
    Private Sub MakeTable()

        Dim dtcLin, dtcCodigo, dtcCodProducto, dtcDescripcion, dtcCodMedida, dtcDescMedida, dtcCantidad, dtcEliminado, dtcImporte, dtcRentabilidad As DataColumn

        detMateriaPrima = New DataTable("detMateriaPrima")

        dtcLin = New DataColumn("Lin", GetType(Long))
        dtcCodigo = New DataColumn("Codigo", GetType(String))
        dtcCodProducto = New DataColumn("CodProducto", GetType(Long))
        dtcDescripcion = New DataColumn("Descripcion", GetType(String))
        dtcCodMedida = New DataColumn("CodMedida", GetType(String))
        dtcDescMedida = New DataColumn("Medida", GetType(String))
        dtcCantidad = New DataColumn("Cantidad", GetType(String))
        dtcEliminado = New DataColumn("Eliminado", GetType(Short))
        dtcImporte = New DataColumn("UltimoCosto", GetType(String))
        dtcRentabilidad = New DataColumn("Costopromedio", GetType(String))
        Dim dtcusCosto = New DataColumn("Costo", GetType(String))
        Dim dtcTotal = New DataColumn("Total", GetType(String))

        detMateriaPrima.Columns.Add(dtcLin)
        detMateriaPrima.Columns.Add(dtcCodigo)
        detMateriaPrima.Columns.Add(dtcDescripcion)
        detMateriaPrima.Columns.Add(dtcCodMedida)
        detMateriaPrima.Columns.Add(dtcDescMedida)
        detMateriaPrima.Columns.Add(dtcCantidad)
        detMateriaPrima.Columns.Add(dtcEliminado)
        detMateriaPrima.Columns.Add(dtcCodProducto)
        detMateriaPrima.Columns.Add(dtcRentabilidad)
        detMateriaPrima.Columns.Add(dtcImporte)
        detMateriaPrima.Columns.Add(dtcusCosto)
        detMateriaPrima.Columns.Add(dtcTotal)

    End Sub

    ''' <summary>
    ''' Writes the entry fields into detMateriaPrima: with EstadoDetalle 2 over row Linea (1-based),
    ''' after which line entry returns to add mode; otherwise as a new row numbered Count + 1, so
    ''' three existing rows give Lin 4 at index 3. The unit-of-measure code and name are looked up
    ''' per product, and the totals are recomputed every time.
    ''' </summary>
    Private Sub MakeDataSet()
        Dim ValorCodigo As Long

        If EstadoDetalle = 2 Then
            detMateriaPrima.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detMateriaPrima.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            ValorCodigo = funcion.Validar_Tabla("CODMEDIDA", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            detMateriaPrima.Rows(Linea - 1)("CodMedida") = ValorCodigo
            detMateriaPrima.Rows(Linea - 1)("Medida") = funcion.Descripcion_Tabla("DESMEDIDA", "UNIDADMEDIDA", "CODMEDIDA", ValorCodigo, EmpCodigo)
            detMateriaPrima.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detMateriaPrima.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detMateriaPrima.Rows(Linea - 1)("Costopromedio") = TxtMoneda19.Text
            detMateriaPrima.Rows(Linea - 1)("Costo") = TxtMoneda4.Text
            detMateriaPrima.Rows(Linea - 1)("Total") = TxtMoneda6.Text
            detMateriaPrima.Rows(Linea - 1)("Eliminado") = 0
            detMateriaPrima.Rows(Linea - 1)("CodProducto") = TextBox9.Tag
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim i = detMateriaPrima.Rows.Count + 1
            Dim nRow As DataRow = detMateriaPrima.NewRow
            nRow("Lin") = i
            detMateriaPrima.Rows.Add(nRow)
            detMateriaPrima.Rows(i - 1)("Codigo") = TextBox9.Text
            detMateriaPrima.Rows(i - 1)("Descripcion") = TextBox10.Text
            ValorCodigo = funcion.Validar_Tabla("CODMEDIDA", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            detMateriaPrima.Rows(i - 1)("CodMedida") = ValorCodigo
            detMateriaPrima.Rows(i - 1)("Medida") = funcion.Descripcion_Tabla("DESMEDIDA", "UNIDADMEDIDA", "CODMEDIDA", ValorCodigo, EmpCodigo)
            detMateriaPrima.Rows(i - 1)("Cantidad") = TxtMoneda3.Text
            detMateriaPrima.Rows(i - 1)("UltimoCosto") = TxtMoneda18.Text
            detMateriaPrima.Rows(i - 1)("Costopromedio") = TxtMoneda19.Text
            detMateriaPrima.Rows(i - 1)("Costo") = TxtMoneda4.Text
            detMateriaPrima.Rows(i - 1)("Total") = TxtMoneda6.Text
            detMateriaPrima.Rows(i - 1)("Eliminado") = 0
            detMateriaPrima.Rows(i - 1)("CodProducto") = TextBox9.Tag
        End If
        MakeTotales()
    End Sub

    ''' <summary>
    ''' MappingName must equal the DataTable name set in MakeTable or the style is not applied. Only
    ''' 7 of the 12 columns are shown; codes, last and average cost and the Eliminado flag stay
    ''' hidden. The grid is read-only, since edits go through the entry fields.
    ''' </summary>
    Private Sub MakeDataStyle()

        Dim myDataGridTableStyle As New DataGridTableStyle()
        Dim myColumnStyle As DataGridTextBoxColumn

        myDataGridTableStyle.MappingName = "detMateriaPrima"
        myDataGridTableStyle.AlternatingBackColor = Color.LightGray
        myDataGridTableStyle.AllowSorting = False

        myColumnStyle = New DataGridTextBoxColumn()
        myColumnStyle.MappingName = "Lin"
        myColumnStyle.HeaderText = "Nº"
        myColumnStyle.Width = 50
        myDataGridTableStyle.GridColumnStyles.Add(myColumnStyle)

        myColumnStyle = New DataGridTextBoxColumn()
        myColumnStyle.MappingName = "Codigo"
        myColumnStyle.HeaderText = "Producto"
        myColumnStyle.Width = 150
        myDataGridTableStyle.GridColumnStyles.Add(myColumnStyle)

        myColumnStyle = New DataGridTextBoxColumn()
        myColumnStyle.MappingName = "Descripcion"
        myColumnStyle.HeaderText = ""
        myColumnStyle.Width = Me.Width - 720
        myDataGridTableStyle.GridColumnStyles.Add(myColumnStyle)

        myColumnStyle = New DataGridTextBoxColumn()
        myColumnStyle.MappingName = "Medida"
        myColumnStyle.HeaderText = "Unidad"
        myColumnStyle.Width = 100
        myDataGridTableStyle.GridColumnStyles.Add(myColumnStyle)

        myColumnStyle = New DataGridTextBoxColumn()
        myColumnStyle.MappingName = "Cantidad"
        myColumnStyle.HeaderText = "Cantidad"
        myColumnStyle.Width = 100
        myColumnStyle.Alignment = HorizontalAlignment.Right
        myDataGridTableStyle.GridColumnStyles.Add(myColumnStyle)

        myColumnStyle = New DataGridTextBoxColumn()
        myColumnStyle.MappingName = "Costo"
        myColumnStyle.HeaderText = "Costo"
        myColumnStyle.Width = 100
        myColumnStyle.Alignment = HorizontalAlignment.Right
        myDataGridTableStyle.GridColumnStyles.Add(myColumnStyle)

        myColumnStyle = New DataGridTextBoxColumn()
        myColumnStyle.MappingName = "Total"
        myColumnStyle.HeaderText = "Sub Total"
        myColumnStyle.Width = 100
        myColumnStyle.Alignment = HorizontalAlignment.Right
        myDataGridTableStyle.GridColumnStyles.Add(myColumnStyle)


        myDataGridTableStyle.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(myDataGridTableStyle)


    End Sub


    ''' <summary>
    ''' Clears the line fields and puts the cursor on the product code for a new line.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Copies row Linea into the entry fields and switches to edit mode (EstadoDetalle 2), so the
    ''' next store overwrites this row instead of appending.
    ''' </summary>
    Private Sub CargarLinea()

        TextBox9.Text = detMateriaPrima.Rows(Linea - 1)("Codigo")
        TextBox9.Tag = detMateriaPrima.Rows(Linea - 1)("CodProducto")
        TextBox10.Text = detMateriaPrima.Rows(Linea - 1)("Descripcion")
        TxtMoneda3.TextoSQL(CDec(detMateriaPrima.Rows(Linea - 1)("Cantidad")))
        TxtMoneda4.TextoSQL(CDec(detMateriaPrima.Rows(Linea - 1)("Costo")))
        TxtMoneda18.TextoSQL(CDec(detMateriaPrima.Rows(Linea - 1)("UltimoCosto")))
        TxtMoneda19.TextoSQL(CDec(detMateriaPrima.Rows(Linea - 1)("CostoPromedio")))
        TxtMoneda6.TextoSQL(CDec(detMateriaPrima.Rows(Linea - 1)("Total")))
        MakeTotales()
        TextBox9.Focus()
        EstadoDetalle = 2

    End Sub
    ''' <summary>
    ''' Validates the entry line and stores it. A product and a numeric, non-zero quantity are
    ''' required; on a bad quantity txtFocus is set to "nolimpia" so txtFocus_GotFocus keeps the
    ''' entered values. The duplicate check mirrors TextBox9_Validated. After storing, the grid is
    ''' rebound and its last row made current.
    ''' </summary>
    Public Sub agregarDetalle()

        If TextBox9.Text.Length = 0 Then
            Mensaje("Ingrese un Producto", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If

        If Not IsNumeric(TxtMoneda3.Text) Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If

        If CDec(TxtMoneda3.Text) = 0 Then
            Mensaje("Ingrese la cantidad", WinPopup1)
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If

        Dim i As Long

        For i = 1 To detMateriaPrima.Rows.Count
            If EstadoDetalle = 2 And Not (i = Linea) Then
                If detMateriaPrima.Rows(i - 1)("codigo") = TextBox9.Text Then
                    Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                    TextBox9.Focus()
                    Exit Sub
                End If
            Else
                If EstadoDetalle = 0 Then
                    If detMateriaPrima.Rows(i - 1)("codigo") = TextBox9.Text Then
                        Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If
            End If
        Next

        MakeDataSet()
        MakeDataStyle()
        limpiarDetalle()

        If detMateriaPrima.Rows.Count <= 0 Then
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        Else
            dgDetalle.DataSource = detMateriaPrima
            Dim lngRow As Integer = detMateriaPrima.Rows.Count - 1
            Dim dtCell As New System.Windows.Forms.DataGridCell(lngRow, 0)
            dgDetalle.CurrentCell = dtCell
        End If

    End Sub
    ''' <summary>
    ''' Deletes row Linea after confirmation. For rows in the Added state, which is how MakeDataSet
    ''' creates them, Delete removes the row from the collection at once, and Lin is renumbered
    ''' 1..Count so it still matches the position that dgDetalle_MouseUp reads back. Linea is reset
    ''' first, so another click without picking a row removes nothing.
    ''' </summary>
    Private Sub EliminarDetalle()

        Dim ValorLinea As Integer
        Dim ds As DataSet

        If Linea <> 0 Then

            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Fórmula") = vbYes Then

                Dim i As Integer
                ds = New DataSet

                ValorLinea = Linea - 1
                Linea = 0

                Try
                    ' An index past the last row only shows a prompt to pick a line.
                    detMateriaPrima.Rows(ValorLinea).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try

                For i = 0 To detMateriaPrima.Rows.Count - 1
                    detMateriaPrima.Rows(i)("Lin") = i + 1
                Next
                EstadoDetalle = 0
                MakeTotales()
            Else
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()

        End If

        ' The grid is rebound whether or not a line was removed, with its last row current.
        If detMateriaPrima.Rows.Count <> 0 Then

            dgDetalle.DataSource = detMateriaPrima
            Dim lngRow As Integer = detMateriaPrima.Rows.Count - 1
            Dim dtCell As New System.Windows.Forms.DataGridCell(lngRow, 0)
            dgDetalle.CurrentCell = dtCell

        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If

        TextBox9.Focus()

    End Sub

    ''' <summary>
    ''' Only while editing: the clicked row's first column (Lin, 1-based) becomes Linea and that row
    ''' is loaded into the entry fields. A click on the header or an empty area yields no valid row,
    ''' and any error from it is swallowed.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp

        If Not cmdGrabar.Enabled Then
            cmdNuevo.Focus()
            Exit Sub
        End If

        Try

            Dim grilla As DataGrid = CType(sender, DataGrid)
            Dim ht As DataGrid.HitTestInfo = grilla.HitTest(e.X, e.Y)
            Linea = dgDetalle(ht.Row, 0)
            dgDetalle.Select(ht.Row)
            CargarLinea()

        Catch
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Scrolling returns focus to the line entry while editing, otherwise to cmdNuevo.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub
    ''' <summary>
    ''' TxtMoneda7 sums Cantidad only over products whose ACTUALIZARSTOCK is 1, and TxtMoneda12 sums
    ''' Total over every line. Lines (qty 2, total 10, stock) and (qty 3, total 6, no stock) give 2
    ''' and 16. Each line costs one lookup query, and the text values convert implicitly to Decimal.
    ''' </summary>
    Private Sub MakeTotales()

        Dim subTotalMateria As Decimal
        Dim subTotal As Decimal
        Dim i As Integer
        Dim x1 As Decimal

        For i = 1 To detMateriaPrima.Rows.Count
            If funcion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODPRODUCTO", CStr(detMateriaPrima.Rows(i - 1)("CODPRODUCTO")), EmpCodigo) = 1 Then
                x1 = detMateriaPrima.Rows(i - 1)("Cantidad")
                subTotalMateria = x1 + subTotalMateria
            End If

            x1 = detMateriaPrima.Rows(i - 1)("Total")
            subTotal = x1 + subTotal
        Next

        TxtMoneda7.Text = CDec(subTotalMateria)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)

        TxtMoneda12.Text = CDec(subTotal)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

    End Sub
    ''' <summary>
    ''' txtFocus acts as a command slot: focusing it runs the action named in its Text. For "linea"
    ''' the text is set to agregarNuevoDetalle() before storing the line, so unless agregarDetalle
    ''' switched it to "nolimpia" the second check also clears the fields for the next line; a
    ''' rejected product or duplicate leaves that text, so those fields are cleared too. "nolimpia"
    ''' keeps the values and returns to the product code.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If

        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If

        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If


    End Sub
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Imprimir()
    End Sub
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        infFormula()
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        ActivarDesactivarFormula()
    End Sub

    ''' <summary>
    ''' Opens the printed formula for the code in Textbox4.Tag in a maximized viewer, with amounts
    ''' at Candecimales decimals.
    ''' </summary>
    Private Sub Imprimir()

        Ver = New VerInformes
        reporte = New Reportes.impFormula
        reporte.SetDataSource(informe.ImpFormula(Val(Textbox4.Tag), Candecimales, 1))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False ' para desaparecer el grupo
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub

    ''' <summary>
    ''' Opens the list of all formulas in a maximized viewer, using Candecimales for amounts.
    ''' </summary>
    Private Sub infFormula()

        Ver = New VerInformes
        reporte = New Reportes.infFormula
        reporte.SetDataSource(informe.InfFormula(Candecimales, 1))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False ' para desaparecer el grupo
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub
    ''' <summary>
    ''' Changes the stored active flag after confirmation; the checkbox changes only when the call
    ''' reports success, and the link caption is then derived from the checkbox.
    ''' </summary>
    Private Sub ActivarDesactivarFormula()

        If FlatCheckBox1.Checked Then
            If MsgBox("¿Desea desactivar esta Fórmula?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Fórmula") = vbYes Then
                If formulaDerivado.Desactivar(Val(Textbox4.Tag), UsuCodigo, EmpCodigo) Then
                    Mensaje("Fórmula desactivada", WinPopup1)
                    FlatCheckBox1.Checked = False
                End If
            End If
        Else
            If MsgBox("¿Desea activar esta Fórmula?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Fórmula") = vbYes Then
                If formulaDerivado.Activar(Val(Textbox4.Tag), UsuCodigo, EmpCodigo) Then
                    Mensaje("Fórmula activada", WinPopup1)
                    FlatCheckBox1.Checked = True
                End If
            End If
        End If

        If FlatCheckBox1.Checked Then
            LinkLabel3.Text = "Desactivar"
        Else
            LinkLabel3.Text = "Activar"
        End If

    End Sub

    Private Sub TxtMoneda3_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub TxtMoneda4_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    Private Sub TxtMoneda4_TextAlignChanged(sender As Object, e As EventArgs) Handles TxtMoneda4.TextAlignChanged

    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TxtMoneda5_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda5.TextChanged

    End Sub

    ''' <summary>
    ''' Yield must be present and greater than zero; on failure focus returns to the field.
    ''' </summary>
    Private Sub TxtMoneda5_Validated(sender As Object, e As EventArgs) Handles TxtMoneda5.Validated
        If TxtMoneda5.Text = "" Then
            Mensaje("Ingrese una cantidad", WinPopup1)
            TxtMoneda5.Focus()
        Else
            If CDbl(TxtMoneda5.Text) <= 0 Then
                Mensaje("No puede ser cero(0) ", WinPopup1)
                TxtMoneda5.Focus()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Enter from the yield goes straight to the first raw-material field.
    ''' </summary>
    Private Sub TxtMoneda5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = Keys.Enter Then
            TextBox9.Focus()
        End If
    End Sub

#End Region

End Class
End Namespace
