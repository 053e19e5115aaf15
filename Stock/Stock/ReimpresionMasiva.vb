' Drives a form with two jobs: annulling a sales budget, and reprinting a batch of sale tickets
' chosen by branch, expedition point, number range, date range and client range. Each lookup or
' Validated handler puts the internal code in a field's Tag and the visible number in its Text.
' Later steps read the codes from the Tags. Anular reads the budget's Tag together with dtDetalle
' and moneda, which TextBox4_Validated fills. Both the reprint button and the link call
' Validaciones, then ArmarCondicion, and share the resulting condicion with Imprimir or
' VerFacturas. The gradient colors are read from ElriVo.xml on load and written back on closing.
Imports BD.ABD
Imports Funcion.Funcion
Imports SentCompras.Facturas
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class ReimpresionMasiva

    Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' One instance for the form's lifetime; it loads the budget detail in CargarDetalle and
    ''' performs the annulment in Anular.
    ''' </summary>
    Dim objPresupuesto As New SentPresupuesto.Presupuesto
    ''' <summary>
    ''' Set to the branch of the budget when TextBox4 is validated, and zeroed by Limpiar.
    ''' </summary>
    Dim codSucursal As Long
    ''' <summary>
    ''' Opened and closed only around the audit insert at the end of Imprimir.
    ''' </summary>
    Dim sqlc1 As New SqlConnection
    Dim cmd As SqlCommand
    ''' <summary>
    ''' Starts as an empty table in Texto so that Anular always has a table to pass; CargarDetalle
    ''' replaces it with the detail of the validated budget.
    ''' </summary>
    Dim dtDetalle As DataTable
    ''' <summary>
    ''' Color names captured in ColorChanged; _Closing writes color1 and color2 into ElriVo.xml
    ''' under this form's Color1 and Color2 keys.
    ''' </summary>
    Dim color1 As String
    Dim color2 As String
    ''' <summary>
    ''' Fixed comprobante code used by the reprint filter, both sale lookups, the printer lookup and
    ''' the print call.
    ''' </summary>
    Dim codComprobante As String = "19"
    ''' <summary>
    ''' Branch of the budget, read again inside Anular just before the annulment is confirmed.
    ''' </summary>
    Dim sucursal As Long
    ''' <summary>
    ''' Currency code of the validated budget; it selects the decimals of the amount field and is
    ''' passed to the annulment.
    ''' </summary>
    Dim moneda As Long
    ''' <summary>
    ''' SQL filter text built by ArmarCondicion and read by Imprimir and VerFacturas, so it must be
    ''' rebuilt before either runs.
    ''' </summary>
    Dim condicion As String

    ''' <summary>
    ''' Refresh repaints the background through OnPaintBackground with the new colors. The names are
    ''' stored so that _Closing can persist them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' When the colors are changed via clicking on one of the squares, assign the
        ' current colors, and redraw the form.
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the default background. If the brush cannot be built, for example when the client
    ''' rectangle has zero width or height while minimized, the exception is swallowed and nothing
    ''' is painted.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' A local reference to the Brush that will be painting the background.
        Dim br As Brush
        Try
            ' Create the Brush using the Background Colors for the Gradient, the Gradient
            ' will start at the Top Left and end at the Bottom Right.
            br = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            ' Clean up.
            If Not br Is Nothing Then
                ' br is still Nothing when the brush constructor threw, so the check keeps Finally
                ' from failing while it disposes.
                br.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A resize changes the gradient's rectangle, so the whole form is repainted rather than only
    ''' the newly exposed area.
    ''' </summary>
    Private Sub Caja_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Setup order: Texto creates dtDetalle and sets fonts, Limpiar resets every field and Tag, and
    ''' Configuraciones applies the stored colors. Focus then starts on the branch field of the
    ''' reprint section.
    ''' </summary>
    Private Sub Anular_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)
        Call Texto()
        Call Limpiar()
        Call Configuraciones()
        TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Besides creating the empty detail table, registers Salir on the form's KeyPress so that
    ''' Escape can close the form.
    ''' </summary>
    Private Sub Texto()
        dtDetalle = New DataTable("DETALLE")
        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        Label4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label5.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        TxtMoneda4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Resets both sections of the form. Tags go back to 0 so that no code from a previous
    ''' selection survives after its Text is cleared. condicion and codSucursal are cleared too, and
    ''' the amount field goes back to CANDECIMALESIMPORTE decimals.
    ''' </summary>
    Private Sub Limpiar()
        TextBox3.Tag = 0
        TextBox3.Text = ""
        Label20.Text = ""
        TextBox4.Text = ""
        TextBox1.Tag = 0
        TextBox1.Text = ""
        Label4.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TextBox2.Text = ""
        TextBox2.Tag = 0
        TextBox9.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = ""
        Label7.Text = ""
        condicion = ""
        codSucursal = 0

        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox7.Tag = 0
        TextBox8.Tag = 0
        Label13.Text = ""
        Label15.Text = ""
    End Sub

    ''' <summary>
    ''' Finds ElriVo.xml in the directory of the executing assembly and scans configuration/Usuario.
    ''' For a form whose Name is X, it looks for add elements keyed XColor1 and XColor2 and turns
    ''' their value into a color with Color.FromName. If the file cannot be loaded, the exception
    ''' reaches the Load handler.
    ''' </summary>
    Public Sub Configuraciones()
        Dim objCFG As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        'el assembly de la propia aplicacion
        Dim strAppPath As String = objCFG.Location
        'la ruta completa del assembly, equivale a 
        'System.Windows.Forms.Application.ExecutablePath

        Dim strAppDir As String = strAppPath
        'esto elimina el nombre del ejecutable de la ruta original
        '(es algo tan simple como buscar a partir de la derecha 
        'de un backslash (caracter "\") y quedarnos con el contenido
        strAppDir = System.IO.Path.GetDirectoryName(strAppPath)

        Dim objCFGFile As New System.IO.FileInfo(strAppDir & "\ElriVo.xml")

        'el xml de configuracion en el mismo directorio 
        'que la aplicacion
        Dim docCFG As New System.Xml.XmlDocument
        'instanciamos el objeto del documento xml

        docCFG.Load(objCFGFile.FullName)
        'cargamos el doc xml

        Dim nCFG As System.Xml.XmlNode

        'iteramos sobre cada uno de los nodos del xml buscando
        'los nodos con el atributo "key" con el valor buscado 
        For Each nCFG In docCFG.Item("configuration").Item("Usuario")
            ' Only add elements carry key/value pairs; any other child node is skipped.
            If (nCFG.Name = "add") Then
                If nCFG.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then TopLeftColor.Color = System.Drawing.Color.FromName(nCFG.Attributes.GetNamedItem("value").Value.ToString)
                If nCFG.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then BottomRightColor.Color = System.Drawing.Color.FromName(nCFG.Attributes.GetNamedItem("value").Value.ToString)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Repeats the lookup done in Configuraciones, overwrites the value of this form's Color1 and
    ''' Color2 keys with color1 and color2, then saves the document to the same path. A key that is
    ''' absent from the file is not created.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim objCFG As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        'el assembly de la propia aplicacion
        Dim strAppPath As String = objCFG.Location
        'la ruta completa del assembly, equivale a 
        'System.Windows.Forms.Application.ExecutablePath

        Dim strAppDir As String = strAppPath
        'esto elimina el nombre del ejecutable de la ruta original
        '(es algo tan simple como buscar a partir de la derecha 
        'de un backslash (caracter "\") y quedarnos con el contenido
        strAppDir = System.IO.Path.GetDirectoryName(strAppPath)

        Dim objCFGFile As New System.IO.FileInfo(strAppDir & "\ElriVo.xml")
        'el xml de configuracion en el mismo directorio 
        'que la aplicacion
        'instanciamos el objeto del documento xml

        Dim docCFG As New System.Xml.XmlDocument
        docCFG.Load(objCFGFile.FullName)
        'cargamos el doc xml

        Dim nCFG As System.Xml.XmlNode

        'iteramos sobre cada uno de los nodos del xml buscando
        'los nodos con el atributo "key" con el valor buscado 
        For Each nCFG In docCFG.Item("configuration").Item("Usuario")
            If (nCFG.Name = "add") Then
                If nCFG.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then nCFG.Attributes.GetNamedItem("value").Value = color1
                If nCFG.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then nCFG.Attributes.GetNamedItem("value").Value = color2
            End If
        Next

        ' Rewrites the whole XML file, so other entries under configuration are saved back as they
        ' were loaded.
        docCFG.Save(objCFGFile.FullName)

    End Sub

    ''' <summary>
    ''' Keys.Escape has the same numeric value as the Escape character code, which lets the Short
    ''' from Asc be compared with the enum directly.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub btAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles cmdAnular.Click
        ' The cmdAnular button drives the annulment path.
        Anular()
    End Sub
    ''' <summary>
    ''' Checks run in order, and the first failure shows a message and stops: type present, number
    ''' present, budget not already annulled (ESTADO equal to 1), and budget not linked to a sale in
    ''' VENTASPRESUPUESTO. Then it reads the branch, asks for confirmation and calls
    ''' objPresupuesto.anular. The call receives the budget code, branch, detail, type code,
    ''' company, number, currency, client name, the amount field's TxtMonedaBase and the user.
    ''' </summary>
    Private Sub Anular()
        If TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante", Nothing)
            TextBox3.Focus()
            Exit Sub
        End If
        If TextBox4.Text = "" Then
            Mensaje("Ingrese un Número", Nothing)
            TextBox4.Focus()
            Exit Sub
        End If
        ' The budget is identified by the code kept in TextBox4's Tag, not by the visible number.
        If funcion.Validar_Tabla("ESTADO", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", _
              Val(TextBox4.Tag), EmpCodigo) = 1 Then
            Mensaje("Este Presupuesto ya está anulado", Nothing)
            TextBox3.Focus()
            Exit Sub
        End If
        ' Any count above zero means a sale was already generated from this budget, so annulling
        ' is refused.
        If funcion.Validar_Tabla_Sin_Empresa("CODVENTA", "VENTASPRESUPUESTO", "CODPRESUPUESTO", _
               TextBox4.Tag) > 0 Then
            Mensaje("Este Presupuesto pertenece a una Venta", Nothing)
            TextBox3.Focus()
            Exit Sub
        End If
        ' The branch is read from the budget row itself, not from the reprint section's branch
        ' field.
        sucursal = funcion.Validar_Tabla("CODSUCURSAL", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", _
                TextBox4.Tag, EmpCodigo)

        ' Only a Yes answer continues; No leaves every field as it is.
        If MsgBox("¿Está seguro de anular este comprobante?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Anular") = MsgBoxResult.Yes Then
            If Me.objPresupuesto.anular(TextBox4.Tag, sucursal, dtDetalle, _
            CLng(TextBox3.Tag), EmpCodigo, TextBox4.Text, moneda, "", "", "", Label4.Text, _
            TxtMoneda4.TxtMonedaBase, UsuCodigo) Then
                Mensaje("Comprobante anulado correctamente", Nothing)
                ' A successful annulment clears the whole form, including the reprint filters.
                Limpiar()
            Else
                Mensaje("Comprobante no ha sido anulado", Nothing)
            End If
            TextBox3.Focus()
        End If

    End Sub
    Public Sub CargarDetalle()
        ' Keeps dtDetalle in step with the budget whose code is in TextBox4's Tag; it is called
        ' only from TextBox4_Validated.
        dtDetalle = objPresupuesto.DsRecorrerDetalle(Val(TextBox4.Tag))
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles TextBox3.KeyPress
        ' Enter moves to the budget number. Character code 42 opens a lookup over TIPOCOMPROBANTE.
        ' Character code 0 is swallowed.
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            TextBox4.Focus()
        End If
        If tecla = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar " _
            & "Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            ' The lookup leaves "0" in Campo_clave_tablas when nothing is chosen. In that case the
            ' type is cleared. Otherwise the code, number and description fill Tag, Text and
            ' Label20.
            If Campo_clave_tablas = "0" Then
                TextBox3.Tag = 0 : TextBox3.Text = "" : Label20.Text = ""
            Else
                TextBox3.Tag = Campo_clave_tablas : TextBox3.Text = Campo_numero_tablas : Label20.Text = _
                Campo_descripcion_tablas
            End If
            ' Marking the key as handled keeps the lookup key from being typed into the field.
            e.Handled = True
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles TextBox4.KeyPress
        ' Enter moves focus to the annul button. Character code 42 opens a lookup restricted to
        ' budgets of the selected type that are still active (ESTADO = 0) and have no sale in
        ' VENTASPRESUPUESTO.
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            cmdAnular.Focus()
        End If
        If tecla = 42 Then
            ' TextBox3.Tag is joined into the filter, so while the type is still unselected the
            ' filter reads CODCOMPROBANTE = 0.
            Buscar_Tabla("PRESUPUESTOVENTAS PV INNER JOIN TIPOCOMPROBANTE T ON PV.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
            "INNER JOIN CLIENTES CL ON PV.CODCLIENTE = CL.CODCLIENTE", _
            "RTRIM(T.NUMTIPOCOMPRO) + ' ' + RTRIM(PV.NUMPRESUPUESTO) + ' - ' + LTRIM(RTRIM(CL.APELLIDO) + " & _
            "' ' + RTRIM(CL.NOMBRE))", "PV.CODPRESUPUESTO", "RTRIM(PV.NUMPRESUPUESTO)", _
            "Buscar Presupuesto", "PV.ESTADO = 0 AND PV.CODCOMPROBANTE = " & TextBox3.Tag & _
            " AND CODPRESUPUESTO NOT IN (SELECT CODPRESUPUESTO FROM VENTASPRESUPUESTO)  AND PV.CODEMPRESA =", _
            "", "", "CONVERT(VARCHAR(10), PV.FECHAPRESUPUESTO, 103)", "Fecha", "", "", "", _
            "", "", "", "")
            If Campo_clave_tablas = "0" Then
                TextBox4.Text = ""
            Else
                ' Only Text gets the chosen budget's NUMPRESUPUESTO; this handler does not touch
                ' the Tag.
                TextBox4.Text = funcion.Descripcion_Tabla("NUMPRESUPUESTO", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", Campo_clave_tablas, EmpCodigo)
            End If
            e.Handled = True
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles TextBox3.KeyDown
        ' Up and Down both jump to the other field of the annulment pair.
        Select Case e.KeyCode
            Case Keys.Up : TextBox4.Focus()
            Case Keys.Down : TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox3.Focus()
            Case Keys.Down : TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles TextBox3.Validated
        ' The helper checks the typed type against TIPOCOMPROBANTE, using Label20 and cmdAnular;
        ' Mensaje shows whatever text the helper returns.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdAnular, TextBox3, Label20, _
        "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", _
        EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles TextBox4.Validated
        ' Checks the number against PRESUPUESTOVENTAS among budgets with ESTADO = 0. A throwaway
        ' Label is passed because no description is shown for the budget.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdAnular, TextBox4, New Label, _
        "CODPRESUPUESTO", "PRESUPUESTOVENTAS", "NUMPRESUPUESTO", "ESTADO = 0 AND NUMPRESUPUESTO", _
        EmpCodigo), Nothing)
        ' With a number present, the client, total, currency, decimals and detail of the budget
        ' are loaded. With an empty number, Limpiar wipes the whole form, including the reprint
        ' filters.
        If TextBox4.Text <> "" Then
            codSucursal = funcion.Validar_Tabla("CODSUCURSAL", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", Val(TextBox4.Tag), EmpCodigo)
            TextBox1.Tag = funcion.Validar_Tabla("CODCLIENTE", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", _
            Val(TextBox4.Tag), EmpCodigo)
            ' The client's visible number and name are both looked up through the CODCLIENTE just
            ' stored in TextBox1's Tag.
            TextBox1.Text = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo)
            Label4.Text = funcion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Val(TextBox1.Tag), EmpCodigo)
            ' The displayed total is exenta plus gravada plus IVA minus descuento; for example 100
            ' + 200 + 20 - 10 gives 310.
            TxtMoneda4.Text = funcion.Descripcion_Tabla("''), " & _
            "(TOTALEXENTA + TOTALGRAVADA + TOTALIVA - TOTALDESCUENTO", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", _
                  Val(TextBox4.Tag), EmpCodigo)
            moneda = funcion.Validar_Tabla("CODMONEDA", "PRESUPUESTOVENTAS", "CODPRESUPUESTO", TextBox4.Tag, EmpCodigo)
            ' A currency whose DECIMALES is 0 shows the amount without decimals; any other
            ' currency uses CANDECIMALESIMPORTE.
            If CDbl(funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", _
            moneda, EmpCodigo)) = 0 Then TxtMoneda4.TxtMonedaDecimales = 0 Else TxtMoneda4.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda4.TextoSQL(TxtMoneda4.Text)

            Call CargarDetalle()
        Else
            Call Limpiar()
        End If
    End Sub

    ''' <summary>
    ''' Builds the WHERE fragment for the reprint. The expedition-point clause is the only one
    ''' without a leading AND. Validaciones makes TextBox9 mandatory, so the fragment never starts
    ''' with AND. Typed text has its quotes doubled; Tag codes are inserted as they are.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        If TextBox9.Text.Length <> 0 Then
            ' The expedition point is matched against characters 4 to 6 of NUMVENTA. For example,
            ' "002" matches any NUMVENTA whose 4th to 6th characters are 002.
            condicion = condicion + "  SUBSTRING(NUMVENTA,4,3)  = '" + TextBox9.Text.Replace("'", "''") + "' "
        End If
        If TextBox2.Text.Length <> 0 Then
            ' The branch is filtered by the CODSUCURSAL held in the Tag; the visible NUMSUCURSAL
            ' is not used.
            condicion = condicion + " AND V.CODSUCURSAL = '" & TextBox2.Tag & "' "
        End If
        ' The filter is always limited to the form's fixed comprobante code. With point 002,
        ' branch Tag 3 and code 19, the fragment at this point reads SUBSTRING(NUMVENTA,4,3) =
        ' '002' AND V.CODSUCURSAL = '3' AND CODCOMPROBANTE = '19'.
        condicion = condicion + " AND CODCOMPROBANTE = '" + codComprobante + "' "
        ' Exactly one of these three branches applies when at least one bound is filled: both
        ' bounds, only Desde, or only Hasta. NUMVENTA bounds are compared as text.
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion + " AND NUMVENTA >= '" + TextBox5.Text.Replace("'", "''") + "'" + _
                        " AND NUMVENTA <= '" + TextBox6.Text.Replace("'", "''") + "' "
        End If
        If TextBox5.Text.Length <> 0 And (TextBox6.Text.Length = 0) Then
            condicion = condicion + " AND NUMVENTA >= '" + TextBox5.Text.Replace("'", "''") + "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion + " AND NUMVENTA <= '" + TextBox6.Text.Replace("'", "''") + "' "
        End If

        ' Validaciones requires both dates, so from the two callers shown only the first of these
        ' date branches is reached.
        If Fecha1.Text.Length <> 0 And Fecha2.Text.Length <> 0 Then
            condicion = condicion + " AND FECHAVENTA >= '" + Fecha1.Text.Replace("'", "''") + "'" + _
                        " AND FECHAVENTA <= '" + Fecha2.Text.Replace("'", "''") + "' "
        End If
        If Fecha1.Text.Length <> 0 And (Fecha2.Text.Length = 0) Then
            condicion = condicion + " AND FECHAVENTA >= '" + Fecha1.Text.Replace("'", "''") + "'"
        End If
        If Fecha1.Text.Length = 0 And Fecha2.Text.Length <> 0 Then
            condicion = condicion + " AND FECHAVENTA <= '" + Fecha2.Text.Replace("'", "''") + "' "
        End If

        ' The client range compares CODCLIENTE codes taken from the Tags, though the test for
        ' whether a bound exists looks at the visible Text.
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion + " AND V.CODCLIENTE >= '" & TextBox7.Tag & "'" & _
                        " AND V.CODCLIENTE <= '" & TextBox8.Tag & "' "
        End If
        If TextBox7.Text.Length <> 0 And (TextBox8.Text.Length = 0) Then
            condicion = condicion + " AND V.CODCLIENTE >= '" & TextBox7.Tag & "'"
        End If
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion + " AND V.CODCLIENTE <= '" & TextBox8.Tag & "' "
        End If
    End Sub


    ''' <summary>
    ''' Returns False at the first failed check: branch, expedition point, number range order,
    ''' client range order, then both dates. The number bounds are compared as strings, while the
    ''' client bounds are compared as Val of their Tag codes; for example, Tags 12 and 7 are
    ''' rejected.
    ''' </summary>
    Private Function Validaciones() As Boolean
        If TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese una Sucursal", WinPopup1)
            Return False
        End If
        If TextBox9.Text.Trim = "" Then
            Mensaje("Ingrese un Punto de Expedicion", WinPopup1)
            Return False
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            If TextBox6.Text < TextBox5.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox6.Focus()
                Return False
            End If
        End If

        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            If Val(TextBox8.Tag) < Val(TextBox7.Tag) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox8.Focus()
                Return False
            End If
        End If

        ' The date fields keep their slashes when empty, so the slashes are removed before testing
        ' for blank text.
        If Fecha1.Text.Replace("/", "").Trim = "" Or Fecha2.Text.Replace("/", "").Trim = "" Then
            Mensaje("Ingrese una Fecha...", Nothing)
            Fecha1.Focus()
            Return False
        End If
        Return True
    End Function

    Private Sub cmdReimprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReimprimir.Click
        ' ArmarCondicion runs only after validation passes, because Imprimir reads condicion as it
        ' was last built.
        If Validaciones() = False Then
            Exit Sub
        End If
        ArmarCondicion()
        Call Imprimir()
    End Sub

    Private Sub Imprimir()
        ' The printer is found in DETPC by branch, the form's comprobante code and this machine's
        ' IpMaquina, and stored in nomImpresora for the print calls.
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " _
        & TextBox2.Tag & " AND CODCOMPROBANTE = " & codComprobante & " AND IP", IpMaquina, EmpCodigo)
        Dim sentAudi As New SentAuditoria.Auditoria
        Dim codVenta As Integer
        Dim sentVenta As New SentVentas.Ventas
        Dim dtVenta As New DataTable
        Dim dtDescripcion As New DataTable

        ' Selects the codventa of every sale matching condicion, ordered by numventa so that
        ' tickets print in that order.
        dtVenta = funcion.Descripcion_Tabla_DataTable("codventa", "ventas V", "/*NUMVENTA_ANT IS NOT NUll*/ " + condicion + "order by numventa----", "--", EmpCodigo)

        ' When no sale matches, nothing is shown, printed or audited.
        If dtVenta.Rows.Count > 0 Then

            Dim x As Integer

            Dim frmMensaje As New frmMensaje
            ' The count shown is the number of rows found; for 25 sales the message reads "Se
            ' reimprimirán 25 comprobantes."
            frmMensaje.lblMensaje.Text = "Se reimprimirán " & dtVenta.Rows.Count & " comprobantes." + vbCrLf + "Desea continuar?"

            frmMensaje.ShowDialog()


            If frmMensaje.DialogResult = DialogResult.Yes Then

                ' One print call per sale. Each call uses the change (VUELTO) and collector
                ' (DESCOBRADOR) from the first row of that sale's reprint description.
                For x = 0 To dtVenta.Rows.Count - 1

                    ' The helper returns the requested codventa under the column name DESCRIPCION.
                    codVenta = dtVenta.Rows(x)("DESCRIPCION")

                    dtDescripcion = sentVenta.DsRecorrerDescripcionParaReimpresion(codVenta)

                    Dim VueltoVenta As String = dtDescripcion.Rows(0)("VUELTO")

                    Dim Cobrador As String = dtDescripcion.Rows(0)("DESCOBRADOR")

                    Dim LugarImpresion As String = puertoTicket

                    ' The branch passed is the filter's Tag code; the ticket port, timbrado
                    ' number, validity date, IP and comprobante code come from values outside this
                    ' form.
                    informe.ImprimirBoletaVentaMasivo(nomImpresora, codVenta, TextBox2.Tag, Cobrador, 0, EmpCodigo, VueltoVenta, LugarImpresion _
                                      , NroTimbrado, FechaValidez, IpMaquina, codComprobante, "")

                    ' Clearing the rows keeps the table from carrying data into the next sale's
                    ' pass.
                    dtDescripcion.Rows.Clear()

                Next

                ' The connection is opened only so that the single audit insert has a command
                ' bound to sqlc1; the command text stays empty.
                Dim sqlbd As New BD.ABD
                sqlbd.Abrir(sqlc1)
                Dim sql As String = ""
                cmd = New SqlCommand(sql, sqlc1)

                ' One audit movement records the whole batch. It holds the current branch's
                ' description, the number range, the expedition point, the client and date
                ' filters, and the number of sales reprinted.
                sentAudi.InsertarMovimiento("Reimpresion Masiva", _
                 funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", _
                SucCodigo, EmpCodigo), _
                 "Ticket  ", "Rango de comprobantes desde " & TextBox5.Text.Trim & " hasta " & TextBox6.Text.Trim & " Punto de Expedicion:" & TextBox9.Text.Trim, "  ", "", "", Now.ToShortDateString _
                 , Now.ToShortDateString, _
                 "Filtros Clientes desde " & TextBox7.Text.Trim & " hasta " & TextBox8.Text.Trim & " desde " & Fecha1.Text & " hasta " & Fecha2.Text, _
                  "", dtVenta.Rows.Count, 1, 0, 0, UsuCodigo, EmpCodigo, cmd)

                sqlbd.Cerrar(sqlc1)


            End If
            ' A form shown with ShowDialog is not disposed on close, so it is disposed here
            ' whether the answer was Yes or not.
            frmMensaje.Dispose()


        End If

    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        ' Enter moves to the second date; character code 42 shows the date control's own Mensaje
        ' text in the popup.
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            Fecha2.Focus()
        End If

        If tecla = 42 Then
            Mensaje(Me.Fecha1.Mensaje, WinPopup1)
            e.Handled = True
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        ' Up and Down move around a ring: branch, expedition point, client Desde, client Hasta,
        ' number Desde, number Hasta, Fecha1, Fecha2, then back to branch.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        ' Enter on the last date moves to the reprint button, ending the Enter chain that starts
        ' at the branch field.
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = Keys.Enter Then
            cmdReimprimir.Focus()
        End If

        If tecla = 42 Then
            Mensaje(Me.Fecha2.Mensaje, WinPopup1)
            e.Handled = True
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True

        End Select
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' The helper shows the branch description for the typed NUMSUCURSAL. The Tag then gets the
        ' CODSUCURSAL that ArmarCondicion, Imprimir and the sale lookups use.
        Mensaje(funcion.descripcion_rango(TextBox2, Label7, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", _
       EmpCodigo), Nothing)
        TextBox2.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text.Trim, EmpCodigo)
    End Sub
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' Tag receives the CODCLIENTE that the client range in ArmarCondicion compares against.
        Mensaje(funcion.descripcion_rango(TextBox7, Label13, "NUMCLIENTE", "CLIENTES", "RTRIM(NOMBRE)+' '+RTRIM(APELLIDO)", _
        EmpCodigo), Nothing)
        TextBox7.Tag = funcion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox7.Text.Trim, EmpCodigo)
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label15, "NUMCLIENTE", "CLIENTES", "RTRIM(NOMBRE)+' '+RTRIM(APELLIDO)", _
       EmpCodigo), Nothing)
        TextBox8.Tag = funcion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox8.Text.Trim, EmpCodigo)
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        ' Characters missing from StringCadena are discarded before anything else, so Enter and
        ' character code 42 act only if StringCadena contains them.
        Dim tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then tecla = 0 : GoTo Sigue
        If tecla = Keys.Enter Then TextBox9.Focus()
        If tecla = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", _
            "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            ' Unlike the type lookup, a lookup closed without a choice leaves the branch as it
            ' was.
            If Campo_clave_tablas <> "0" Then
                TextBox2.Tag = Campo_clave_tablas : TextBox2.Text = Campo_numero_tablas : Label7.Text = Campo_descripcion_tablas
            End If

            tecla = 0
        End If
Sigue:
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True

        End Select
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then tecla = 0 : GoTo Sigue
        If tecla = Keys.Enter Then TextBox5.Focus()

Sigue:
        If tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True

        End Select
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        ' Keeps only characters found in StringNumerico. Character code 42 then lists sales of the
        ' fixed comprobante for the current branch Tag and expedition point, showing each sale's
        ' previous number alongside.
        Dim tecla As Short = Asc(e.KeyChar)
        If InStr(StringNumerico, Chr(tecla)) = 0 Then tecla = 0 : GoTo Sigue
        If tecla = 42 Then
            ' The branch Tag and expedition point are joined into the filter. Fill them first; a
            ' Tag still at 0 gives CODSUCURSAL =0.
            Buscar_Tabla("VENTAS V INNER JOIN TIPOCOMPROBANTE T ON V.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
            "INNER JOIN CLIENTES CL ON V.CODCLIENTE = CL.CODCLIENTE", _
            "RTRIM(T.NUMTIPOCOMPRO) + ' ' + RTRIM(V.NUMVENTA) + ' - ' + LTRIM(RTRIM(CL.APELLIDO) + " & _
            "' ' + RTRIM(CL.NOMBRE))", "V.CODVENTA", "RTRIM(V.NUMVENTATIMBRADO)", _
            "Buscar Venta", " /*NUMVENTA_ANT IS NOT NULL AND */V.CODCOMPROBANTE = " + codComprobante + " AND v.CODSUCURSAL =" & TextBox2.Tag & " AND SUBSTRING(NUMVENTA,4,3)  = '" & TextBox9.Text.Replace("'", "''") & "' AND V.CODEMPRESA =", _
           "", "", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103) ", "Fecha ", "ISNULL(NUMVENTA_ANT, '')", "NUMERO DE VENTA ANTERIOR", _
            "", "", "", "", "")
            If Campo_clave_tablas = "0" Then
                TextBox5.Text = ""
            Else
                ' The lookup returns a CODVENTA, which is turned back into that sale's NUMVENTA,
                ' the value the range filter compares.
                TextBox5.Text = funcion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", Campo_clave_tablas, EmpCodigo)
            End If
            e.Handled = True
        End If
        If tecla = Keys.Enter Then TextBox6.Focus()
Sigue:
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        ' Same filter and lookup as the Desde field, but for the upper bound of the number range;
        ' Enter moves on to the first date.
        Dim tecla As Short = Asc(e.KeyChar)
        If InStr(StringNumerico, Chr(tecla)) = 0 Then tecla = 0 : GoTo Sigue
        If tecla = Keys.Enter Then Fecha1.Focus()
        If tecla = 42 Then
            Buscar_Tabla("VENTAS V INNER JOIN TIPOCOMPROBANTE T ON V.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
            "INNER JOIN CLIENTES CL ON V.CODCLIENTE = CL.CODCLIENTE", _
            "RTRIM(T.NUMTIPOCOMPRO) + ' ' + RTRIM(V.NUMVENTA) + ' - ' + LTRIM(RTRIM(CL.APELLIDO) + " & _
            "' ' + RTRIM(CL.NOMBRE))", "V.CODVENTA", "RTRIM(V.NUMVENTATIMBRADO)", _
            "Buscar Venta", "/* NUMVENTA_ANT IS NOT NULL AND */v.CODSUCURSAL =" & TextBox2.Tag & " AND V.CODCOMPROBANTE = " & codComprobante & " AND SUBSTRING(NUMVENTA,4,3)  = '" & TextBox9.Text.Replace("'", "''") & "' AND V.CODEMPRESA =", _
             "", "", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "Fecha", "ISNULL(NUMVENTA_ANT, '')", "NUMERO DE VENTA ANTERIOR", _
            "", "", "", "", "")
            If Campo_clave_tablas = "0" Then
                TextBox6.Text = ""
            Else
                TextBox6.Text = funcion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", Campo_clave_tablas, EmpCodigo)
            End If
            e.Handled = True
        End If
Sigue:
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        ' Only StringNumerico characters are kept, since the value is matched against three
        ' characters of NUMVENTA.
        Dim tecla As Short = Asc(e.KeyChar)
        If InStr(StringNumerico, Chr(tecla)) = 0 Then tecla = 0 : GoTo Sigue
        If tecla = Keys.Enter Then
            TextBox7.Focus()
        End If
Sigue:
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox7.Focus()
                e.Handled = True

        End Select
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        ' Character code 42 lists this company's clients, showing RUC and cédula. A choice sets
        ' the Tag to Val of the client code, the Text to its number and Label13 to the name.
        Dim tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then tecla = 0 : GoTo Sigue
        If tecla = Keys.Enter Then
            TextBox8.Focus()
        End If
        If tecla = 42 Then
            Buscar_Tabla("CLIENTES", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", _
            "NUMCLIENTE", "Buscar Clientes", "CODEMPRESA = ", "", "", "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox7.Tag = Val(Campo_clave_tablas) : TextBox7.Text = Campo_numero_tablas : Label13.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
Sigue: If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        ' Upper bound of the client range; it fills TextBox8 and Label15 the same way, and Enter
        ' continues to the number Desde.
        Dim tecla As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then tecla = 0 : GoTo Sigue
        If tecla = Keys.Enter Then TextBox5.Focus()
        If tecla = 42 Then
            Buscar_Tabla("CLIENTES", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", _
               "NUMCLIENTE", "Buscar Clientes", "CODEMPRESA = ", "", "", "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox8.Tag = Val(Campo_clave_tablas) : TextBox8.Text = Campo_numero_tablas : Label15.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
Sigue: If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub Label15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label15.Click

    End Sub

    ''' <summary>
    ''' Opens a new maximized, non-modal report viewer with the rows informe.infRangoReimpresion
    ''' returns for condicion. The branch and client names, point, number range and dates go along
    ''' as report data. Nothing is printed or audited here.
    ''' </summary>
    Private Sub VerFacturas()

        Ver = New VerInformes
        reporte = New Reportes.infRangoReimpresion
        reporte.SetDataSource(informe.infRangoReimpresion(condicion, Label7.Text.Trim, TextBox9.Text, Label13.Text.Trim, _
                                                          Label15.Text.Trim, TextBox5.Text.Trim, TextBox6.Text.Trim, Fecha1.Text.Trim, Fecha2.Text.Trim))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub


    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Same validation and filter building as the reprint button, but the result is only
        ' previewed.
        If Validaciones() = False Then
            Exit Sub
        End If
        ArmarCondicion()
        Call VerFacturas()

    End Sub
End Class
End Namespace
