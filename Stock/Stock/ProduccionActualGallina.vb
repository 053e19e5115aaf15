' Shows one hen production run as header quantities and costs plus a grid of its movements grouped
' by week, and lets the user close it, return pending stock, delete it, delete single lines or
' print it. The constructor builds the in-memory grid table. CargarProduccionActual, run on Load,
' fills the header boxes and that table from oSentProduccionPollo, and MakeDataStyle decides which
' of its columns the DataGrid shows. Each database action takes the production key from
' TxtMoneda5.Tag, and most also pass TextBox1.Tag and TextBox3.Tag, which the pending-stock query
' uses as branch and lot codes. The two background gradient colours are read from ElriVo.xml
' beside the assembly when the form is built and written back to it when the form closes.
Imports System.IO
Imports System.Reflection
Imports System.Xml

Namespace Stock
Partial Public Class ProduccionActualGallina
    ''' <summary>
    ''' One data-access object serves every load, close, return and delete call on this form, so all
    ''' of them go through the same instance.
    ''' </summary>
    Dim oSentProduccionPollo As New SentProduccionPollo.ProduccionPollo
    ''' <summary>
    ''' Names of the two gradient colours as Color.Name gives them. Configuraciones sets them from
    ''' the XML, every colour change refreshes them, and _Closing writes them back to the XML.
    ''' </summary>
    Dim Color1, Color2 As String
    ''' <summary>
    ''' In-memory table behind dgProduccionActual. Every column is String, so week separator rows
    ''' can hold empty text and numbers arrive already formatted. Its table name must stay equal to
    ''' the MappingName used in MakeDataStyle.
    ''' </summary>
    Private dtProduccionActual As DataTable

    ''' <summary>
    ''' The order matters here: the table must exist before Limpiar clears its rows, and the colours
    ''' must be loaded before the first paint. Loading the production data is left to the Load
    ''' event.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

        'Dar formato al DatGrid
        MakeTableProduccionActual()
        'Limpiar los controles
        Limpiar()
        'Asigna el evento Salir a los TextBox
        AsignarEventos(Me)
        ' Reads ElriVo.xml. XmlDocument.Load throws when the file is absent, and then the form
        ' cannot be constructed.
        Configuraciones()
        ConfiguracionProduccion()
        'Inicializa los decimales de los controles TxtMoneda
        TxtMoneda1.TxtMonedaDecimales = 0
        ' Decimal places decide how TextoSQL formats each box: the cost boxes TxtMoneda6, 9, 11
        ' and 12 keep five decimals, and quantities and totals keep none. TxtMoneda8 to 10 act as
        ' hidden formatters for each grid row, so their settings decide the text stored in the
        ' Cantidad, CostoUnitario and CostoTotal columns.
        TxtMoneda2.TxtMonedaDecimales = 0
        TxtMoneda3.TxtMonedaDecimales = 0
        TxtMoneda4.TxtMonedaDecimales = 0
        TxtMoneda5.TxtMonedaDecimales = 0
        TxtMoneda6.TxtMonedaDecimales = 5
        TxtMoneda7.TxtMonedaDecimales = 0
        TxtMoneda8.TxtMonedaDecimales = 0
        TxtMoneda9.TxtMonedaDecimales = 5
        TxtMoneda10.TxtMonedaDecimales = 0
        TxtMoneda11.TxtMonedaDecimales = 5
        TxtMoneda12.TxtMonedaDecimales = 5
        TxtMoneda13.TxtMonedaDecimales = 0
        TxtMoneda14.TxtMonedaDecimales = 0
        TxtMoneda15.TxtMonedaDecimales = 0
        TxtMoneda16.TxtMonedaDecimales = 0
        TxtMoneda17.TxtMonedaDecimales = 0
        TxtMoneda18.TxtMonedaDecimales = 0
        TxtMoneda19.TxtMonedaDecimales = 0
        TxtMoneda20.TxtMonedaDecimales = 0

    End Sub

    'Controla el color del form
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Refresh makes OnPaintBackground repaint the gradient with the new colour. The names are
        ' kept so _Closing can save them.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor to BottomRightColor across the client
    ''' rectangle. The base method is not called, so this gradient is the only background drawn. The
    ''' brush is disposed in Finally whether or not the fill succeeded.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush = Nothing
        Try
            ' Create a LinearGradientBrush (requires System.Drawing.Drawing2D).

            ' This example uses the TopLeftColor and BottomRightColor of the 
            ' ColorPicker to create a diagonal gradient filling the form's client 
            ' rectangle.

            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            ' Fill the client rectangle.
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
            ' Use the default background if an issue occurs filling the background.
        Finally
            If Not b Is Nothing Then b.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the grid style because the Producto column width is taken from the current form
    ''' width. Any exception while rebuilding is ignored, so a resize never interrupts the user.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        'El evento redimensiona el datagrid para 
        'ajustarlo al ancho del formulario
        Try
            MakeDataStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Looks in ElriVo.xml, under configuration/Usuario, for add entries whose key is the form name
    ''' followed by Color1 or Color2, and applies their values as the gradient colours. For a form
    ''' named X, only the keys XColor1 and XColor2 are read. Other entries are ignored, and missing
    ''' keys leave the designer colours in place.
    ''' </summary>
    Private Sub Configuraciones()
        Dim oAssembly As Assembly = System.Reflection.Assembly.GetExecutingAssembly()

        Dim sLocation As String = oAssembly.Location

        Dim sCurrentAssemblyFileName As String = sLocation
        ' Only the folder of the running assembly is kept, so the file is expected next to the
        ' assembly.
        sCurrentAssemblyFileName = System.IO.Path.GetDirectoryName(sLocation)
        Dim fiAppConfig As New IO.FileInfo(sCurrentAssemblyFileName & "\ElriVo.xml")

        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(fiAppConfig.FullName)
        Dim node As XmlNode
        ' Both the configuration and the Usuario elements must exist. The indexer returns Nothing
        ' for a missing child element, and the loop cannot start on Nothing.
        For Each node In xmlDoc("configuration")("Usuario")
            If node.Name = "add" Then
                ' Every add node must carry both key and value attributes, because GetNamedItem is
                ' dereferenced directly.
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                    ' Storing the name right away means an unchanged colour is written back
                    ' unchanged on close.
                    Color1 = TopLeftColor.Color.Name.ToString
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                    Color2 = BottomRightColor.Color.Name.ToString
                End If
            End If
        Next


    End Sub

    ''' <summary>
    ''' Writes Color1 and Color2 back into the matching add entries and saves the whole file. Only
    ''' keys that already exist are updated. If the form's keys are absent nothing is added, so a
    ''' colour change is not kept.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim oAssembly As Assembly = System.Reflection.Assembly.GetExecutingAssembly()


        Dim sLocation As String = oAssembly.Location

        Dim sCurrentAssemblyFileName As String = sLocation
        sCurrentAssemblyFileName = System.IO.Path.GetDirectoryName(sLocation)
        Dim fiAppConfig As New IO.FileInfo(sCurrentAssemblyFileName & "\ElriVo.xml")

        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(fiAppConfig.FullName)
        Dim node As XmlNode
        For Each node In xmlDoc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        'Saves the modified configuration file.
        xmlDoc.Save(fiAppConfig.FullName)
    End Sub
    ''' <summary>
    ''' Closes the form when Escape is pressed; Texto attaches it to the form's KeyPress event. The
    ''' Escape character code is 27, the same value as Keys.Escape, which is why the Short code can
    ''' be matched against it.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        'Captura el valor ascii de la tecla
        Select Case KeyAscii
            Case System.Windows.Forms.Keys.Escape
                Me.Close() 'Si presionó esc sale
        End Select

    End Sub
    ''' <summary>
    ''' Resets the header and unbinds the grid. The constructor also calls it, so dtProduccionActual
    ''' must already exist. TxtMoneda5.Text is set to empty text while the other amount boxes get
    ''' zero, and TextBox3.Tag gets zero.
    ''' </summary>
    Private Sub Limpiar()
        'Inicializar los controles
        TextBox1.Text = ""
        TextBox2.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        TxtMoneda1.Text = 0
        TxtMoneda2.Text = 0
        TxtMoneda3.Text = 0
        TxtMoneda4.Text = 0
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = 0
        TxtMoneda7.Text = 0
        TxtMoneda11.Text = 0
        TxtMoneda12.Text = 0
        TxtMoneda13.Text = 0
        TxtMoneda14.Text = 0
        TxtMoneda15.Text = 0
        TxtMoneda16.Text = 0
        TxtMoneda17.Text = 0
        TxtMoneda18.Text = 0
        TxtMoneda19.Text = 0
        TxtMoneda20.Text = 0
        TextBox3.Tag = 0
        Label2.Text = ""
        Label4.Text = ""
        Label15.Text = ""
        ' The grid is detached first and the rows removed afterwards, so the next load starts from
        ' an empty table.
        dgProduccionActual.TableStyles.Clear()
        dgProduccionActual.DataSource = Nothing
        dtProduccionActual.Rows.Clear()
    End Sub
    ''' <summary>
    ''' Sets captions, tooltips and highlight colours at load time. TxtMoneda8 to 10 are hidden
    ''' because CargarProduccionActual uses them only to format each row's amounts.
    ''' </summary>
    Private Sub Texto()
        Label11.Text = "Producción Nº"
        Label1.Text = "Sucursal"
        Label3.Text = "Producto"
        Label5.Text = "Inicio de Producción"
        Label6.Text = "Fin de Producción"
        Label19.Text = "Historial a partir de la Compra"
        Label7.Text = "Cantidad Inicial"
        Label8.Text = "Cantidad Muerta"
        Label9.Text = "Cantidad Transferida"
        Label18.Text = "Cantidad a Transferir"
        Label10.Text = "Cantidad en Producción"
        Label14.Text = "Moneda"
        Label16.Text = "Costo Inicial"
        Label17.Text = "Variación de Costo"
        Label12.Text = "Costo en Producción"
        Label13.Text = "Costo Total en Producción"
        Label20.Text = "Costo por Compra"
        Label24.Text = "Costo por Gastos"
        Label21.Text = "Costo por Balanceados"
        Label22.Text = "Costo por Mortandad"
        Label23.Text = "Costo Total por Producción"
        LinkLabel3.Text = "Ficha de Producción"
        TxtMoneda8.Visible = False
        TxtMoneda9.Visible = False
        TxtMoneda10.Visible = False
        'Inicializa los controles tool tip text
        Tool1.SetToolTip(cmdProcesar, "Preparar para envío")
        Tool1.SetToolTip(cmdEliminar, "Elimina la Producción actual")
        Tool1.SetToolTip(cmdSalir, "Cierra la pantalla")
        Label10.ForeColor = Color.IndianRed
        Label23.ForeColor = Color.IndianRed
        Label13.ForeColor = Color.IndianRed
        Label19.ForeColor = Color.IndianRed
        'Setear el evento KeyPress para salir del Form al apretar la tecla ESC
        AddHandler MyBase.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Runs once when the form first appears: captions and the Escape handler first, then the data
    ''' for the production keyed by TxtMoneda5.Tag.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        'Cargar producción
        CargarProduccionActual()
    End Sub

    Private Sub cmdProcesar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProcesar.Click
        Procesar()
    End Sub
    Private Sub cmdDevolverProduccion_Click(sender As Object, e As EventArgs) Handles cmdDevolverProduccion.Click
        DevolverProduccion()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdEliminarLinea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminarLinea.Click
        EliminarLinea()
    End Sub

    ''' <summary>
    ''' Setting DialogResult closes the form when it is shown modally. Procesar and Eliminar also
    ''' return Cancel on success, while EliminarLinea and DevolverProduccion return OK.
    ''' </summary>
    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Closes the production run. It refuses while TxtMoneda13 holds pending stock, which is the
    ''' opposite of DevolverProduccion, since that one runs only when the amount is not zero. For
    ''' example, with 40 birds still pending the user must first return them. Once the box reads 0,
    ''' the close is sent with the production key, its display text, Label2's text, the user and the
    ''' company.
    ''' </summary>
    Private Sub Procesar()
        Dim fechaProceso As String
        If CDec(TxtMoneda13.Text) > 0 Then
            Mensaje("Esta Producción tiene transferencias pendientes", WinPopup1)
            cmdSalir.Focus()
            Exit Sub
        End If
        ' The date is today's short date in the current culture, not a date chosen by the user.
        fechaProceso = Now.ToShortDateString
        'Procesar producción
        If oSentProduccionPollo.ProcesarGallinas(TxtMoneda5.Tag, TxtMoneda5.Text, fechaProceso, Label2.Text, UsuCodigo, EmpCodigo) Then
            Mensaje("Proceso finalizado correctamente", WinPopup1)
            DialogResult = Windows.Forms.DialogResult.Cancel
        Else
            Mensaje("Proceso no finalizado", WinPopup1)
        End If
    End Sub
    ''' <summary>
    ''' Deletes the whole production after a chain of checks, and any of them can stop it. The
    ''' earliest detail date must pass the close-date control, and a closed production needs
    ''' confirmation. Transfers linked to a slaughterhouse production, or returns linked to a credit
    ''' note, block the delete. Transfers, returns and mortality adjustments each ask for
    ''' confirmation before the final question.
    ''' </summary>
    Private Sub Eliminar()
        Dim fechaMinima As String = funcion.Descripcion_Tabla("''), MIN(FECHA", "PRODUCCIONGALLINADETALLE", "CODPRODUCCION = " & TxtMoneda5.Tag & " ---", "", EmpCodigo)
        ' A lookup result of "0" is treated as no detail dates, and the close-date control is
        ' skipped.
        If fechaMinima <> "0" Then
            If Not ControlFechaCierre(fechaMinima) Then
                MsgBox("No es posible eliminar, La fecha del Movimiento es menor a la Fecha de Cierre actual", MsgBoxStyle.Information)
                Exit Sub
            End If
        End If

        ' A non-empty end date in Fecha2 marks the production as closed.
        If Fecha2.FechaCadena <> "" Then
            If MsgBox("Esta Producción está cerrada. ¿Desea continuar?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Producción") = MsgBoxResult.No Then
                cmdSalir.Focus()
                Exit Sub
            End If
        End If

        Dim Codcomprobante As Long

        ' This block runs only when the transferred quantity is above zero. Each slaughterhouse
        ' row is traced from its voucher number to the voucher code, then to its transfer, then to
        ' any slaughterhouse production that received it. One match is enough to abort.
        If CDec(TxtMoneda3.Text) > 0 Then
            'Verificar si existe envío al matadero
            Dim i As Integer
            For i = 0 To dtProduccionActual.Rows.Count - 1
                If dtProduccionActual.Rows(i).Item("Tipo") = "ENVIO A MATADERO" Then
                    Codcomprobante = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", dtProduccionActual.Rows(i).Item("Comprobante"), EmpCodigo)
                    Dim codTransferencia As Long = funcion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "CODCOMPROBANTE = " & Codcomprobante & " AND NUMTRANSFERENCIA", dtProduccionActual.Rows(i).Item("Numero"), EmpCodigo)
                    Dim codMatadero As Long = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONMATADEROINGRESO", "CODTRANSFERENCIA = " & codTransferencia & " ---", "", EmpCodigo)
                    If codMatadero > 0 Then
                        MsgBox("La producción no puede ser eliminada por que tiene transferencias asociadas al matadero.", MsgBoxStyle.Critical, "Producción actual de Pollos")
                        Exit Sub
                    End If
                End If
                ' Returns are also checked inside this loop, so a production with transfers
                ' rejects a return that was already credited, even when TxtMoneda19 reads zero.
                If dtProduccionActual.Rows(i).Item("Tipo") = "DEVOLUCION DE GALLOS Y GALLINAS PP" Then
                    Codcomprobante = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", dtProduccionActual.Rows(i).Item("Comprobante"), EmpCodigo)
                    Dim coddevolucion As String = funcion.Descripcion_Tabla("NUMDEVOLUCION", "DEVOLUCIONCOMPRA", "CODCOMPROBANTE = " & Codcomprobante & " AND NUMDEVOLUCION", dtProduccionActual.Rows(i).Item("Numero"), EmpCodigo)
                    ' The return number goes through ComillasSQL because it is spliced into the
                    ' SQL condition text. A payment row with the same voucher code and number
                    ' means a credit note exists.
                    Dim codpaganza As Long = funcion.Validar_Tabla("CODPAGANZAS", "PAGANZAS", "CODCOMPROBANTE = " & Codcomprobante & " AND NUMCOMPROBANTE = '" & ComillasSQL(coddevolucion) & "' ---", "", EmpCodigo)
                    If codpaganza > 0 Then
                        MsgBox("La producción no puede ser eliminada por que tiene devoluciones asociadas a notas de crédito.", MsgBoxStyle.Critical, "Producción actual de Gallos y gallinas")
                        Exit Sub
                    End If
                End If
            Next
            If MsgBox("Esta Producción tiene transferencias que serán eliminadas. ¿Desea continuar?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Producción") = MsgBoxResult.No Then
                cmdSalir.Focus()
                Exit Sub
            End If
        End If

        ' Same credit-note check as above, driven here by the returned quantity. A production with
        ' both transfers and returns runs it twice and asks two separate confirmations.
        If CDec(TxtMoneda19.Text) > 0 Then
            'Verificar si existen devoluciones
            Dim i As Integer
            For i = 0 To dtProduccionActual.Rows.Count - 1
                If dtProduccionActual.Rows(i).Item("Tipo") = "DEVOLUCION DE GALLOS Y GALLINAS PP" Then
                    Codcomprobante = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", dtProduccionActual.Rows(i).Item("Comprobante"), EmpCodigo)
                    Dim coddevolucion As String = funcion.Descripcion_Tabla("NUMDEVOLUCION", "DEVOLUCIONCOMPRA", "CODCOMPROBANTE = " & Codcomprobante & " AND NUMDEVOLUCION", dtProduccionActual.Rows(i).Item("Numero"), EmpCodigo)
                    Dim codpaganza As Long = funcion.Validar_Tabla("CODPAGANZAS", "PAGANZAS", "CODCOMPROBANTE = " & Codcomprobante & " AND NUMCOMPROBANTE = '" & ComillasSQL(coddevolucion) & "' ---", "", EmpCodigo)
                    If codpaganza > 0 Then
                        MsgBox("La producción no puede ser eliminada por que tiene devoluciones asociadas a notas de crédito.", MsgBoxStyle.Critical, "Producción actual de Gallos y gallinas")
                        Exit Sub
                    End If
                End If
            Next
            If MsgBox("Esta Producción tiene devoluciones que serán eliminadas. ¿Desea continuar?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Producción") = MsgBoxResult.No Then
                cmdSalir.Focus()
                Exit Sub
            End If
        End If

        ' Mortality adjustments need no lookup, only a confirmation.
        If CDec(TxtMoneda2.Text) > 0 Then
            If MsgBox("Esta Producción tiene ajustes por mortandad que serán eliminados. ¿Desea continuar?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Producción") = MsgBoxResult.No Then
                cmdSalir.Focus()
                Exit Sub
            End If
        End If

        ' Only this final Yes reaches the database. Every earlier No moves focus to cmdSalir and
        ' leaves the data unchanged.
        Dim result As MsgBoxResult = MsgBox("¿Está seguro de eliminar esta Producción?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Producción actual de Gallos y gallinas")
        If result = MsgBoxResult.Yes Then
            'Eliminar produccion
            If oSentProduccionPollo.EliminarProduccionGallina(TxtMoneda5.Tag, TxtMoneda5.Text, TextBox1.Tag, TextBox3.Tag, Label2.Text, UsuCodigo, EmpCodigo, CODPOLLITO, Principal.CODPOLLO) Then
                Dim sAux As String = "Producción eliminada"
                Mensaje(sAux)
                DialogResult = Windows.Forms.DialogResult.Cancel

            Else
                Dim sAux As String = "Producción no fue eliminada"
                Mensaje(sAux, WinPopup1)
                cmdSalir.Focus()
            End If
        Else
            cmdSalir.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Tells whether a purchase was recorded under a given voucher type. The voucher number text is
    ''' turned into its code, and then COMPRAS is searched for that purchase code together with that
    ''' voucher code. For the call with "CIC", a purchase booked under any other voucher type
    ''' returns False.
    ''' </summary>
    Private Function VerificarComprobanteCompra(numComprobante As String, codcompra As Long) As Boolean
        Dim CodComprobante As Long
        CodComprobante = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numComprobante, EmpCodigo)
        Dim codcomp As Long = funcion.Validar_Tabla("CODCOMPRA", "COMPRAS", "CODCOMPRA = " & codcompra & " AND CODCOMPROBANTE", CodComprobante, EmpCodigo)
        If codcomp > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal; for example, a'b
    ''' becomes a''b.
    ''' </summary>
    Private Function ComillasSQL(ByVal valor As Object) As String
        Return Convert.ToString(valor).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Deletes one movement line chosen by its Lin number. The line is located in
    ''' dtProduccionActual and must then pass, in order, the purchase-voucher rule, the close-date
    ''' control, the initial-transfer rule and the minimum-row rule. After that, the branch matching
    ''' its Tipo asks for confirmation and calls the matching oSentProduccionPollo method. Success
    ''' returns OK, which closes the form.
    ''' </summary>
    Private Sub EliminarLinea()
        Dim i As Integer
        Dim j As Integer, codigoCompra As Long

        ' The current grid row's Lin is offered as the default, and week separator rows carry an
        ' empty Lin. An empty answer, which is also what Cancel gives, ends the method.
        Dim aux As String = InputBox("Ingrese el Nº de Línea que desea eliminar", "Eliminar Línea", dtProduccionActual.Rows(dgProduccionActual.CurrentRowIndex).Item("Lin"))
        If aux = "" Then Exit Sub

        ' Val gives zero for text that does not start with a number, so such text is rejected
        ' along with line number zero.
        If Val(aux) = 0 Then
            MsgBox("Ingrese una Línea válida", MsgBoxStyle.Information, "Eliminar Línea")
            Exit Sub
        End If

        ' Lin is compared as text, so the input must match the number exactly as the grid shows
        ' it, for example 7 and not 07.
        For i = 0 To dtProduccionActual.Rows.Count - 1
            If dtProduccionActual.Rows(i).Item("Lin") = aux Then
                j = i
                Exit For
            End If
        Next
        ' j stays 0 when no row matches. When the table is filled, row 0 is always the first week
        ' separator and never holds a movement, so 0 can stand for not found.
        If j = 0 Then
            MsgBox("Ingrese una Línea válida", MsgBoxStyle.Information, "Eliminar Línea")
            Exit Sub
        End If
        codigoCompra = dtProduccionActual.Rows(j).Item("CODCOMPRA")
        ' Among purchases, only CIC ones may be deleted, and only when Existe_EntradaInicial
        ' reports an earlier initial transfer or purchase line.
        If dtProduccionActual.Rows(j).Item("Tipo") = "COMPRA DE GALLOS Y GALLINAS PP" And VerificarComprobanteCompra("CIC", codigoCompra) Then
            If Existe_EntradaInicial(dtProduccionActual, j) = 0 Then
                MsgBox("La producción comienza con esta Compra, por lo tanto esta línea no puede ser eliminada.", MsgBoxStyle.Critical, "Producción actual de Gallos y gallinas")
                Exit Sub
            End If
        ElseIf dtProduccionActual.Rows(j).Item("Tipo") = "COMPRA DE GALLOS Y GALLINAS PP" And Not VerificarComprobanteCompra("CIC", codigoCompra) Then
            MsgBox("Solo se pueden eliminar compras CIC, esta línea no puede ser eliminada.", MsgBoxStyle.Critical, "Producción actual de Gallos y gallinas")
            Exit Sub
        End If

        ' The line's own date is checked against the close date, whatever its type.
        If Not ControlFechaCierre(CStr(dtProduccionActual.Rows(j).Item("Fecha"))) Then
            MsgBox("No es posible eliminar, La fecha del Movimiento es menor a la Fecha de Cierre actual", MsgBoxStyle.Information)
            Exit Sub
        End If

        If dtProduccionActual.Rows(j).Item("Tipo") = "TRANSFERENCIA INICIAL" Then

            MsgBox("La producción utiliza esta Transferencia, por lo tanto esta línea no puede ser eliminada.", MsgBoxStyle.Critical, "Producción actual de Gallos y gallinas")
            Exit Sub
        End If

        ' Two rows mean one week separator plus this single movement, so removing it would leave
        ' the production without movements.
        If dtProduccionActual.Rows.Count <= 2 Then

            MsgBox("No es posible eliminar esta linea porque es la única en la Producción", MsgBoxStyle.Critical, "Producción actual de Gallos y gallinas")
            Exit Sub
        End If

        ' VerificarComprobanteCompra is queried again here. By this point a purchase line can only
        ' be a CIC purchase, because the others exited above.
        If dtProduccionActual.Rows(j).Item("Tipo") = "COMPRA DE GALLOS Y GALLINAS PP" And VerificarComprobanteCompra("CIC", codigoCompra) Then
            Dim result As MsgBoxResult = MsgBox("¿Está seguro de eliminar esta compra CIC?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Producción actual de Gallos y gallinas")
            If result = MsgBoxResult.Yes Then
                'Eliminar la compra
                If oSentProduccionPollo.EliminarCompraGallina(TxtMoneda5.Tag, dtProduccionActual.Rows(j).Item("Codcompra"), dtProduccionActual.Rows(j).Item("Cantidad"), TxtMoneda5.Text, TextBox1.Tag, TextBox3.Tag, Label2.Text, UsuCodigo, EmpCodigo, CODPOLLITO, Principal.CODPOLLO) Then
                    Dim sAux As String = "Línea eliminada"
                    Mensaje(sAux)
                    DialogResult = Windows.Forms.DialogResult.OK
                Else
                    Dim sAux As String = "Línea no fue eliminada"
                    Mensaje(sAux, WinPopup1)
                    cmdSalir.Focus()
                End If
            End If
        End If

        ' A return already tied to a credit note cannot be removed. Unlike Eliminar, this path
        ' reads the voucher code and number from DEVOLUCIONCOMPRA by the line's
        ' CodDevolucionCompra, and the payment lookup uses funcion.Maximo over the filtered
        ' PAGANZAS.
        If dtProduccionActual.Rows(j).Item("Tipo") = "DEVOLUCION DE GALLOS Y GALLINAS PP" Then

            Dim CodComprobante As Long
            CodComprobante = funcion.Validar_Tabla("CODCOMPROBANTE", "DEVOLUCIONCOMPRA", "CODDEVOLUCION", dtProduccionActual.Rows(j).Item("CodDevolucionCompra"), EmpCodigo)
            Dim NumDevolucion As String
            NumDevolucion = funcion.Descripcion_Tabla("NUMDEVOLUCION", "DEVOLUCIONCOMPRA", "CODDEVOLUCION", dtProduccionActual.Rows(j).Item("CodDevolucionCompra"), EmpCodigo)
            Dim codpaganza As Long = funcion.Maximo("CODPAGANZAS", "PAGANZAS WHERE CODCOMPROBANTE = " & CodComprobante & " AND NUMCOMPROBANTE = '" & ComillasSQL(NumDevolucion) & "' ")
            If codpaganza > 0 Then
                MsgBox("La línea no puede ser eliminada por que tiene devoluciones asociadas a notas de crédito", MsgBoxStyle.Critical, "Producción actual de Gallos y gallinas")
                Exit Sub
            End If

            Dim result As MsgBoxResult = MsgBox("¿Está seguro de eliminar esta devolución?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Producción actual de Gallos y gallinas")
            If result = MsgBoxResult.Yes Then
                'Eliminar la devolucion
                If oSentProduccionPollo.EliminarDevolucionCompraGallina(TxtMoneda5.Tag, dtProduccionActual.Rows(j).Item("CodDevolucionCompra"), dtProduccionActual.Rows(j).Item("Cantidad"), TxtMoneda5.Text, TextBox1.Tag, Label2.Text, UsuCodigo, EmpCodigo, CODPOLLITO, Principal.CODPOLLO) Then
                    Dim sAux As String = "Línea eliminada"
                    Mensaje(sAux)
                    DialogResult = Windows.Forms.DialogResult.OK
                Else
                    Dim sAux As String = "Línea no fue eliminada"
                    Mensaje(sAux, WinPopup1)
                    cmdSalir.Focus()
                End If
            End If
        End If

        ' Expenses take one of two delete paths. A CodTransferencia above 1 sends the transfer
        ' code to EliminarGastoTransferidoGallina, and anything else sends CodCompra to
        ' EliminarGastoGallina. CodTransferencia is text, so VB converts it to a number for the
        ' comparison.
        If dtProduccionActual.Rows(j).Item("Tipo") = "GASTOS VARIOS" Then
            Dim result As MsgBoxResult = MsgBox("¿Está seguro de eliminar este gasto?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Producción actual de Gallos y gallinas")
            If result = MsgBoxResult.Yes Then
                If dtProduccionActual.Rows(j).Item("CodTransferencia") > 1 Then
                    If oSentProduccionPollo.EliminarGastoTransferidoGallina(TxtMoneda5.Tag, dtProduccionActual.Rows(j).Item("CodTransferencia"), TxtMoneda5.Text, TextBox1.Tag, TextBox3.Tag, Label2.Text, UsuCodigo, EmpCodigo, CODPOLLITO, Principal.CODPOLLO) Then
                        Dim sAux As String = "Línea eliminada"
                        Mensaje(sAux)
                        DialogResult = Windows.Forms.DialogResult.OK
                    Else
                        Dim sAux As String = "Línea no fue eliminada"
                        Mensaje(sAux, WinPopup1)
                        cmdSalir.Focus()
                    End If
                Else
                    'Eliminar el gasto
                    If oSentProduccionPollo.EliminarGastoGallina(TxtMoneda5.Tag, dtProduccionActual.Rows(j).Item("CodCompra"), TxtMoneda5.Text, TextBox1.Tag, TextBox3.Tag, Label2.Text, UsuCodigo, EmpCodigo, CODPOLLITO, Principal.CODPOLLO) Then
                        Dim sAux As String = "Línea eliminada"
                        Mensaje(sAux)
                        DialogResult = Windows.Forms.DialogResult.OK
                    Else
                        Dim sAux As String = "Línea no fue eliminada"
                        Mensaje(sAux, WinPopup1)
                        cmdSalir.Focus()
                    End If
                End If
            Else
                Exit Sub
            End If

        End If

        ' Mortality and positive adjustments both delete by CodAjuste and pass the line quantity.
        If dtProduccionActual.Rows(j).Item("Tipo") = "AJUSTE POR MORTANDAD" Then
            Dim result As MsgBoxResult = MsgBox("¿Está seguro de eliminar esta mortandad?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Producción actual de Gallos y gallinas")
            If result = MsgBoxResult.Yes Then
                'Eliminar la mortandad
                If oSentProduccionPollo.EliminarMortandadGallina(TxtMoneda5.Tag, dtProduccionActual.Rows(j).Item("CodAjuste"), dtProduccionActual.Rows(j).Item("Cantidad"), TxtMoneda5.Text, TextBox1.Tag, TextBox3.Tag, Label2.Text, UsuCodigo, EmpCodigo, CODPOLLITO, Principal.CODPOLLO) Then
                    Dim sAux As String = "Línea eliminada"
                    Mensaje(sAux)
                    DialogResult = Windows.Forms.DialogResult.OK
                Else
                    Dim sAux As String = "Línea no fue eliminada"
                    Mensaje(sAux, WinPopup1)
                    cmdSalir.Focus()
                End If
            End If
        End If

        If dtProduccionActual.Rows(j).Item("Tipo") = "AJUSTE POSITIVO DE AVES" Then
            Dim result As MsgBoxResult = MsgBox("¿Está seguro de eliminar este ajuste positivo?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Producción actual de Gallos y gallinas")
            If result = MsgBoxResult.Yes Then
                'Eliminar el ajuste positivo
                If oSentProduccionPollo.EliminarAjustePositivoGallina(TxtMoneda5.Tag, dtProduccionActual.Rows(j).Item("CodAjuste"), dtProduccionActual.Rows(j).Item("Cantidad"), TxtMoneda5.Text, TextBox1.Tag, TextBox3.Tag, Label2.Text, UsuCodigo, EmpCodigo, CODPOLLITO, Principal.CODPOLLO) Then
                    Dim sAux As String = "Línea eliminada"
                    Mensaje(sAux)
                    DialogResult = Windows.Forms.DialogResult.OK
                Else
                    Dim sAux As String = "Línea no fue eliminada"
                    Mensaje(sAux, WinPopup1)
                    cmdSalir.Focus()
                End If
            End If
        End If

        ' Feed shipments delete by their transfer code and pass no quantity.
        If dtProduccionActual.Rows(j).Item("Tipo") = "ENVIO DE BALANCEADOS" Then
            Dim result As MsgBoxResult = MsgBox("¿Está seguro de eliminar este envío de Balanceado?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Producción actual de Gallos y gallinas")
            If result = MsgBoxResult.Yes Then
                'Eliminar la transferencia
                If oSentProduccionPollo.EliminarEnvioBalanceadoGallina(TxtMoneda5.Tag, dtProduccionActual.Rows(j).Item("CodTransferencia"), TxtMoneda5.Text, TextBox1.Tag, TextBox3.Tag, Label2.Text, UsuCodigo, EmpCodigo, CODPOLLITO, Principal.CODPOLLO) Then
                    Dim sAux As String = "Línea eliminada"
                    Mensaje(sAux)
                    DialogResult = Windows.Forms.DialogResult.OK
                Else
                    Dim sAux As String = "Línea no fue eliminada"
                    Mensaje(sAux, WinPopup1)
                    cmdSalir.Focus()
                End If
            Else
                Exit Sub
            End If
        End If

        ' A shipment already received by a slaughterhouse production cannot be removed. CLng turns
        ' the text transfer code into a number before it is spliced into the condition.
        If dtProduccionActual.Rows(j).Item("Tipo") = "ENVIO A MATADERO" Then

            Dim codMatadero As Long = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONMATADEROINGRESO", "CODTRANSFERENCIA = " & CLng(dtProduccionActual.Rows(j).Item("CodTransferencia")) & " ---", "", EmpCodigo)
            If codMatadero > 0 Then
                MsgBox("La transferencia forma parte de una producción del Matadero, por lo tanto esta línea no puede ser eliminada.", MsgBoxStyle.Critical, "Producción actual de Gallos y gallinas")
                Exit Sub
            End If

            Dim result As MsgBoxResult = MsgBox("¿Está seguro de eliminar este envío al matadero?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Producción actual de Gallos y gallinas")
            If result = MsgBoxResult.Yes Then
                'Eliminar la transferencia
                If oSentProduccionPollo.EliminarEnvioMataderoGallina(TxtMoneda5.Tag, TextBox3.Tag, dtProduccionActual.Rows(j).Item("CodTransferencia"), dtProduccionActual.Rows(j).Item("Cantidad"), TxtMoneda5.Text, TextBox1.Tag, Label2.Text, UsuCodigo, EmpCodigo, CODPOLLITO, Principal.CODPOLLO) Then
                    Dim sAux As String = "Línea eliminada"
                    Mensaje(sAux)
                    DialogResult = Windows.Forms.DialogResult.OK
                Else
                    Dim sAux As String = "Línea no fue eliminada"
                    Mensaje(sAux, WinPopup1)
                    cmdSalir.Focus()
                End If
            Else
                Exit Sub
            End If
        End If

    End Sub

    Private Function Existe_EntradaInicial(ByVal dtProduccionActual As DataTable, ByVal nroLinea As Integer) As Integer
        Dim i As Integer
        Dim existeEntrada As Long = 0

        For i = 0 To dtProduccionActual.Rows.Count - 1
            If dtProduccionActual.Rows(i).Item("Lin").ToString <> "" Then         'linea va vacia cuando la fila es fecha de la semana
                If CInt(dtProduccionActual.Rows(i).Item("Lin")) < nroLinea And (dtProduccionActual.Rows(i).Item("Tipo") = "TRANSFERENCIA INICIAL" Or dtProduccionActual.Rows(i).Item("Tipo") = "COMPRA DE GALLOS Y GALLINAS PP") Then
                    existeEntrada = CInt(dtProduccionActual.Rows(i).Item("Lin"))
                    Exit For
                End If
            End If
        Next
        Return existeEntrada

    End Function

    ''' <summary>
    ''' Returns the pending stock counted in TxtMoneda13, and runs only when that count is not zero.
    ''' TextBox3.Tag is passed twice, in two parameter positions, along with the pollo and pollito
    ''' product codes.
    ''' </summary>
    Private Sub DevolverProduccion()
        If CDec(TxtMoneda13.Text) = 0 Then
            Mensaje("Esta Producción no tiene transferencias pendientes", WinPopup1)
            cmdSalir.Focus()
            Exit Sub
        End If

        If oSentProduccionPollo.DevolverProduccionGallina(TxtMoneda5.Tag, TxtMoneda5.Text, Principal.CODPOLLO, CODPOLLITO, TxtMoneda13.Text, TextBox1.Tag, TextBox3.Tag, TextBox3.Tag, UsuCodigo, EmpCodigo) Then
            DialogResult = Windows.Forms.DialogResult.OK
            Mensaje("Proceso finalizado correctamente", WinPopup1)
        Else
            Mensaje("Proceso no finalizado", WinPopup1)
        End If
    End Sub

    ''' <summary>
    ''' Focus goes back to cmdSalir after every scroll of the read-only grid.
    ''' </summary>
    Private Sub dgProductos_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgProduccionActual.Scroll
        cmdSalir.Focus()
    End Sub

    ''' <summary>
    ''' After a click the table is rebound, every week separator row (empty Fecha) is selected
    ''' again, and the current cell moves to column 0 of the last row. Errors are ignored, and focus
    ''' returns to cmdSalir either way.
    ''' </summary>
    Private Sub dgProductos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgProduccionActual.Click
        Try
            If dtProduccionActual.Rows.Count <> 0 Then
                dgProduccionActual.DataSource = dtProduccionActual
                Dim i As Int32
                For i = 0 To dtProduccionActual.Rows.Count - 1
                    If dtProduccionActual.Rows(i).Item("Fecha") = "" Then
                        dgProduccionActual.Select(i)
                    End If
                Next

                Dim fila As Integer = dtProduccionActual.Rows.Count - 1
                Dim cela As New DataGridCell(fila, 0)
                dgProduccionActual.CurrentCell = cela
            Else
                dgProduccionActual.TableStyles.Clear()
                dgProduccionActual.DataSource = Nothing
            End If
            cmdSalir.Focus()
        Catch ex As Exception

        Finally
            cmdSalir.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' Same rebinding and reselection as the Click handler, run when the mouse button is released.
    ''' </summary>
    Private Sub dgProductos_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgProduccionActual.MouseUp
        Try
            If dtProduccionActual.Rows.Count <> 0 Then
                dgProduccionActual.DataSource = dtProduccionActual
                Dim i As Int32
                For i = 0 To dtProduccionActual.Rows.Count - 1
                    If dtProduccionActual.Rows(i).Item("Fecha") = "" Then
                        dgProduccionActual.Select(i)
                    End If
                Next

                Dim fila As Integer = dtProduccionActual.Rows.Count - 1
                Dim cela As New DataGridCell(fila, 0)
                dgProduccionActual.CurrentCell = cela
            Else
                dgProduccionActual.TableStyles.Clear()
                dgProduccionActual.DataSource = Nothing
            End If
            cmdSalir.Focus()
        Catch ex As Exception

        Finally
            cmdSalir.Focus()
        End Try
    End Sub
    'Carga los campos con los datos de la produccion actual
    Public Sub CargarProduccionActual()
        ' Fills the header from DsProduccionActualGallina and rebuilds dtProduccionActual from
        ' DsProduccionActualDetalleGallina. A week separator row is added each time a movement
        ' falls past the current seven-day window. Each movement's cost total is added, by its
        ' Tipo, to one of seven running totals, and the cost boxes are filled from them at the
        ' end. The grid is formatted and rebound in Finally, so it is refreshed even when a row
        ' fails to load.
        Dim dtProduccion, dtDetalleProduccion As DataTable
        Dim i As Int32
        Dim sem As Integer
        Dim fechaSemana As DateTime
        Dim totalCompra As Decimal = 0
        Dim totalDevolucion As Decimal = 0
        Dim totalGasto As Decimal = 0
        Dim totalBalanceado As Decimal = 0
        Dim totalMortandad As Decimal = 0
        Dim totalAjustePositivo As Decimal = 0
        Dim totalMatadero As Decimal = 0

        dtProduccion = oSentProduccionPollo.DsProduccionActualGallina(TxtMoneda5.Tag)
        ' With no header row, the header boxes keep their previous values and the detail is still
        ' loaded. The pending stock in TxtMoneda13 is the summed quantity of the pollo product in
        ' PRODUCTOSUCURSAL for this lot and branch, and both Procesar and DevolverProduccion
        ' depend on it.
        If dtProduccion.Rows.Count > 0 Then
            TxtMoneda1.TextoSQL(CDec(dtProduccion.Rows(0).Item("CANTIDADCOMPRADA")))    'Cantidad comprada
            TxtMoneda19.TextoSQL(CDec(dtProduccion.Rows(0).Item("CANTIDADDEVUELTA")))    'Cantidad devuelta
            TxtMoneda2.TextoSQL(CDec(dtProduccion.Rows(0).Item("CANTIDADMUERTA")))     'Cantidad muerta
            TxtMoneda3.TextoSQL(CDec(dtProduccion.Rows(0).Item("CANTIDADTRANSFERIDA")))    'Cantidad transferida
            TxtMoneda11.TextoSQL(CDec(dtProduccion.Rows(0).Item("COSTOINICIAL")))       'Costo inicial
            ' Variation is the cost in TxtMoneda6 minus the initial cost just loaded: with 12.5
            ' and 10 it shows 2.5. TxtMoneda6 is not filled here, so the result uses whatever that
            ' box already holds.
            TxtMoneda12.TextoSQL(CDec(TxtMoneda6.Text) - CDec(TxtMoneda11.Text))                  'Variación de costo
            'Si todavía está en producción busca las transferencias pendientes.
            TxtMoneda13.TextoSQL(CDec(funcion.Descripcion_Tabla("''), ISNULL(SUM(CANTIDAD), 0", "PRODUCTOSUCURSAL", _
                "CODPRODUCTO = " & Principal.CODPOLLO & " AND CODSUCLOTE = '" & ComillasSQL(TextBox3.Tag) & "' AND CODSUCURSAL = " & TextBox1.Tag & " ---", TextBox1.Tag, EmpCodigo)))
        End If
        dtProduccion.Clear()
        dtDetalleProduccion = oSentProduccionPollo.DsProduccionActualDetalleGallina(TxtMoneda5.Tag, CODPOLLITO, Principal.CODPOLLO)
        ' The formatter boxes are cleared before the first row and again after each row.
        LimpiarProduccionActual()
        Try
            For i = 0 To dtDetalleProduccion.Rows.Count - 1
                'Cargar las semanas
                If i = 0 Then
                    ' The first movement opens week 1, and the window end is set seven days after
                    ' its date. A separator row holding only the week caption in Producto is added
                    ' before it.
                    sem = 1
                    fechaSemana = CDate(dtDetalleProduccion.Rows(i).Item("Fecha")).AddDays(7)
                    dtProduccionActual.Rows.Add(dtProduccionActual.NewRow())
                    dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("Lin") = ""
                    dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("Orden") = ""
                    dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("CodCompra") = ""
                    dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("CodDevolucionCompra") = ""
                    dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("CodTransferencia") = ""
                    dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("CodAjuste") = ""
                    dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("Fecha") = ""
                    dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("Tipo") = ""
                    dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("Comprobante") = ""
                    dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("Numero") = ""
                    dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("CodigoBarra") = ""
                    dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("Producto") = vbCrLf & "S E M A N A  Nº " & sem
                    dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("Moneda") = ""
                    dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("Cantidad") = ""
                    dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("CostoUnitario") = ""
                    dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("CostoTotal") = ""
                Else
                    ' Later movements add one separator for each seven-day step until their date
                    ' fits. If the first movement is on day 1, the window ends on day 8, and a
                    ' movement on day 20 passes 8 and then 15, so weeks 2 and 3 are added and it
                    ' lands in week 3. A movement on exactly day 8 stays in week 1 because the
                    ' test is strict. A date before the window adds no separator.
                    While CDate(dtDetalleProduccion.Rows(i).Item("Fecha")) > fechaSemana
                        sem += 1
                        fechaSemana = fechaSemana.AddDays(7)
                        dtProduccionActual.Rows.Add(dtProduccionActual.NewRow())
                        dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("Lin") = ""
                        dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("Orden") = ""
                        dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("CodCompra") = ""
                        dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("CodDevolucionCompra") = ""
                        dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("CodTransferencia") = ""
                        dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("CodAjuste") = ""
                        dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("Fecha") = ""
                        dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("Tipo") = ""
                        dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("Comprobante") = ""
                        dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("Numero") = ""
                        dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("CodigoBarra") = ""
                        dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("Producto") = vbCrLf & "S E M A N A  Nº " & sem
                        dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("Moneda") = ""
                        dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("Cantidad") = ""
                        dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("CostoUnitario") = ""
                        dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("CostoTotal") = ""
                    End While
                End If
                'Cargar las compras, devoluciones, transferencias
                dtProduccionActual.Rows.Add(dtProduccionActual.NewRow())
                ' Lin numbers movements 1, 2, 3 by their detail position and skips separators.
                ' EliminarLinea and Existe_EntradaInicial search by it.
                dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("Lin") = i + 1
                dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("Orden") = dtDetalleProduccion.Rows(i).Item("LINEANUMERO")
                dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("CodCompra") = dtDetalleProduccion.Rows(i).Item("CODCOMPRA")
                dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("CodDevolucionCompra") = dtDetalleProduccion.Rows(i).Item("CODDEVOLUCIONCOMPRA")
                dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("CodTransferencia") = dtDetalleProduccion.Rows(i).Item("CODTRANSFERENCIA")
                dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("CodAjuste") = dtDetalleProduccion.Rows(i).Item("CODAJUSTE")
                dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("Fecha") = dtDetalleProduccion.Rows(i).Item("FECHA")
                dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("Tipo") = dtDetalleProduccion.Rows(i).Item("TIPO")
                dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("Comprobante") = dtDetalleProduccion.Rows(i).Item("COMPROBANTE")
                dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("Numero") = dtDetalleProduccion.Rows(i).Item("NUMERO")
                dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("CodigoBarra") = dtDetalleProduccion.Rows(i).Item("CODIGOBARRA")
                dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("Producto") = dtDetalleProduccion.Rows(i).Item("PRODUCTO")
                dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("Moneda") = dtDetalleProduccion.Rows(i).Item("MONEDA")

                ' The raw amounts pass through the hidden formatter boxes, so the grid text is
                ' formatted like the header: quantity and total rounded to whole units, unit cost
                ' to five places.
                TxtMoneda8.TextoSQL(Math.Round(CDec(dtDetalleProduccion.Rows(i).Item("CANTIDAD")), 0))
                TxtMoneda9.TextoSQL(Math.Round(CDec(dtDetalleProduccion.Rows(i).Item("COSTO")), 5))
                TxtMoneda10.TextoSQL(Math.Round(CDec(dtDetalleProduccion.Rows(i).Item("COSTOTOTAL")), 0))

                dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("Cantidad") = TxtMoneda8.Text
                dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("CostoUnitario") = TxtMoneda9.Text
                dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1).Item("CostoTotal") = TxtMoneda10.Text

                ' Initial transfers count toward the purchase total.
                Select Case CStr(dtDetalleProduccion.Rows(i).Item("TIPO"))
                    Case "COMPRA DE GALLOS Y GALLINAS PP"
                        totalCompra += CDec(dtDetalleProduccion.Rows(i).Item("COSTOTOTAL"))
                    Case "TRANSFERENCIA INICIAL"
                        totalCompra += CDec(dtDetalleProduccion.Rows(i).Item("COSTOTOTAL"))
                    Case "DEVOLUCION DE GALLOS Y GALLINAS PP"
                        totalDevolucion += CDec(dtDetalleProduccion.Rows(i).Item("COSTOTOTAL"))
                    Case "GASTOS VARIOS"
                        totalGasto += CDec(dtDetalleProduccion.Rows(i).Item("COSTOTOTAL"))
                    Case "ENVIO DE BALANCEADOS"
                        totalBalanceado += CDec(dtDetalleProduccion.Rows(i).Item("COSTOTOTAL"))
                    Case "AJUSTE POR MORTANDAD"
                        totalMortandad += CDec(dtDetalleProduccion.Rows(i).Item("COSTOTOTAL"))
                    Case "AJUSTE POSITIVO DE AVES"
                        totalAjustePositivo += CDec(dtDetalleProduccion.Rows(i).Item("COSTOTOTAL"))
                    Case "ENVIO A MATADERO"
                        totalMatadero += CDec(dtDetalleProduccion.Rows(i).Item("COSTOTOTAL"))
                End Select

                LimpiarProduccionActual()
            Next
            ' Positive adjustments and slaughterhouse shipments have no box of their own and only
            ' affect the overall figure.
            TxtMoneda14.TextoSQL(Math.Round(totalCompra, 0))
            TxtMoneda20.TextoSQL(Math.Round(totalDevolucion, 0))
            TxtMoneda18.TextoSQL(Math.Round(totalGasto, 0))
            TxtMoneda15.TextoSQL(Math.Round(totalBalanceado, 0))
            TxtMoneda16.TextoSQL(Math.Round(totalMortandad, 0))
            ' Overall cost is purchases minus returns, plus expenses, feed and positive
            ' adjustments, minus mortality and slaughterhouse shipments. With 1000, 100, 50, 200,
            ' 0, 30 and 500 the box shows 620.
            TxtMoneda17.TextoSQL(Math.Round(totalCompra - totalDevolucion + totalGasto + totalBalanceado + totalAjustePositivo - totalMortandad - totalMatadero, 0))
        Catch ex As Exception
            ' Any failure shows the full exception text, and rows added before the failure stay in
            ' the table.
            MsgBox(ex.ToString)
        Finally
            ' The source table is emptied whether or not loading succeeded.
            dtDetalleProduccion.Rows.Clear()
            'Dar formato al DataGrid
            MakeDataStyle()
            Try

                ' Separator rows are recognised by an empty Fecha and selected so they stand out.
                ' The current row is then set to the last line.
                If dtProduccionActual.Rows.Count <> 0 Then
                    dgProduccionActual.DataSource = dtProduccionActual
                    For i = 0 To dtProduccionActual.Rows.Count - 1
                        If dtProduccionActual.Rows(i).Item("Fecha") = "" Then
                            dgProduccionActual.Select(i)
                        End If
                    Next
                    dgProduccionActual.CurrentRowIndex = dtProduccionActual.Rows.Count - 1
                Else
                    dgProduccionActual.TableStyles.Clear()
                    dgProduccionActual.DataSource = Nothing
                End If
                cmdSalir.Focus()

            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Builds the grid table once, from the constructor. CodCompra, CodDevolucionCompra,
    ''' CodTransferencia and CodAjuste are kept for EliminarLinea but have no column style, so the
    ''' grid does not show them.
    ''' </summary>
    Private Sub MakeTableProduccionActual()
        dtProduccionActual = New DataTable("dtProduccionActual")

        Dim dtcLin As DataColumn = New DataColumn("Lin", GetType(String))
        Dim dtcOrden As DataColumn = New DataColumn("Orden", GetType(String))
        Dim dtcCodCompra As DataColumn = New DataColumn("CodCompra", GetType(String))
        Dim dtcCodDevolucionCompra As DataColumn = New DataColumn("CodDevolucionCompra", GetType(String))
        Dim dtcCodTransferencia As DataColumn = New DataColumn("CodTransferencia", GetType(String))
        Dim dtcCodAjuste As DataColumn = New DataColumn("CodAjuste", GetType(String))
        Dim dtcFecha As DataColumn = New DataColumn("Fecha", GetType(String))
        Dim dtcTipo As DataColumn = New DataColumn("Tipo", GetType(String))
        Dim dtcComprobante As DataColumn = New DataColumn("Comprobante", GetType(String))
        Dim dtcNumero As DataColumn = New DataColumn("Numero", GetType(String))
        Dim dtcCodigoBarra As DataColumn = New DataColumn("CodigoBarra", GetType(String))
        Dim dtcProducto As DataColumn = New DataColumn("Producto", GetType(String))
        Dim dtcMoneda As DataColumn = New DataColumn("Moneda", GetType(String))
        Dim dtcCantidad As DataColumn = New DataColumn("Cantidad", GetType(String))
        Dim dtcCostoUnitario As DataColumn = New DataColumn("CostoUnitario", GetType(String))
        Dim dtcCostoTotal As DataColumn = New DataColumn("CostoTotal", GetType(String))

        dtProduccionActual.Columns.Add(dtcLin)
        dtProduccionActual.Columns.Add(dtcOrden)
        dtProduccionActual.Columns.Add(dtcCodCompra)
        dtProduccionActual.Columns.Add(dtcCodDevolucionCompra)
        dtProduccionActual.Columns.Add(dtcCodTransferencia)
        dtProduccionActual.Columns.Add(dtcCodAjuste)
        dtProduccionActual.Columns.Add(dtcFecha)
        dtProduccionActual.Columns.Add(dtcTipo)
        dtProduccionActual.Columns.Add(dtcComprobante)
        dtProduccionActual.Columns.Add(dtcNumero)
        dtProduccionActual.Columns.Add(dtcCodigoBarra)
        dtProduccionActual.Columns.Add(dtcProducto)
        dtProduccionActual.Columns.Add(dtcMoneda)
        dtProduccionActual.Columns.Add(dtcCantidad)
        dtProduccionActual.Columns.Add(dtcCostoUnitario)
        dtProduccionActual.Columns.Add(dtcCostoTotal)

    End Sub


    ''' <summary>
    ''' Builds the grid's column layout: only the twelve mapped columns appear, and Producto gets
    ''' the width left after the fixed ones. The eleven fixed widths add up to 810 pixels, and
    ''' Producto takes the form width minus 880, so a form 1200 pixels wide gives it 320. Sorting is
    ''' off, which keeps the separator rows in load order.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim tableGrid As New DataGridTableStyle

        ' Must equal the name given to dtProduccionActual in MakeTableProduccionActual, or the
        ' style is not applied.
        tableGrid.MappingName = "dtProduccionActual"
        tableGrid.AllowSorting = False
        Dim colTextBox As DataGridTextBoxColumn

        colTextBox = New DataGridTextBoxColumn
        colTextBox.MappingName = "Lin"
        colTextBox.HeaderText = "Nº"
        colTextBox.Width = 30
        tableGrid.GridColumnStyles.Add(colTextBox)

        colTextBox = New DataGridTextBoxColumn
        colTextBox.MappingName = "Orden"
        colTextBox.HeaderText = "Orden"
        colTextBox.Width = 50
        tableGrid.GridColumnStyles.Add(colTextBox)

        colTextBox = New DataGridTextBoxColumn
        colTextBox.MappingName = "Fecha"
        colTextBox.HeaderText = "Fecha"
        colTextBox.Width = 80
        tableGrid.GridColumnStyles.Add(colTextBox)

        ' Tipo and Producto use DataGridTextMultiColumn held as Object, so their properties are
        ' set late-bound. The separator caption starts with a line break, and rows are 40 pixels
        ' high.
        Dim col As Object = New DataGridTextMultiColumn
        col.MappingName = "Tipo"
        col.HeaderText = "Tipo"
        col.Width = 110
        tableGrid.GridColumnStyles.Add(col)

        colTextBox = New DataGridTextBoxColumn
        colTextBox.MappingName = "Comprobante"
        colTextBox.HeaderText = "Comp."
        colTextBox.Width = 50
        tableGrid.GridColumnStyles.Add(colTextBox)

        colTextBox = New DataGridTextBoxColumn
        colTextBox.MappingName = "Numero"
        colTextBox.HeaderText = "Número"
        colTextBox.Width = 80
        tableGrid.GridColumnStyles.Add(colTextBox)

        colTextBox = New DataGridTextBoxColumn
        colTextBox.MappingName = "CodigoBarra"
        colTextBox.HeaderText = "Producto"
        colTextBox.Width = 60
        tableGrid.GridColumnStyles.Add(colTextBox)

        col = New DataGridTextMultiColumn
        col.MappingName = "Producto"
        col.HeaderText = ""
        col.Width = Me.Width - 880
        tableGrid.GridColumnStyles.Add(col)

        colTextBox = New DataGridTextBoxColumn
        colTextBox.MappingName = "Cantidad"
        colTextBox.HeaderText = "Cantidad"
        colTextBox.Width = 80
        colTextBox.Alignment = HorizontalAlignment.Right
        tableGrid.GridColumnStyles.Add(colTextBox)

        colTextBox = New DataGridTextBoxColumn
        colTextBox.MappingName = "Moneda"
        colTextBox.HeaderText = "Moneda"
        colTextBox.Width = 70
        tableGrid.GridColumnStyles.Add(colTextBox)

        colTextBox = New DataGridTextBoxColumn
        colTextBox.MappingName = "CostoUnitario"
        colTextBox.HeaderText = "Costo"
        colTextBox.Width = 100
        colTextBox.Alignment = HorizontalAlignment.Right
        tableGrid.GridColumnStyles.Add(colTextBox)

        colTextBox = New DataGridTextBoxColumn
        colTextBox.MappingName = "CostoTotal"
        colTextBox.HeaderText = "Total"
        colTextBox.Width = 100
        colTextBox.Alignment = HorizontalAlignment.Right
        tableGrid.GridColumnStyles.Add(colTextBox)

        tableGrid.PreferredRowHeight = 40
        tableGrid.GridLineColor = Color.Gray
        tableGrid.SelectionBackColor = Color.Gray

        dgProduccionActual.ReadOnly = True

        ' Old styles are removed first, so repeated calls from _Resize replace the layout instead
        ' of adding another.
        dgProduccionActual.TableStyles.Clear()
        dgProduccionActual.TableStyles.Add(tableGrid)
    End Sub

    ''' <summary>
    ''' Resets the three hidden formatter boxes between rows, so one row's amounts never carry into
    ''' the next.
    ''' </summary>
    Private Sub LimpiarProduccionActual()
        TxtMoneda8.ResetText() 'Cantidad Item
        TxtMoneda9.ResetText() 'Costo Item
        TxtMoneda10.ResetText() 'CostoTotal Item
    End Sub
    Private Sub LinkLabel3_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        Imprimir()
    End Sub

    ''' <summary>
    ''' Passes every header value and dtProduccionActual to informe.infProduccionActualPolloDetalle,
    ''' binds the result to a new report, and opens it in a maximized viewer. Show is not modal, so
    ''' this form stays usable. The report prints the values currently on screen, which come from
    ''' the last load.
    ''' </summary>
    Private Sub Imprimir()
        Ver = New VerInformes
        reporte = New Reportes.infProduccionActualPolloDetalle
        reporte.SetDataSource(informe.infProduccionActualPolloDetalle(TxtMoneda5.Text, Label2.Text, Label29.Text, Label4.Text, Fecha1.Text, Fecha2.Text, TxtMoneda1.Text, TxtMoneda19.Text, TxtMoneda2.Text, TxtMoneda3.Text, TxtMoneda13.Text,
                                                                      TxtMoneda4.Text, Label15.Text, TxtMoneda11.Text, TxtMoneda12.Text, TxtMoneda6.Text, TxtMoneda7.Text, TxtMoneda14.Text, TxtMoneda20.Text, TxtMoneda18.Text, TxtMoneda15.Text,
                                                                      TxtMoneda16.Text, TxtMoneda17.Text, dtProduccionActual))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Bound to the grid's Navigate event but does nothing.
    ''' </summary>
    Private Sub dgProduccionActual_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgProduccionActual.Navigate

    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click

    End Sub

    Private Sub Label7_Click(sender As Object, e As EventArgs) Handles Label7.Click

    End Sub

    Private Sub TxtMoneda18_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda18.TextChanged

    End Sub

    Private Sub TxtMoneda15_TextChanged(sender As Object, e As EventArgs) Handles TxtMoneda15.TextChanged

    End Sub
End Class
End Namespace
