' Lists sub-agent advances for a date range as a Crystal report and exports them to Excel sheets
' in three layouts. On load it resets the dates, restores window state and gradient colors from an
' XML settings file beside the executable, and runs three database checks whose results stay in
' form fields: a seller range lookup sets RANGO, and two duplicate scans fill TextBox11 and count
' rows in cont. Each Excel export button refuses to run while cont is positive and then requires
' RANGO to be 1; the report button has neither check. Each report or export rebuilds the SQL date
' filter in condicion through ArmarCondicion before fetching data, and closing the form writes its
' window state and colors back to the same XML file.
Imports WinPopup
Imports Fecha
Imports BD
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports System.IO
Imports System.Xml
Imports System.Management
Imports System.Data.SqlClient
Imports WinPopup.WinPopup
Imports CrystalDecisions.Windows.Forms

Namespace Stock
Partial Public Class GenerarAdelantoSubAgente
#Region "Variables del FORM..."
    '--------Variables del Form...
    Private condicion, Color1, Color2 As String
    Private tipo As Long
    Private candecimales As Integer
    ''' <summary>
    ''' Holds the data set of the most recent Excel export; InformeExcelCheque reuses it instead of
    ''' querying again, and before any export it is the empty DataSet created here.
    ''' </summary>
    Private ds As New DataSet
    Private dtBanco As DataTable
    Private archivo As New RichTextBox
    Private funcionCadena As New Funcion.Cadenas
    Private objFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Number of duplicate rows found by the two load-time checks, plus one for each check that
    ''' fails while reading; any value above zero blocks all three Excel exports.
    ''' </summary>
    Private cont As Integer
    ''' <summary>
    ''' 1 when verificarRangosComprobante found a range for the seller and voucher type, 0
    ''' otherwise; the exports require 1.
    ''' </summary>
    Dim RANGO As Integer
#End Region
   
    Private Sub ColorChanged(ByVal sender As Object, _
                                 ByVal e As System.EventArgs) Handles _
                                 TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints right away so the new pair of colors shows in the gradient drawn by
        ' OnPaintBackground.
        Me.Refresh()

        'Armo un gradiente, desde el color superior izquierdo al inferior derecho
        Color1 = TopLeftColor.Color.Name.ToString
        ' These names are what _Closing writes back, and Configuraciones restores them through
        ' Funcion.AColor, also as ARGB hex when the color has no predefined name.
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub
    'Procedimiento para la realización del gradiente en el formulario
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim gBrush As System.Drawing.Brush
        Try
            ' ForwardDiagonal runs the blend from the top-left to the bottom-right corner of the
            ' client area. A zero-size client area, as when the form is minimized, makes this
            ' constructor throw, and the empty Catch then leaves the background unpainted.
            gBrush = New System.Drawing.Drawing2D.LinearGradientBrush _
                (Me.ClientRectangle, TopLeftColor.Color, _
                BottomRightColor.Color, _
                Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gBrush, Me.ClientRectangle)
        Catch
        Finally
            ' gBrush stays Nothing when the constructor threw, so it is only disposed when it was
            ' actually created.
            If Not gBrush Is Nothing Then
                gBrush.Dispose()
            End If
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Forces a full repaint because the gradient is stretched over ClientRectangle and must be
        ' redrawn at the new size.
        Me.Refresh()
    End Sub
    Private Sub Configuraciones()

        'Codigo agregado
        'Obtengo la ruta en donde se encuentra la aplicacion
        Dim oUbicacion As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim sUbicacion As String = oUbicacion.Location
        Dim UbicacionPadre As String = sUbicacion
        UbicacionPadre = Path.GetDirectoryName(sUbicacion)
        ' The settings file sits in the same folder as the running assembly; doc.Load throws if it
        ' is missing, and _Load does not catch that.
        Dim fi As New FileInfo((UbicacionPadre & "\ElriVo.xml"))

        ' Create a new XmlDocument object to load the data.
        Dim doc As New XmlDocument
        '
        doc.Load(fi.FullName)

        'Cargo el Estico
        Dim itemNodeI As XmlNode
        ' Only add elements under configuration/Usuario are read. Three keys belong to this form:
        ' its Name alone holds the window state ("1" means maximized, anything else normal), and
        ' Name plus Color1 or Color2 hold the gradient corners. Keys of other forms are skipped.
        For Each itemNodeI In doc("configuration")("Usuario")

            'Compruebo si es el xml correspondiente al usuario
            If itemNodeI.Name = "add" Then

                'ESTADO
                If itemNodeI.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If itemNodeI.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                'COLOR 1
                If itemNodeI.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(itemNodeI.Attributes.GetNamedItem("value").Value.ToString)
                End If


                'COLOR 2
                If itemNodeI.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(itemNodeI.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If

        Next
        '-------------fin del Codigo
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: the same add elements are located and overwritten with the current
    ''' window state and the Color1 and Color2 names, then the whole file is saved back. Keys not
    ''' already present in the file are not created.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'Codigo agregado
        'Obtengo la ruta en donde se encuentra la aplicacion
        Dim oUbicacion As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim sUbicacion As String = oUbicacion.Location
        Dim UbicacionPadre As String = sUbicacion
        UbicacionPadre = Path.GetDirectoryName(sUbicacion)
        Dim fi As New FileInfo((UbicacionPadre & "\ElriVo.xml"))

        Dim doc As New XmlDocument
        doc.Load(fi.FullName)

        'Cargo el Estico
        Dim itemNodeI As XmlNode
        For Each itemNodeI In doc("configuration")("Usuario")

            'Compruebo si es el xml correspondiente al usuario
            If itemNodeI.Name = "add" Then
                'ESTADO
                If itemNodeI.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' A minimized form is stored as "0", so it reopens at normal size.
                    If WindowState = FormWindowState.Maximized Then
                        itemNodeI.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        itemNodeI.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                'COLOR 1
                If itemNodeI.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    itemNodeI.Attributes.GetNamedItem("value").Value = Color1
                End If

                'COLOR 2
                If itemNodeI.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    itemNodeI.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        doc.Save(fi.FullName)
        '-------------fin del Codigo
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; the Escape key (ASCII 27) closes the form, which
    ''' raises _Closing and its settings save.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim codigoascii As Short
        codigoascii = Asc(e.KeyChar)

        If codigoascii = 27 Then
            Me.Close()
        End If
    End Sub
    Private Sub Limpiar()
        ' Defaults the range to the first day of the current month through today. Both dates
        ' use the short date format.
        Fecha1.Text = New Date(Now.Year, Now.Month, 1).ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        ' Clearing TextBox11 removes the duplicate list shown at load, but cont is not reset, so
        ' the export block stays in effect.
        TextBox11.Text = ""
        Campo_clave_tablas = 0
    End Sub
    Private Sub Texto()
        'Textos de los botones
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"

        'Textos de las etiquetas de los botones
        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        TextBox11.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        TextBox11.ForeColor = Color.IndianRed
        Label2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label2.ForeColor = Color.IndianRed
        ' The handler is attached here rather than with Handles, so each extra call of Texto would
        ' make Salir run once more per key press.
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' verificaDuplicadosProveedores must run before verificaDuplicadosClientes, because only the
    ''' first clears TextBox11 and resets cont and the second appends to both.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Limpiar()

        Call AsignarEventos(Me)
        Call Configuraciones()

        Call Texto()
        verificarRangosComprobante()
        verificaDuplicadosProveedores()
        verificaDuplicadosClientes()
    End Sub
    Public Sub verificarRangosComprobante()
        Dim respuesta As String
        Dim codVendedor As String
        Dim CodTipoComprobante As String
        ' The first two lookups yield the codes used in the third, where CodTipoComprobante is
        ' concatenated into the field argument so the RANGOVENDEDOR lookup is restricted by both
        ' voucher type and seller.
        codVendedor = objFuncion.Descripcion_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", "520", EmpCodigo)

        CodTipoComprobante = objFuncion.Descripcion_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "ANCO", EmpCodigo)
        respuesta = objFuncion.Descripcion_Tabla("CODCOMPROBANTE", "RANGOVENDEDOR", "CODCOMPROBANTE = " & CodTipoComprobante & " AND CODVENDEDOR", codVendedor, EmpCodigo)

        ' A reply of "0" is taken as no range; any other reply sets RANGO to 1.
        If respuesta = "0" Then
            RANGO = 0
        Else
            RANGO = 1
        End If
        If RANGO = 0 Then
            ' Only warns; the form stays usable, and the exports check RANGO again when clicked.
            Dim mensaje1 As String = "Debe cargar un Rango para Vendedores al vendedor numero 520, para el comprobante ANCO "
            Mensaje(mensaje1, Nothing)
        End If

    End Sub
    Public Sub verificaDuplicadosProveedores()
        Me.TextBox11.Text = ""
        ' cont is reset only here, so verificaDuplicadosClientes, which runs next, keeps adding to
        ' this count.
        cont = 0

        Dim dr As SqlClient.SqlDataReader

        dr = objFuncion.VerificaDuplicadosProveedores(EmpCodigo)
        Dim verificado As Boolean = False

        Try

            Me.TextBox11.Text = "Proveedores: " & vbNewLine

            While dr.Read
                ' Each row adds one line made of number, surname / NUMEROTOL, trimmed of trailing
                ' spaces, and adds one to cont.
                Me.TextBox11.Text = Me.TextBox11.Text + (RTrim(dr("NUMPROVEEDOR")) & " " & RTrim(dr("APELLIDO")) & " / " & dr("NUMEROTOL")) & " - " & vbNewLine
                cont = cont + 1
            End While
            verificado = True

        Catch ex As Exception
            ' The original exception is replaced by one carrying Err.Description; Finally still
            ' closes the reader and updates cont before the error propagates out of _Load.
            Throw New Exception(Err.Description)
        Finally
            If Not dr Is Nothing Then dr.Close()
            ' A failed read shows no message and keeps the exports blocked.
            If Not verificado Then
                cont = cont + 1
            ElseIf cont = 0 Then
                Dim msj As String = "Registros verificados... No existen duplicaciones... "
                Mensaje(msj, Nothing)
            Else
                ' The message reports half the row count as a Decimal: 4 rows give 2, and 3 rows
                ' give 1.5.
                Dim cantidad As Decimal = cont / 2
                Dim msj As String = "Fueron encontradas " & cantidad & " duplicaciones de PDA"
                Mensaje(msj, Nothing)
            End If

        End Try

    End Sub
    Public Sub verificaDuplicadosClientes()
        Dim dr As SqlClient.SqlDataReader
        dr = objFuncion.VerificaDuplicadosClientes(EmpCodigo)
        Dim verificado As Boolean = False

        Try

            ' Appends to the provider list rather than replacing it, so TextBox11 ends up with
            ' both sections.
            Me.TextBox11.Text = (TextBox11.Text) + vbNewLine & "Clientes: "

            While dr.Read
                Me.TextBox11.Text = Me.TextBox11.Text + (RTrim(dr("NUMCLIENTE")) & " " & RTrim(dr("APELLIDO")) & " / " & dr("PROVEEDOR")) & " - " & vbNewLine
                cont = cont + 1
            End While
            verificado = True

        Catch ex As Exception
            Throw New Exception(Err.Description)
        Finally
            If Not dr Is Nothing Then dr.Close()
            ' Same outcome rules as the provider check, but cont already includes provider rows
            ' here: with 2 provider rows and 4 client rows, cont is 6 and the message reports 3.
            If Not verificado Then
                cont = cont + 1
            ElseIf cont = 0 Then
                Dim msj As String = "Registros verificados... No existen duplicaciones... "
                Mensaje(msj, Nothing)
            Else
                Dim cantidad As Decimal = cont / 2
                Dim msj As String = "Fueron encontradas " & cantidad & " duplicaciones de PDA o Clientes"
                Mensaje(msj, Nothing)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the export buttons, the report is shown even when duplicates were counted or no range
    ''' was found.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click

        Call ArmarCondicion()
        Call infRangoComisionSubAgente()

    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub

    Private Sub ArmarCondicion()
        condicion = ""
        ' Builds a SQL fragment on CD.FECHAADELANTO that starts with AND. With both dates the
        ' range runs from the first date at 00:00:00 through the second date at 23:59:59, so both
        ' whole days are included; with one date only that bound is added; with neither, condicion
        ' stays empty. FechaCadena is inserted straight into the text.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then condicion = condicion + "AND CD.FECHAADELANTO >= CAST('" + Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND CD.FECHAADELANTO <= CAST('" + Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then condicion = condicion + "AND CD.FECHAADELANTO >= CAST('" + Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then condicion = condicion + "AND CD.FECHAADELANTO <= CAST('" + Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
    End Sub

    Private Sub infRangoComisionSubAgente()
        Ver = New VerInformes
        reporte = New Reportes.infRangoAdelantosSubAgente
        ' The report data comes from condicion plus the raw text of both date boxes.
        reporte.SetDataSource(informe.infAdelantosSubAgente(condicion, Fecha1.Text, Fecha2.Text))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        ' Show is non-modal and a new viewer is created on each click, so several reports can be
        ' open at once.
        Ver.Show()
    End Sub

    Private Sub cmdExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExcel.Click
        ' Both gates must pass, no duplicates counted (cont = 0) and a range found (RANGO = 1);
        ' only then is the filter rebuilt from the dates currently entered.
        If cont > 0 Then
            Dim msj As String = "Existen duplicaciones... Por favor verifiquen... "
            Mensaje(msj, Nothing)
        Else
            If RANGO = 1 Then
                Call ArmarCondicion()
                Call InformeExcel()
            Else
                Dim mensaje1 As String = "Debe cargar un Rango para Vendedores al vendedor numero 520, para el comprobante ANCO "
                Mensaje(mensaje1, Nothing)
            End If

        End If

    End Sub

    Private Sub InformeExcel()
        Dim rutaArchivo As String = ""

        ' Cancelling the save dialog ends the export with a message before any data is fetched.
        If dlExportar.ShowDialog() = Windows.Forms.DialogResult.OK Then
            rutaArchivo = dlExportar.FileName
        Else
            Dim msg As String = "Acción Cancelada"
            Mensaje(msg, Nothing)
            Exit Sub
        End If

        If rutaArchivo Is Nothing Then
            Dim mensaje2 As String = "No ha Seleccionado directorio para exportar"
            Mensaje(mensaje2, Nothing)
            Exit Sub
        Else
            ' Data is fetched with the user code and kept in ds, where InformeExcelCheque can
            ' reuse it.
            ds = informe.infRangoAdelantoSubAgenteVISION(condicion, UsuCodigo)
            CreaObjetoExcel(ds, rutaArchivo)

        End If
    End Sub
    Private Sub InformeExcelMinicarga()
        Dim rutaArchivo As String = ""

        If dlExportar.ShowDialog() = Windows.Forms.DialogResult.OK Then
            rutaArchivo = dlExportar.FileName
        Else
            Dim msg As String = "Acción Cancelada"
            Mensaje(msg, Nothing)
            Exit Sub
        End If

        If rutaArchivo Is Nothing Then
            Dim mensaje2 As String = "No ha Seleccionado directorio para exportar"
            Mensaje(mensaje2, Nothing)
            Exit Sub
        Else
            ' Same flow as InformeExcel, but with the Minicarga query and the two-column layout.
            ds = informe.infRangoAdelantoSubAgenteMinicarga(condicion, UsuCodigo)
            CreaObjetoExcelMini(ds, rutaArchivo)

        End If
    End Sub
    Private Sub InformeExcelGiros()
        Dim rutaArchivo As String = ""

        If dlExportar.ShowDialog() = Windows.Forms.DialogResult.OK Then
            rutaArchivo = dlExportar.FileName
        Else
            Dim msg As String = "Acción Cancelada"
            Mensaje(msg, Nothing)
            Exit Sub
        End If

        If rutaArchivo Is Nothing Then
            Dim mensaje2 As String = "No ha Seleccionado directorio para exportar"
            Mensaje(mensaje2, Nothing)
            Exit Sub
        Else
            ' Same flow again with the Giros query; it shares the two-column layout of the
            ' Minicarga export.
            ds = informe.infRangoAdelantoSubAgenteGiros(condicion, UsuCodigo)
            CreaObjetoExcelMini(ds, rutaArchivo)

        End If
    End Sub

    Public Sub CreaObjetoExcel(ByVal dsEx As DataSet, ByVal fileName As String)
        Dim datosEx As New DataTable

        Dim appEX As Microsoft.Office.Interop.Excel.Application = CreateObject("Excel.Application")

        Dim libroEX As Microsoft.Office.Interop.Excel.Workbook = _
                                            appEX.Workbooks.Add
        Dim hojaEx As Microsoft.Office.Interop.Excel.Worksheet = _
                                            libroEX.Worksheets(1)
        Dim f As Long = 0
        Dim fExcel As Long = 0
        Dim max As Long

        ' Rows are written in campo3 order through the DefaultView; the table is named Detalle and
        ' detalle below, which DataSet resolves to the same table because the lookup ignores case
        ' when only one table matches.
        dsEx.Tables("Detalle").DefaultView.Sort = "campo3"

        max = dsEx.Tables("Detalle").DefaultView.Count - 1

        ' Sheet rows start at 1 with no header row; each view row fills six columns: the literal
        ' CI, campo5, campo4, Numero6, the literal 1 and campo6. An empty view gives max = -1, so
        ' the loop does not run and an empty sheet is saved.
        For f = 0 To max
            fExcel = fExcel + 1
            hojaEx.Cells(fExcel, 1) = "CI"
            hojaEx.Cells(fExcel, 2) = (dsEx.Tables("detalle").DefaultView(f)("campo5"))
            hojaEx.Cells(fExcel, 3) = (dsEx.Tables("detalle").DefaultView(f)("campo4"))
            hojaEx.Cells(fExcel, 4) = (dsEx.Tables("detalle").DefaultView(f)("Numero6"))
            hojaEx.Cells(fExcel, 5) = "1"
            hojaEx.Cells(fExcel, 6) = (dsEx.Tables("detalle").DefaultView(f)("campo6"))
        Next

        ' Excel is made visible before saving and the workbook is left open for the user; SaveAs
        ' writes to the path chosen in dlExportar.
        hojaEx.Application.Visible = True
        hojaEx.SaveAs(fileName)
    End Sub
    Public Sub CreaObjetoExcelMini(ByVal dsEx As DataSet, ByVal fileName As String)
        Dim datosEx As New DataTable

        Dim appEX As Microsoft.Office.Interop.Excel.Application = CreateObject("Excel.Application")

        Dim libroEX As Microsoft.Office.Interop.Excel.Workbook = _
                                            appEX.Workbooks.Add
        Dim hojaEx As Microsoft.Office.Interop.Excel.Worksheet = _
                                            libroEX.Worksheets(1)
        Dim f As Long = 0
        Dim fExcel As Long = 0
        Dim max As Long

        dsEx.Tables("Detalle").DefaultView.Sort = "campo3"

        max = dsEx.Tables("Detalle").DefaultView.Count - 1

        For f = 0 To max
            fExcel = fExcel + 1

            ' Only two columns per row, Campo6 then Numero6, still in campo3 order.
            hojaEx.Cells(fExcel, 1) = (dsEx.Tables("detalle").DefaultView(f)("Campo6"))
            hojaEx.Cells(fExcel, 2) = (dsEx.Tables("detalle").DefaultView(f)("Numero6"))

        Next

        hojaEx.Application.Visible = True
        hojaEx.SaveAs(fileName)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Same gates as cmdExcel_Click, leading to the Minicarga export.
        If cont > 0 Then
            Dim msj As String = "Existen duplicaciones... Por favor verifiquen... "
            Mensaje(msj, Nothing)
        Else
            If RANGO = 1 Then
                Call ArmarCondicion()
                Call InformeExcelMinicarga()
            Else
                Dim mensaje1 As String = "Debe cargar un Rango para Vendedores al vendedor numero 520, para el comprobante ANCO "
                Mensaje(mensaje1, Nothing)
            End If
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Same gates as cmdExcel_Click, leading to the Giros export.
        If cont > 0 Then
            Dim msj As String = "Existen duplicaciones... Por favor verifiquen... "
            Mensaje(msj, Nothing)
        Else
            If RANGO = 1 Then
                Call ArmarCondicion()
                Call InformeExcelGiros()
            Else
                Dim mensaje1 As String = "Debe cargar un Rango para Vendedores al vendedor numero 520, para el comprobante ANCO "
                Mensaje(mensaje1, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes whatever ds holds from the latest export in the six-column layout, without querying
    ''' the database or rebuilding condicion.
    ''' </summary>
    Private Sub InformeExcelCheque()
        Dim rutaArchivo As String = ""

        If dlExportar.ShowDialog() = Windows.Forms.DialogResult.OK Then rutaArchivo = dlExportar.FileName

        If rutaArchivo Is Nothing Then
            Dim mensaje2 As String = "No ha Seleccionado directorio para exportar"
            Mensaje(mensaje2, Nothing)
            Exit Sub

        Else
            CreaObjetoExcel(ds, rutaArchivo)

        End If
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress

        Dim codigoascii As Short

        codigoascii = Asc(e.KeyChar)
        ' Any character not found in StringCadena is discarded by setting codigoascii to 0 and
        ' marking the key handled. Enter moves focus to Fecha2 only when character 13 is part of
        ' StringCadena.
        If InStr(StringCadena, Chr(codigoascii)) = 0 Then
            'Si no esta la letra.. anula la entrada 
            codigoascii = 0
        Else
            If codigoascii = 13 Then
                Me.Fecha2.Focus()
            End If

        End If

        If codigoascii = 0 Then
            e.Handled = True
        End If

    End Sub
End Class
End Namespace
