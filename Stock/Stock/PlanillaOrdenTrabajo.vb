' Imports the rows of one worksheet of an Excel workbook into the public table dtExtractoCuenta,
' one row per source row. The user picks a file with a dialog or types its path. Leerotro then
' opens Excel through late-bound COM on a worker thread and collects the sheet names into
' HojasLibro, which the UI thread copies into FlatComboBox1 once Join returns. Accepting runs
' LeerArchivo on another joined thread: the table returned by Importar is walked row by row, each
' value is staged in the string fields uno to treinta, and MakeDataSetImportarExtracto appends a
' row from those fields. On load, settings read from ElriVo.xml set the window state and the two
' colors of the gradient background.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Convert
Imports System.Math
Imports Microsoft.VisualBasic
Imports System.Xml
Imports System.io
Imports System.Configuration
Imports QuaneRio
Namespace Stock
Partial Public Class PlanillaOrdenTrabajo
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Supplies Importar, which LeerArchivo calls with workbook path, sheet name and range to get
    ''' the source rows as a DataTable.
    ''' </summary>
    Private SentImportarExtracto As New SentOTFennobex.Orden
    ''' <summary>
    ''' Holds the full path of the chosen workbook file, not a folder. It is written by
    ''' SeleccionarDirectorio or TextBox1_Validated and read on the worker thread through LeerOtroT.
    ''' </summary>
    Dim directorio As String = ""
    Dim Archivos As OpenFileDialog
    ''' <summary>
    ''' Sheet names gathered on the worker thread. It is cleared before each read and copied into
    ''' the combo only after the thread has been joined.
    ''' </summary>
    Dim HojasLibro As New System.Collections.ArrayList
    ''' <summary>
    ''' Reset to False before each import and set True by LeerArchivo's Catch. cmdAceptar_Click
    ''' reads it to decide whether DialogResult becomes OK.
    ''' </summary>
    Dim ImportacionFallida As Boolean
    ''' <summary>
    ''' Result of the form, kept public so the rows stay readable after it closes. The constructor
    ''' replaces this initial instance with the table built by MakeTableImportarExtracto.
    ''' </summary>
    Public dtExtractoCuenta As New DataTable
    Public Orden As String
    Public CONT As Integer
    ''' <summary>
    ''' uno to treinta stage the values of one source row between LeerArchivo and
    ''' MakeDataSetImportarExtracto. They are overwritten for every row, so they are only meaningful
    ''' during that hand-off.
    ''' </summary>
    Dim dos As String
    Dim uno As String
    Dim tres As String
    Dim cuatro As String
    Dim cinco As String
    Dim seis As String
    Dim siete As String
    Dim ocho As String
    Dim cero As String
    Dim nueve As String
    Dim diez As String
    Dim once As String
    Dim doce As String
    Dim trece As String
    Dim catorce As String
    Dim quince As String
    Dim dieciseis As String
    Dim diecisiete As String
    Dim dieciocho As String
    Dim diecinueve As String
    Dim veinte As String
    Dim veintiuno As String
    Dim veintidos As String
    Dim veintitres As String
    Dim veinticuatro As String
    Dim veinticinco As String
    Dim veintiseis As String
    Dim veintisiete As String
    Dim veintiocho As String
    Dim veintinueve As String
    Dim treinta As String
    Dim treintaiuno As String
    ''' <summary>
    ''' Receive the names of the two gradient colors whenever either picker changes.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Builds the table here so it exists before the Load handler's Limpiar clears its rows.
        MakeTableImportarExtracto()
    End Sub

    ''' <summary>
    ''' Defines 32 columns: Lin as Int64 and every other column as String.
    ''' MakeDataSetImportarExtracto writes to these names, so renaming a column here means changing
    ''' it there too.
    ''' </summary>
    Sub MakeTableImportarExtracto()
        dtExtractoCuenta = New DataTable("dtExtractoCuenta")

        Dim Lin As DataColumn = New DataColumn("Lin", GetType(Int64))
        Dim Codoperacion As DataColumn = New DataColumn("Codoperacion", GetType(String))
        Dim supcod As DataColumn = New DataColumn("supcod", GetType(String))
        Dim supervisor As DataColumn = New DataColumn("supervisor", GetType(String))
        Dim agecod As DataColumn = New DataColumn("agecod", GetType(String))
        Dim cedula As DataColumn = New DataColumn("cedula", GetType(String))
        Dim interb As DataColumn = New DataColumn("interb", GetType(String))
        Dim telefono As DataColumn = New DataColumn("telefono", GetType(String))
        Dim agente As DataColumn = New DataColumn("agente", GetType(String))

        Dim nombre As DataColumn = New DataColumn("nombre", GetType(String))
        Dim nombres As DataColumn = New DataColumn("nombres", GetType(String))
        Dim nombreb As DataColumn = New DataColumn("nombreb", GetType(String))
        Dim facant As DataColumn = New DataColumn("facant", GetType(String))
        Dim descant As DataColumn = New DataColumn("descant", GetType(String))
        Dim saldoant As DataColumn = New DataColumn("saldoant", GetType(String))
        Dim comision As DataColumn = New DataColumn("comision", GetType(String))
        Dim factura As DataColumn = New DataColumn("factura", GetType(String))
        Dim descuento As DataColumn = New DataColumn("descuento", GetType(String))
        Dim pago As DataColumn = New DataColumn("pago", GetType(String))
        Dim pagoban As DataColumn = New DataColumn("pagoban", GetType(String))
        Dim pagoche As DataColumn = New DataColumn("pagoche", GetType(String))
        Dim pagoefe As DataColumn = New DataColumn("pagoefe", GetType(String))
        Dim tcash As DataColumn = New DataColumn("tcash", GetType(String))
        Dim deposito As DataColumn = New DataColumn("deposito", GetType(String))
        Dim retencion As DataColumn = New DataColumn("retencion", GetType(String))
        Dim apagar As DataColumn = New DataColumn("apagar", GetType(String))
        Dim arecuperar As DataColumn = New DataColumn("arecuperar", GetType(String))
        Dim nopag As DataColumn = New DataColumn("nopag", GetType(String))

        Dim anho As DataColumn = New DataColumn("anho", GetType(String))
        Dim mes As DataColumn = New DataColumn("mes", GetType(String))
        Dim activo As DataColumn = New DataColumn("activo", GetType(String))
        Dim nroremision As DataColumn = New DataColumn("nroremision", GetType(String))

        dtExtractoCuenta.Columns.Add(Lin)
        dtExtractoCuenta.Columns.Add(Codoperacion)
        dtExtractoCuenta.Columns.Add(supcod)
        dtExtractoCuenta.Columns.Add(supervisor)
        dtExtractoCuenta.Columns.Add(agecod)
        dtExtractoCuenta.Columns.Add(cedula)
        dtExtractoCuenta.Columns.Add(interb)
        dtExtractoCuenta.Columns.Add(telefono)
        dtExtractoCuenta.Columns.Add(agente)
        dtExtractoCuenta.Columns.Add(nombre)
        dtExtractoCuenta.Columns.Add(nombres)
        dtExtractoCuenta.Columns.Add(nombreb)
        dtExtractoCuenta.Columns.Add(facant)
        dtExtractoCuenta.Columns.Add(descant)
        dtExtractoCuenta.Columns.Add(saldoant)
        dtExtractoCuenta.Columns.Add(comision)
        dtExtractoCuenta.Columns.Add(factura)
        dtExtractoCuenta.Columns.Add(descuento)
        dtExtractoCuenta.Columns.Add(pago)
        dtExtractoCuenta.Columns.Add(pagoban)
        dtExtractoCuenta.Columns.Add(pagoche)
        dtExtractoCuenta.Columns.Add(pagoefe)
        dtExtractoCuenta.Columns.Add(tcash)
        dtExtractoCuenta.Columns.Add(deposito)
        dtExtractoCuenta.Columns.Add(retencion)
        dtExtractoCuenta.Columns.Add(apagar)
        dtExtractoCuenta.Columns.Add(arecuperar)
        dtExtractoCuenta.Columns.Add(nopag)
        dtExtractoCuenta.Columns.Add(anho)
        dtExtractoCuenta.Columns.Add(mes)
        dtExtractoCuenta.Columns.Add(activo)
        dtExtractoCuenta.Columns.Add(nroremision)
    End Sub

    ''' <summary>
    ''' Appends one row and fills it from the staging fields. Lin is the row count plus one, so
    ''' numbering is 1-based and the new row sits at index Lin - 1. For example, with 3 rows present
    ''' Lin is 4 and the values go to Rows(3).
    ''' </summary>
    Sub MakeDataSetImportarExtracto() 'ImportarExtractoCuenta()
        Dim dataRow As DataRow
        Dim Lin As Int32
        Lin = dtExtractoCuenta.Rows.Count + 1
        dataRow = dtExtractoCuenta.NewRow
        dataRow("Lin") = Lin
        dtExtractoCuenta.Rows.Add(dataRow)


        ' Source column 0 (uno) fills both Codoperacion and supcod. Every later column is
        ' therefore shifted: source column 1 lands in supervisor, and source column 29 lands in
        ' nroremision.
        dtExtractoCuenta.Rows(Lin - 1)("Codoperacion") = uno
        dtExtractoCuenta.Rows(Lin - 1)("supcod") = uno
        dtExtractoCuenta.Rows(Lin - 1)("supervisor") = dos
        dtExtractoCuenta.Rows(Lin - 1)("agecod") = tres
        dtExtractoCuenta.Rows(Lin - 1)("cedula") = cuatro
        dtExtractoCuenta.Rows(Lin - 1)("interb") = cinco
        dtExtractoCuenta.Rows(Lin - 1)("telefono") = seis
        dtExtractoCuenta.Rows(Lin - 1)("agente") = siete
        dtExtractoCuenta.Rows(Lin - 1)("nombre") = ocho
        dtExtractoCuenta.Rows(Lin - 1)("nombres") = nueve
        dtExtractoCuenta.Rows(Lin - 1)("nombreb") = diez
        dtExtractoCuenta.Rows(Lin - 1)("facant") = once
        dtExtractoCuenta.Rows(Lin - 1)("descant") = doce
        dtExtractoCuenta.Rows(Lin - 1)("saldoant") = trece
        dtExtractoCuenta.Rows(Lin - 1)("comision") = catorce
        dtExtractoCuenta.Rows(Lin - 1)("factura") = quince
        dtExtractoCuenta.Rows(Lin - 1)("descuento") = dieciseis
        dtExtractoCuenta.Rows(Lin - 1)("pago") = diecisiete
        dtExtractoCuenta.Rows(Lin - 1)("pagoban") = dieciocho
        dtExtractoCuenta.Rows(Lin - 1)("pagoche") = diecinueve
        dtExtractoCuenta.Rows(Lin - 1)("pagoefe") = veinte
        dtExtractoCuenta.Rows(Lin - 1)("tcash") = veintiuno
        dtExtractoCuenta.Rows(Lin - 1)("deposito") = veintidos
        dtExtractoCuenta.Rows(Lin - 1)("retencion") = veintitres
        dtExtractoCuenta.Rows(Lin - 1)("apagar") = veinticuatro
        dtExtractoCuenta.Rows(Lin - 1)("arecuperar") = veinticinco
        dtExtractoCuenta.Rows(Lin - 1)("nopag") = veintiseis
        dtExtractoCuenta.Rows(Lin - 1)("anho") = veintisiete
        dtExtractoCuenta.Rows(Lin - 1)("mes") = veintiocho
        dtExtractoCuenta.Rows(Lin - 1)("activo") = veintinueve
        dtExtractoCuenta.Rows(Lin - 1)("nroremision") = treinta
    End Sub

    ''' <summary>
    ''' Stores the new color names and calls Refresh, so OnPaintBackground redraws with the current
    ''' colors.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal args As System.EventArgs) Handles _
   TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from the top-left color to the
    ''' bottom-right color. Any exception from building the brush is absorbed by the empty Catch,
    ''' for example when the client area has zero size, and the background is then left unpainted.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim b As System.Drawing.Brush

        Try

            b = New System.Drawing.Drawing2D.LinearGradientBrush _
            (Me.ClientRectangle, TopLeftColor.Color, _
            BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            ' b stays Nothing when the brush constructor threw, so it is only disposed when it was
            ' created.
            If (Not b Is Nothing) Then
                b.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Reads the form's settings from ElriVo.xml in the folder of the running assembly.
    ''' </summary>
    Sub ConfiguracionesPlanilla()
        Dim myAsm As System.Reflection.Assembly
        myAsm = System.Reflection.Assembly.GetExecutingAssembly

        Dim pathAsm As String
        pathAsm = myAsm.Location
        '
        Dim fileNameAsm As String
        ' GetDirectoryName yields the assembly's folder, and the settings file name is appended to
        ' that folder.
        fileNameAsm = System.IO.Path.GetDirectoryName(pathAsm)
        '

        Dim archivoconfiguraciones As New System.IO.FileInfo(fileNameAsm & "\ElriVo.xml")

        ' ElriVo.xml must sit beside the executing assembly. If it is missing or malformed, Load
        ' throws before any setting is applied.
        Dim ArchivoXml As New System.Xml.XmlDocument
        ' With no resolver, external resources referenced by the XML are not fetched while
        ' loading.
        ArchivoXml.XmlResolver = Nothing
        ArchivoXml.Load(archivoconfiguraciones.FullName)

        Dim nodo As System.Xml.XmlNode
        ' region Por cada nodo del archivo 
        For Each nodo In ArchivoXml("configuration")("Usuario")

            ' Only add elements are examined. Each of them must carry key and value attributes, or
            ' GetNamedItem returns Nothing and the .Value access throws.
            If nodo.Name = "add" Then

                If nodo.Attributes.GetNamedItem("key").Value = "TipoCredito" Then
                    ' A value of exactly "1" maximizes the window; any other value leaves it at
                    ' normal size.
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "TipoCreditoColor1" Then
                    ' The value must be a known color name, which Color.FromName resolves to a
                    ' color.
                    TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "TipoCreditoColor2" Then
                    BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Resets the path, the sheet name and any imported rows, then focuses the browse button.
    ''' </summary>
    Private Sub Limpiar()
        Me.TextBox1.Text = ""
        Me.FlatComboBox1.Text = ""
        Me.dtExtractoCuenta.Rows.Clear()
        Me.cmdUbicacion.Focus()
    End Sub

    ''' <summary>
    ''' If the dialog is cancelled, directorio keeps its earlier value, so a previously chosen
    ''' workbook is listed again. When nothing has been chosen yet, no read happens.
    ''' </summary>
    Private Sub cmdUbicacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUbicacion.Click
        SeleccionarDirectorio()

        Me.FlatComboBox1.Items.Clear()
        Me.TextBox1.Text = directorio

        If Me.directorio <> "" Then
            ' Excel automation runs on its own thread, but Join blocks the UI thread until it
            ' ends. That guarantees HojasLibro is complete before AddRange copies it. Clearing
            ' before Start keeps names from an earlier workbook out of the list.
            Dim subprocesoD As New Threading.Thread(AddressOf Me.LeerOtroT)
            HojasLibro.Clear()
            subprocesoD.Start()
            subprocesoD.Join()
            Me.FlatComboBox1.Items.AddRange(HojasLibro.ToArray())
            If Me.FlatComboBox1.Items.Count > 0 Then Me.FlatComboBox1.SelectedIndex = 0
            Me.Refresh()
            'Fin subproceso

        End If

        Me.FlatComboBox1.Focus()

    End Sub

    ''' <summary>
    ''' A thread started with AddressOf takes no arguments, so this wrapper passes directorio to
    ''' Leerotro.
    ''' </summary>
    Private Sub LeerOtroT()
        Leerotro(directorio)
    End Sub

    ''' <summary>
    ''' Returns True and stores the selected path only when the user confirms the dialog.
    ''' </summary>
    Private Function SeleccionarDirectorio() As Boolean
        Archivos = New OpenFileDialog
        '
        'Propiedades del OpenFileDialog para trabajar con archivos Excel
        '
        Archivos.Title = "Seleccione el Archivo de origen...."
        ' The filter offers two choices, *.xls and *.xlsx, with the first one preselected.
        Archivos.Filter = "Todos los Archivos de Microsoft Excel(*.xls)|*.xls|(*.xlsx)|*.xlsx"
        '
        'Procedimiento que abre y verifica la selección del archivo
        '
        If Archivos.ShowDialog = DialogResult.OK Then
            Me.directorio = Archivos.FileName

            Archivos.Dispose()
            Principal.MDI.Refresh()
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Starts Excel through COM and opens the workbook with alerts suppressed, so no prompt blocks
    ''' the hidden instance. It then adds each sheet name, indexing the collection from 1 as Excel
    ''' does. On any error the description is shown from this worker thread while the UI thread
    ''' waits in Join. Quit then runs under Resume Next, so it is harmless even when CreateObject
    ''' itself failed and xlApp is Nothing.
    ''' </summary>
    Private Sub Leerotro(ByVal PathLibro As String)
        Dim xlApp As Object
        Dim xlHoja As Object
        Dim NombreHoja As Integer

        On Error GoTo Err_Renamed
        xlApp = CreateObject("Excel.Application")
        With xlApp
            .DisplayAlerts = False
            .Workbooks.Open(PathLibro)

            For NombreHoja = 1 To .Worksheets.Count
                xlHoja = .Sheets(NombreHoja)
                xlHoja.Select()
                HojasLibro.Add(xlHoja.Name)


            Next
        End With

        ' Quit closes the Excel instance, and clearing both variables drops the COM references
        ' held here.
        xlApp.Quit()

        xlHoja = Nothing
        xlApp = Nothing

        Exit Sub
Err_Renamed:
        MsgBox(Err.Description)
        On Error Resume Next
        xlApp.Quit()
        xlHoja = Nothing
        xlApp = Nothing
        Exit Sub
    End Sub

    ''' <summary>
    ''' Same sheet listing as Leerotro, but it first checks with Dir that the file exists, adds
    ''' names straight into FlatComboBox1 and selects the first one.
    ''' </summary>
    Private Sub LeerotroOriginal(ByVal PathLibro As String)
        Dim xlApp As Object                'VARIABLE EXCEL
        Dim xlHoja As Object                'VARIABLE HOJA
        Dim NombreHoja As Integer         'NOMBRE DE LAS HOJAS


        ' Dir returns an empty string for a path that does not exist, which triggers the message
        ' and exit.
        If Len(Dir(PathLibro, vbNormal)) = 0 Then
            MsgBox("El archivo xls que especificó no existe. Verifique la ruta", MsgBoxStyle.Critical)
            Exit Sub
        End If
        On Error GoTo Err_Renamed

        'CREANDO OBJETO EXCEL

        Me.Refresh()

        xlApp = CreateObject("Excel.Application")
        With xlApp
            .DisplayAlerts = False

            Me.Refresh()

            .Workbooks.Open(PathLibro)

            For NombreHoja = 1 To .Worksheets.Count
                xlHoja = .Sheets(NombreHoja)
                xlHoja.Select()
                Me.FlatComboBox1.Items.Add(xlHoja.Name)


            Next
        End With

        'TERMINAMOS DE TOMAR LOS DATOS, CERRAMOS EXCEL
        xlApp.Quit()

        xlHoja = Nothing
        xlApp = Nothing

        ' With no sheets, setting index 0 raises an error, which the handler below reports.
        Me.FlatComboBox1.SelectedIndex = 0

        Exit Sub
Err_Renamed:
        MsgBox(Err.Description)
        On Error Resume Next
        xlApp.Quit()
        xlHoja = Nothing
        xlApp = Nothing
        Exit Sub
    End Sub

    ''' <summary>
    ''' Thread entry point. It reads the path and sheet name from the controls and passes an empty
    ''' range to LeerArchivo.
    ''' </summary>
    Private Sub LeerArchivoT()
        LeerArchivo(Me.TextBox1.Text, Me.FlatComboBox1.Text, "")
    End Sub
    ''' <summary>
    ''' Imports every row of the chosen sheet. It stages each row's first 30 values in the fields,
    ''' generates an operation code when the first column is empty, and appends the row to
    ''' dtExtractoCuenta. Any failure discards all rows imported so far.
    ''' </summary>
    Private Sub LeerArchivo(ByVal libro As String, ByVal hoja As String, ByVal rango As String)

        Dim fila As Integer = 0
        Dim col, i, a, b, repetido As Integer
        Dim coloredit As Integer = 0
        Dim dt As New DataTable

        ' Generated codes start at one more than what Principal.funcion.Maximo returns for
        ' CODOPERACION in IMPORTARDATOS. This local Orden hides the public field of the same name.
        Dim Orden As Int64 = Principal.funcion.Maximo("CODOPERACION", "IMPORTARDATOS") + 1

        dt.Clear()
        ' Importar runs inside the Try, so a workbook that cannot be read reaches the message box
        ' below. Replacing dt means the Clear above acts on a table that is then dropped.
        Try
            dt = SentImportarExtracto.Importar(libro, hoja, rango)

            If dt.Rows.Count > 0 Then
                For i = 0 To (dt.Rows.Count - 1)

                    ' Rows whose first column is empty get consecutive codes. If Maximo returns
                    ' 120, the first blank row gets 121 and the next 122. Rows that carry their
                    ' own code keep it and do not advance the counter.
                    If IsDBNull(dt.Rows(i).Item(0)) Then
                        uno = Orden
                        Orden = Orden + 1
                    Else
                        uno = dt.Rows(i).Item(0)
                    End If

                    ' For source columns 1 to 29, DBNull becomes an empty string and anything else
                    ' is converted to String on assignment. A source table with fewer than 30
                    ' columns makes Item throw, which ends in the Catch.
                    If IsDBNull(dt.Rows(i).Item(1)) Then
                        dos = ""
                    Else
                        dos = dt.Rows(i).Item(1)
                    End If
                    If IsDBNull(dt.Rows(i).Item(2)) Then
                        tres = ""
                    Else
                        tres = dt.Rows(i).Item(2)
                    End If
                    If IsDBNull(dt.Rows(i).Item(3)) Then
                        cuatro = ""
                    Else
                        cuatro = dt.Rows(i).Item(3)
                    End If
                    If IsDBNull(dt.Rows(i).Item(4)) Then
                        cinco = ""
                    Else
                        cinco = dt.Rows(i).Item(4)
                    End If
                    If IsDBNull(dt.Rows(i).Item(5)) Then
                        seis = ""
                    Else
                        seis = dt.Rows(i).Item(5)
                    End If
                    If IsDBNull(dt.Rows(i).Item(6)) Then
                        siete = ""
                    Else
                        siete = dt.Rows(i).Item(6)
                    End If
                    If IsDBNull(dt.Rows(i).Item(7)) Then
                        ocho = ""
                    Else
                        ocho = dt.Rows(i).Item(7)
                    End If
                    If IsDBNull(dt.Rows(i).Item(8)) Then
                        nueve = ""
                    Else
                        nueve = dt.Rows(i).Item(8)
                    End If
                    If IsDBNull(dt.Rows(i).Item(9)) Then
                        diez = ""
                    Else
                        diez = dt.Rows(i).Item(9)
                    End If
                    If IsDBNull(dt.Rows(i).Item(10)) Then
                        once = ""
                    Else
                        once = dt.Rows(i).Item(10)
                    End If
                    If IsDBNull(dt.Rows(i).Item(11)) Then
                        doce = ""
                    Else
                        doce = dt.Rows(i).Item(11)
                    End If
                    If IsDBNull(dt.Rows(i).Item(12)) Then
                        trece = ""
                    Else
                        trece = dt.Rows(i).Item(12)
                    End If
                    If IsDBNull(dt.Rows(i).Item(13)) Then
                        catorce = ""
                    Else
                        catorce = dt.Rows(i).Item(13)
                    End If
                    If IsDBNull(dt.Rows(i).Item(14)) Then
                        quince = ""
                    Else
                        quince = dt.Rows(i).Item(14)
                    End If
                    If IsDBNull(dt.Rows(i).Item(15)) Then
                        dieciseis = ""
                    Else
                        dieciseis = dt.Rows(i).Item(15)
                    End If
                    If IsDBNull(dt.Rows(i).Item(16)) Then
                        diecisiete = ""
                    Else
                        diecisiete = dt.Rows(i).Item(16)
                    End If
                    If IsDBNull(dt.Rows(i).Item(17)) Then
                        dieciocho = ""
                    Else
                        dieciocho = dt.Rows(i).Item(17)
                    End If
                    If IsDBNull(dt.Rows(i).Item(18)) Then
                        diecinueve = ""
                    Else
                        diecinueve = dt.Rows(i).Item(18)
                    End If

                    If IsDBNull(dt.Rows(i).Item(19)) Then
                        veinte = ""
                    Else
                        veinte = dt.Rows(i).Item(19)
                    End If
                    If IsDBNull(dt.Rows(i).Item(20)) Then
                        veintiuno = ""
                    Else
                        veintiuno = dt.Rows(i).Item(20)
                    End If
                    If IsDBNull(dt.Rows(i).Item(21)) Then
                        veintidos = ""
                    Else
                        veintidos = dt.Rows(i).Item(21)
                    End If
                    If IsDBNull(dt.Rows(i).Item(22)) Then
                        veintitres = ""
                    Else
                        veintitres = dt.Rows(i).Item(22)
                    End If
                    If IsDBNull(dt.Rows(i).Item(23)) Then
                        veinticuatro = ""
                    Else
                        veinticuatro = dt.Rows(i).Item(23)
                    End If
                    If IsDBNull(dt.Rows(i).Item(24)) Then
                        veinticinco = ""
                    Else
                        veinticinco = dt.Rows(i).Item(24)
                    End If
                    If IsDBNull(dt.Rows(i).Item(25)) Then
                        veintiseis = ""
                    Else
                        veintiseis = dt.Rows(i).Item(25)
                    End If
                    If IsDBNull(dt.Rows(i).Item(26)) Then
                        veintisiete = ""
                    Else
                        veintisiete = dt.Rows(i).Item(26)
                    End If
                    If IsDBNull(dt.Rows(i).Item(27)) Then
                        veintiocho = ""
                    Else
                        veintiocho = dt.Rows(i).Item(27)
                    End If
                    If IsDBNull(dt.Rows(i).Item(28)) Then
                        veintinueve = ""
                    Else
                        veintinueve = dt.Rows(i).Item(28)
                    End If
                    If IsDBNull(dt.Rows(i).Item(29)) Then
                        treinta = ""
                    Else
                        treinta = dt.Rows(i).Item(29)
                    End If

                    ' Looks through the rows already imported for the same operation code, stops
                    ' at the first match and records it in repetido.
                    Dim Lin As Int32
                    Lin = dtExtractoCuenta.Rows.Count

                    For a = 1 To Lin
                        If dtExtractoCuenta.Rows(a - 1)("Codoperacion") = uno Then
                            repetido = 1
                            Exit For
                        End If
                    Next

                    ' Must come after all 30 staging fields are set for this row, because the
                    ' append reads them directly.
                    MakeDataSetImportarExtracto()

                Next
            End If
        Catch ex As Exception
            ' On any failure the error text is shown. Then every row, including those appended
            ' earlier in this run, is cleared and the flag is set so the form does not close with
            ' OK.
            MsgBox(ex.ToString)
            ImportacionFallida = True
            dtExtractoCuenta.Rows.Clear()
        End Try
    End Sub


    ''' <summary>
    ''' A message of "0" is treated as nothing to show; any other text is displayed in a popup that
    ''' shows and hides itself.
    ''' </summary>
    Private Sub Mensajes(ByVal mensaje_desplegar As String)
        'muestra mensajes informativos al usuario por medio de popups, utilizando el control winpopup
        '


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
    ''' Event wiring comes first, then the fields are reset, and the XML settings are applied last.
    ''' An exception from reading the settings escapes this handler.
    ''' </summary>
    Private Sub PlanillaOrdenTrabajo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Principal.AsignarEventos(Me)
        Limpiar()
        ConfiguracionesPlanilla()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter (code 13) moves focus on to the sheet box, acting like Tab; a character with code
        ' 0 is swallowed.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.FlatComboBox1.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to the accept button, so path, sheet and confirm can be completed from the
    ''' keyboard.
    ''' </summary>
    Private Sub FlatComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatComboBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.cmdAceptar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Typing a path and leaving the box lists that workbook's sheets the same way the browse
    ''' button does.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' The same path with its sheets listed is not read again.
        If Me.TextBox1.Text = Me.directorio AndAlso Me.FlatComboBox1.Items.Count > 0 Then
            Me.FlatComboBox1.Focus()
            Exit Sub
        End If
        Me.directorio = TextBox1.Text

        ' Leaving the path box lists the sheets of the typed workbook. The list is cleared
        ' first, so only sheets of the current workbook appear.
        If Me.directorio <> "" Then
            Me.FlatComboBox1.Items.Clear()
            Dim subprocesoD As New Threading.Thread(AddressOf Me.LeerOtroT)
            HojasLibro.Clear()
            subprocesoD.Start()
            subprocesoD.Join()
            Me.FlatComboBox1.Items.AddRange(HojasLibro.ToArray())
            If Me.FlatComboBox1.Items.Count > 0 Then Me.FlatComboBox1.SelectedIndex = 0
            Me.Refresh()
            'Fin subproceso

        End If

        Me.FlatComboBox1.Focus()
    End Sub

    ''' <summary>
    ''' Asks for confirmation and requires both a path and a sheet name. It then imports on a worker
    ''' thread that the UI thread joins, clears the inputs and closes the form. DialogResult is set
    ''' to OK only when the import did not fail, and the rows stay in dtExtractoCuenta for whoever
    ''' opened the form.
    ''' </summary>
    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click


        If MsgBox("Desea realizar el proceso?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Extracto de Cuenta") = MsgBoxResult.Yes Then

            If Me.TextBox1.Text = "" Then
                Principal.Mensaje("Ingrese la Ubicación del Archivo", Nothing)
                Me.TextBox1.Focus()
            ElseIf Me.FlatComboBox1.Text = "" Then
                Principal.Mensaje("Ingrese el nombre de la Hoja de la Planilla", Nothing)
                Me.FlatComboBox1.Focus()
            Else
                'Validación exitosa, pasamos a la carga de los registros
                Cursor = Cursors.WaitCursor
                Dim subprocesoD As New Threading.Thread(AddressOf Me.LeerArchivoT)

                'Lanzamos el subproceso
                ImportacionFallida = False
                subprocesoD.Start()
                subprocesoD.Join()
                Cursor = Cursors.Default

                Me.TextBox1.Text = ""
                Me.FlatComboBox1.Items.Clear()
                If Not ImportacionFallida Then DialogResult = DialogResult.OK

                Me.Close()

            End If
        Else

            'Cancelamos el Cambio
            Me.TextBox1.Text = ""
            ' Declining only clears the inputs; the form stays open and any imported rows are
            ' kept.
            Me.FlatComboBox1.Text = ""

        End If
    End Sub


    ''' <summary>
    ''' Clears the inputs after confirmation without closing the form or touching dtExtractoCuenta.
    ''' </summary>
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click

        If MsgBox("Desea Cancelar el  proceso?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Extracto de Cuenta") = MsgBoxResult.Yes Then
            'Cancelamos el Cambio
            Me.TextBox1.Text = ""
            Me.FlatComboBox1.Text = ""
        End If

    End Sub

End Class
End Namespace
