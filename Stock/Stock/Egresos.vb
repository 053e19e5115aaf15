Imports TxtMoneda.TxtMoneda
Imports Funcion.Funcion
Imports System.Data.SqlClient
Imports System.Data.DataTable
Imports SentEgresos.Egresos
Imports sentIngresoCheques.IngresoCheque
Imports SentCaja.Caja
Imports SentCierreCaja.CierreCaja


Namespace Stock
Partial Public Class Egresos

    Dim sentEgresos As New SentEgresos.Egresos
    Dim sentingresocheques As New sentIngresoCheques.IngresoCheque
    Dim sentCaja As New SentCaja.Caja
    Dim SentCierreCaja As New SentCierreCaja.CierreCaja
    Dim sentFuncion As New Funcion.Funcion
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    Dim Color1, Color2 As String

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
        MakeTableCotizacion()
        Limpiar()
        Principal.AsignarEventos(Me)
        Configuraciones()
    End Sub

    Private Sub Egreso_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    'para guardar la configuraciones del usuario
    Private Sub Egreso_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim miAssembly As Reflection.Assembly
        miAssembly = Reflection.Assembly.GetExecutingAssembly()
        Dim miNombre As String
        Dim NomLargo As String = miAssembly.Location
        miNombre = NomLargo
        miNombre = System.IO.Path.GetDirectoryName(NomLargo)
        Dim FilePath As New System.IO.FileInfo(miNombre + "\ElriVo.xml")
        Dim doc As New Xml.XmlDocument
        doc.Load(FilePath.FullName)
        Dim nodo As Xml.XmlNode
        For Each nodo In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "EgresoColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "EgresoColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        doc.Save(FilePath.FullName)
        Dim ValorIG As String
        ValorIG = Label22.Text.Trim
        If ValorIG = "" Then
            ValorIG = 0
        End If
        If sentFuncion.Maximo("CODEGRESO", "CAJAEGRESOS WHERE CODEGRESO = " & Val(ValorIG) & "") > 0 Then
            Mensaje("Este Ingreso no puede ser eliminado por que pertenece a un Egreso!")
            Exit Sub
        End If

        If TextBox1.Text = "CHE" And TextBox8.Text = "EFE" Then
            If Label22.Text.Trim() <> "0" And genero <> "1" Then
                Me.Dispose(True)
            Else
                If sentingresocheques.Eliminar(CODBANCO, numcheque, CODCOMPROBANTE, MONEDACHE, CODFORCOBRO) Then
                    Mensaje("Se Elimino el cheque")
                Else
                    Mensaje("El cheque no fue Eliminado. Verifique!!!")
                End If
            End If
        End If
        cierreProcesado = True
    End Sub

    Dim cierreProcesado As Boolean

    'Cuando se cierra la Pantalla 
    Private Sub Egreso_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        If cierreProcesado Then Exit Sub
        Dim ValorIG As String
        ValorIG = Label22.Text.Trim
        If ValorIG = "" Then
            ValorIG = 0
        End If
        If sentFuncion.Maximo("CODEGRESO", "CAJAEGRESOS WHERE CODEGRESO = " & Val(ValorIG) & "") > 0 Then
            Mensaje("Este Ingreso no puede ser eliminado por que pertenece a un Egreso!")
            Exit Sub
        End If
        If TextBox1.Text = "CHE" And TextBox8.Text = "EFE" Then
            If Label22.Text.Trim() <> "0" And genero <> "1" Then
                Me.Dispose(True)
            Else
                If sentingresocheques.Eliminar(CODBANCO, numcheque, CODCOMPROBANTE, MONEDACHE, CODFORCOBRO) Then
                    Mensaje("Se Elimino el cheque")
                Else
                    Mensaje("El cheque no fue Eliminado. Verifique!!!")
                End If
            End If
        End If
    End Sub

    Private Sub Egresos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        CargarCotizacion()
        Nuevo()
    End Sub

    Sub Configuraciones()
        Dim miAssembly As Reflection.Assembly
        miAssembly = Reflection.Assembly.GetExecutingAssembly()
        Dim miNombre As String
        Dim NomLargo As String = miAssembly.Location
        miNombre = NomLargo
        miNombre = System.IO.Path.GetDirectoryName(NomLargo)
        Dim FilePath As New System.IO.FileInfo(miNombre + "\ElriVo.xml")
        Dim doc As New Xml.XmlDocument
        doc.Load(FilePath.FullName)
        Dim nodo As Xml.XmlNode
        For Each nodo In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "EgresoColor1" Then
                    Color1 = nodo.Attributes.GetNamedItem("value").Value
                    Dim col1 As New System.Drawing.Color
                    col1 = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                    TopLeftColor.Color = col1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "EgresoColor2" Then
                    Color2 = nodo.Attributes.GetNamedItem("value").Value
                    Dim col2 As New System.Drawing.Color
                    col2 = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                    BottomRightColor.Color = col2
                End If
            End If
        Next
    End Sub

    'funcion para escapar de la pantalla
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            If cmdCancelar.Enabled = True Then
                Cancelar()
            Else
                Me.Close()
            End If
        End If
    End Sub

    'funcion para habilitar y deshabilitar la botonera
    Sub HabilitarBotones()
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
    End Sub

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
    End Sub

    'funcion para habilitar ylo deshabilitar los textbox
    Sub HabilitarTextBox(ByVal estado As Boolean)
        TextBox3.Enabled = estado
        TextBox4.Enabled = estado
        TextBox6.Enabled = estado
        TxtMoneda1.Enabled = estado
        TxtMoneda2.Enabled = estado


    End Sub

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

    Sub VerificarDatos()
        If CargarDatos Then
            ds.Clear()
            ds = sentEgresos.DsRecorrerCodigo(Principal.NumCaja, Principal.EmpCodigo)
            AsignarDataBinds(ds)
            CargarDatos = False
        End If
    End Sub

    Sub Limpiar()
        CodEgreso.Text = ""
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        Label17.Text = ""
        Label18.Text = ""
        Label8.Text = ""
        Label20.Text = ""
        Label14.Text = ""
        Label22.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
    End Sub

    'funcion para establecer textos de labels y las caracteristicas que se le van a aplicar a cada pantalla
    Sub Texto()
        CodEgreso.Visible = False
        TxtMoneda2.Visible = False
        dgCotizacion.BorderStyle = BorderStyle.None
        dgCotizacion.FlatMode = True
        dgCotizacion.ReadOnly = True

        Label1.Text = "Sucursal"
        Label2.Text = "Caja Nº"
        Label3.Text = "Cajero"
        Label7.Text = "Concepto*"
        Label9.Text = "Numero"
        Label10.Text = "Cuota"
        Label11.Text = "Fecha"
        Label12.Text = "Moneda*"
        Label13.Text = "Cotización"
        Label15.Text = "Importe"
        Label16.Text = "Observación"
        Label19.Text = "Comprobante*"
        Label21.Text = "Tipo*"
        Label23.Text = "Egreso Nº"

        Label1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label1.ForeColor = Color.IndianRed
        Label2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label2.ForeColor = Color.IndianRed
        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label3.ForeColor = Color.IndianRed
        Label4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label4.ForeColor = Color.IndianRed
        Label5.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label5.ForeColor = Color.IndianRed
        Label6.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label6.ForeColor = Color.IndianRed
        Label15.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda3.ForeColor = Color.IndianRed

        cmdGrabar.Text = "&Grabar"

        Tool.SetToolTip(cmdNuevo, "Crea un registro nuevo")
        Tool.SetToolTip(cmdModificar, "Modifica un registro")
        Tool.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Tool.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(cmdBuscar, "Busca registros")

        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    'funciones para seleccionar el texto que esta en un textbox
    Private Sub SeleccionaTexto(ByRef textbox As System.Windows.Forms.TextBox)
        textbox.SelectionStart = 0
        textbox.SelectionLength = Len(textbox.Text)
        textbox.Focus()
    End Sub

    Private Function funFecha() As String
        Dim mifecha As String
        mifecha = Format(Now, "dd")
        mifecha = mifecha & "/" & Format(Now, "MM")
        mifecha = mifecha & "/" & Format(Now, "yyyy")
        Return mifecha
    End Function


    'Buscar Cotizacion
    Private Sub MonedaCotizacion()
        Try
            Dim dsMoneda As New DataSet
            'esta funcion devuelve la cotizacion de la moneda
            dsMoneda = sentFuncion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox6.Tag, TextBox5.Text)
            TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoneda, "Table.Cotizacion1Compra"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoneda, "Table.Cotizacion2Compra"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            DecimalCotizacion()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Catch
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.TextoSQL("")
            TxtMoneda2.TextoSQL("")
        Finally
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox5.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub

    'Moneda Predeterminado
    Private Sub MonedaPredeterminada()
        Try
            Dim dsMoneda As New DataSet
            'esta funcion devuelve la moneda predeterminada
            dsMoneda = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label18.DataBindings.Clear()

            Label18.DataBindings.Add(New Binding("Text", dsMoneda, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", dsMoneda, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", dsMoneda, "Table.CODMONEDA"))
            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            If TextBox6.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    Dim canDecimalesImporteCuota As Integer 'Decimales del importe del precio de venta
    Private Sub DecimalMoneda()
        'esta funcion trae los decimales de la moneda principal segun su codigo
        Dim canDecimalesMoneda As Integer = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, Principal.EmpCodigo)
        If canDecimalesMoneda = 0 Then
            canDecimalesImporteCuota = 0
        Else
            canDecimalesImporteCuota = Principal.CANDECIMALESIMPORTE
        End If
        TxtMoneda3.TxtMonedaDecimales = canDecimalesImporteCuota
    End Sub
    Private Sub DecimalCotizacion()
        If sentFuncion.DecimalPrincipal(Principal.EmpCodigo) Then
            Cotizacion.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            Cotizacion.TxtMonedaDecimales = 0
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        End If
    End Sub

    'Carga de Cotizacion
    Dim myDataSet As DataSet
    Dim dtCotizacion As DataTable
    Dim Fecha As String
    Dim Moneda As String
    Dim Cotizacion As New TxtMoneda.TxtMoneda
    Dim ImporteCuota As New TxtMoneda.TxtMoneda
    Private Sub CargarCotizacion()
        myDataSet = New DataSet
        Dim dr As SqlDataReader

        dr = sentEgresos.RecorrerCotizacion(Principal.EmpCodigo)

        'cargar decimales 
        DecimalCotizacion()

        MakeTableCotizacion()
        Try
            While dr.Read()

                Moneda = dr("DESMONEDA")
                Fecha = dr("FECHA")
                Cotizacion.Text = dr("FACTORCOBRO")
                Cotizacion.TextoSQL(Cotizacion.Text)
                MakeDatasetCotizacion()
            End While
            dgCotizacion.CaptionText = "Cotización de Monedas"
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            dr.Close()
            MakeStyleCotizacion()
            dgCotizacion.DataSource = myDataSet.Tables("dtCotizacion")
            Dim r As Integer
            r = dtCotizacion.Rows.Count() - 1
            Dim aCel As New DataGridCell(r, 0)
            If dgCotizacion.VisibleRowCount > 0 Then dgCotizacion.CurrentCell = aCel
        End Try
    End Sub

    'Hace la tabla que se le asigna al dateset con los datros de la consulta
    Private Sub MakeTableCotizacion()
        dtCotizacion = New DataTable("dtCotizacion")
        dtCotizacion.Clear()
        'crear las columnas de la tabla
        Dim aCol As New DataColumn("Moneda", GetType(String))
        Dim bCol As New DataColumn("Cotizacion", GetType(String))
        Dim cCol As New DataColumn("Fecha", GetType(String))
        dtCotizacion.Columns.Add(aCol)
        dtCotizacion.Columns.Add(bCol)
        dtCotizacion.Columns.Add(cCol)
    End Sub

    'Crea el tableDataSet de la cotizacion
    Private Sub MakeDatasetCotizacion()
        Dim Fila As Integer
        If Not myDataSet.Tables.Contains("dtCotizacion") Then
            myDataSet.Tables.Add(dtCotizacion)
        End If
        Fila = dtCotizacion.Rows.Count() + 1
        Dim aRow As DataRow
        aRow = dtCotizacion.NewRow()
        dtCotizacion.Rows.Add(aRow)
        dtCotizacion.Rows.Item(Fila - 1).Item("Moneda") = Moneda
        dtCotizacion.Rows.Item(Fila - 1).Item("Cotizacion") = Cotizacion.Text.Trim
        dtCotizacion.Rows.Item(Fila - 1).Item("Fecha") = Fecha
    End Sub

    'Le da el estilo y los alineamientos que va a tener el DataGrid
    Private Sub MakeStyleCotizacion()

        Dim myGridStyle As New DataGridTableStyle
        Dim aGridCol As DataGridTextBoxColumn
        myGridStyle.MappingName = "dtCotizacion"
        myGridStyle.AlternatingBackColor = Color.LightGray
        'seteamos las propiedades de las columnas
        aGridCol = New DataGridTextBoxColumn
        aGridCol.MappingName = "Moneda"
        aGridCol.HeaderText = "Moneda"
        aGridCol.Width = 300
        myGridStyle.GridColumnStyles.Add(aGridCol)

        'seteamos las propiedades de las columnas
        aGridCol = New DataGridTextBoxColumn
        aGridCol.MappingName = "Fecha"
        aGridCol.HeaderText = "Fecha"
        aGridCol.Width = 100
        myGridStyle.GridColumnStyles.Add(aGridCol)

        'seteamos las propiedades de las columnas
        aGridCol = New DataGridTextBoxColumn
        aGridCol.MappingName = "Cotizacion"
        aGridCol.HeaderText = "Importe"
        aGridCol.Width = 100
        aGridCol.Alignment = HorizontalAlignment.Right
        myGridStyle.GridColumnStyles.Add(aGridCol)

        dgCotizacion.ReadOnly = True
        dgCotizacion.TableStyles.Clear()
        dgCotizacion.TableStyles.Add(myGridStyle)
    End Sub

    'Limpia los DataBinds
    Sub limpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        Label17.DataBindings.Clear()
        Label18.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label14.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
    End Sub



    'funcion para cargar los datos en los textbox
    Private Sub AsignarDataBinds(ByVal ds As DataSet)
        limpiarDatabinds()
        'Limpiar DataBinds
        CodEgreso.DataBindings.Clear()
        'Agregar los DataBinds
        CodEgreso.DataBindings.Add(New Binding("Text", ds, "Table.CODEGRESO"))

        'Limpiar el Dataset            
        DsMover.Dispose()
        DsMover.Clear()

        DsMover = sentEgresos.DsRecorrerDescripcion(Val(CodEgreso.Text), Principal.EmpCodigo)

        Label22.Text = CodEgreso.Text

        TextBox1.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODTIPOEGRESO"))
        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMTIPOEGRESO"))
        Label17.DataBindings.Add(New Binding("Text", DsMover, "Table.DESTIPOEGRESO"))

        TextBox8.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODFORCOBRO"))
        TextBox8.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMFORCOBRO"))
        Label14.DataBindings.Add(New Binding("Text", DsMover, "Table.DESFORCOBRO"))

        TextBox2.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODCOMPROBANTE"))
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMTIPOCOMPRO"))
        Label20.DataBindings.Add(New Binding("Text", DsMover, "Table.DESCOMPROBANTE"))

        TextBox3.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODCOMPRA"))
        TextBox3.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMCOMPRA"))

        TextBox4.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMEROCUOTA"))

        TextBox5.DataBindings.Add(New Binding("Text", DsMover, "Table.FECHAMOVIMIENTO"))

        TextBox6.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMMONEDA"))
        Label18.DataBindings.Add(New Binding("Text", DsMover, "Table.DESMONEDA"))

        TxtMoneda1.DataBindings.Add(New Binding("Text", DsMover, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", DsMover, "Table.COTIZACION2"))

        DecimalMoneda()
        TxtMoneda3.DataBindings.Add(New Binding("Text", DsMover, "Table.IMPORTE"))

        If TextBox3.Text.Trim() <> "" Then
            'calcula saldo cuota
            ImporteCuota.TextoSQL(sentFuncion.Descripcion_Tabla("SALDOCUOTA", "FACTURAPAGAR", "CODCOMPRA = " & Val(TextBox3.Tag) & " AND NUMEROCUOTA", Val(TextBox4.Text.Trim), Principal.EmpCodigo))
            'calcular cotizacion      
            Cotizacion.TextoSQL(sentFuncion.Descripcion_Tabla("COTIZACION1", "COMPRAS", "CODCOMPRA", Val(TextBox3.Tag), Principal.EmpCodigo))
            'calcular importe de la cuota
            Label8.Text = ImporteCuota.Text
        Else
            Label8.Text = ""
        End If

        TextBox7.DataBindings.Add(New Binding("Text", DsMover, "Table.OBSERVACION"))

        limpiarDatabinds()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
    End Sub


    Private Sub AsignarDataBindsBuscar(ByVal codigoBuscado As Long)
        limpiarDatabinds()

        'Limpiar el Dataset            
        DsMover.Dispose()
        DsMover.Clear()

        DsMover = sentEgresos.DsRecorrerDescripcion(codigoBuscado, Principal.EmpCodigo)

        Label22.Text = codigoBuscado

        TextBox1.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODTIPOEGRESO"))
        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMTIPOEGRESO"))
        Label17.DataBindings.Add(New Binding("Text", DsMover, "Table.DESTIPOEGRESO"))

        TextBox8.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODFORCOBRO"))
        TextBox8.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMFORCOBRO"))
        Label14.DataBindings.Add(New Binding("Text", DsMover, "Table.DESFORCOBRO"))

        TextBox3.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODCOMPRA"))
        TextBox3.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMCOMPRA"))

        TextBox4.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMEROCUOTA"))

        TextBox5.DataBindings.Add(New Binding("Text", DsMover, "Table.FECHAMOVIMIENTO"))

        TextBox2.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODCOMPROBANTE"))
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMTIPOCOMPRO"))
        Label20.DataBindings.Add(New Binding("Text", DsMover, "Table.DESCOMPROBANTE"))

        TextBox6.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMMONEDA"))
        Label18.DataBindings.Add(New Binding("Text", DsMover, "Table.DESMONEDA"))

        TxtMoneda1.DataBindings.Add(New Binding("Text", DsMover, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", DsMover, "Table.COTIZACION2"))

        DecimalMoneda()
        TxtMoneda3.DataBindings.Add(New Binding("Text", DsMover, "Table.IMPORTE"))
        If TextBox3.Text.Trim() <> "" Then
            'calcula saldo cuota
            ImporteCuota.TextoSQL(sentFuncion.Descripcion_Tabla("SALDOCUOTA", "FACTURAPAGAR", "CODCOMPRA = " & Val(TextBox3.Tag) & " AND NUMEROCUOTA", Val(TextBox4.Text.Trim), Principal.EmpCodigo))
            'calcular cotizacion      
            Cotizacion.TextoSQL(sentFuncion.Descripcion_Tabla("COTIZACION1", "COMPRAS", "CODCOMPRA", Val(TextBox3.Tag), Principal.EmpCodigo))
            'calcular importe de la cuota
            Label8.Text = ImporteCuota.Text
        Else
            Label8.Text = ""
        End If

        TextBox7.DataBindings.Add(New Binding("Text", DsMover, "Table.OBSERVACION"))

        limpiarDatabinds()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        If TextBox1.Text = "CHE" And TextBox8.Text = "EFE" Then
            Mensaje("Este movimiento generó un cheque no se puede modificar")
            Nuevo()
            Exit Sub
        End If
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

    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    'Nuevo
    Sub Nuevo()
        DeshabilitarBotones()
        limpiarDatabinds()
        Limpiar()
        TextBox5.Text = funFecha()
        MonedaPredeterminada()
        TextBox1.Enabled = True
        TextBox8.Enabled = True
        TxtMoneda3.Enabled = True
        TextBox1.Focus()
    End Sub

    'Modificar
    Sub Modificar()
        Dim ValorFechaCaja As String

        ValorFechaCaja = sentFuncion.Descripcion_Tabla("FECHAMOVIMIENTO", "CAJAEGRESOS", "CODEGRESO", CodEgreso.Text, Principal.EmpCodigo)
        Try
            If sentCaja.ExisteCierre(Principal.NumCaja, Principal.EmpCodigo, ValorFechaCaja, Principal.UsuNivel) Then
                Mensaje("Este Egreso no puede ser modificado por que ya fue cerrado!")
                Exit Sub
            End If

            limpiarDatabinds()

            DeshabilitarBotones()
            HabilitarTextBox(False)
            cmdGrabar.Text = "&Grabar Mod."
            TextBox1.Focus()

        Catch
            Mensaje("Ha ocurrido un error grave!!")
        Finally

        End Try
    End Sub

    'funcion para grabar el formulario
    Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Mensaje("No ha ingresado un Concepto")
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox2.Text = "" Then
            Mensaje("No ha ingresado un Tipo de Comprobante")
        End If
        If TextBox3.Text.Trim() <> "" Then
            If TextBox4.Text.Trim() = "" Then
                Mensaje("No ha ingresado una cuota")
                TextBox4.Focus()
                Exit Sub
            End If
        Else
            If TextBox4.Text.Trim() <> "" Then
                Mensaje("No ha ingresado una venta")
                TextBox3.Focus()
                Exit Sub
            End If
        End If
        If TextBox5.Text.Trim = "" Then
            Mensaje("Ingrese una fecha")
            TextBox5.Focus()
            Exit Sub
        Else
            If Not IsDate(TextBox5.Text.Trim()) Then
                Mensaje("La fecha esta mal escrita")
                TextBox5.Focus()
                Exit Sub
            End If

            Dim FechFormateada As Date

            FechFormateada = CDate(TextBox5.Text)

            Select Case FechFormateada
                Case Is = Now.ToShortDateString
                    If SentCierreCaja.VerificarCierre(Principal.NumCaja, Principal.EmpCodigo, TextBox5.Text, "=", Principal.CodApertura) = True Then
                        Mensaje("Atención.!!! La Caja " & Principal.NumeroCaja & " ya está cerrada el dia hoy.!")
                        If Principal.UsuNivel <> 1 Then
                            TextBox5.Text = ""
                            TextBox5.Focus()
                            Exit Sub
                        End If

                    End If
                Case Is > Now.ToShortDateString
                    Mensaje("Atención.!!! No puede ingresar movimientos con fecha mayor a la del día!")
                    TextBox5.Text = ""
                    TextBox5.Focus()
                    Exit Sub
                Case Else
                    If SentCierreCaja.VerificarCierre(Principal.NumCaja, Principal.EmpCodigo, TextBox5.Text, "<=", Principal.CodApertura) = True Then
                        If Principal.UsuNivel <> 1 Then
                            Mensaje("Atención.!!! No puede ingresar movimientos " & vbCrLf & "por que existe un cierre con fecha mayor a la ingresada")
                            TextBox5.Text = ""
                            TextBox5.Focus()
                            Exit Sub
                        Else
                            Mensaje("Atención.!!! Ya existe un cierre con fecha mayor a la ingresada")

                        End If
                    End If
            End Select

        End If


        If TextBox6.Text.Trim = "" Then
            Mensaje("Ingrese una Moneda")
            TextBox6.Focus()
            Exit Sub
        End If


        Select Case TxtMoneda1.Text
            Case "0"
                Mensaje("No existe una cotizacion para la fecha " & TextBox5.Text.Trim)
                SeleccionaTexto(TxtMoneda1)
                Exit Sub
            Case ""
                Mensaje("Ingrese una cotizacion")
                TxtMoneda1.Focus()
                Exit Sub
        End Select

        Select Case TxtMoneda2.Text
            Case "0"
                Mensaje("No existe una cotizacion para la fecha " & TextBox5.Text.Trim)
                SeleccionaTexto(TxtMoneda2)
                Exit Sub
            Case ""
                Mensaje("Ingrese una cotizacion")
                TxtMoneda2.Focus()
                Exit Sub

        End Select
        If TextBox8.Text.Trim = "" Then
            Mensaje("Ingrese una Tipo")
            TextBox8.Focus()
            Exit Sub
        End If

        Select Case TxtMoneda3.Text
            Case "0"
                Mensaje("El importe debe ser mayor que 0")
                SeleccionaTexto(TxtMoneda3)
                Exit Sub
            Case ""
                Mensaje("Ingrese un importe")
                TxtMoneda3.Focus()
                Exit Sub

        End Select


        If TextBox1.Text = "CHE" And TextBox8.Text = "EFE" And numcheque = Nothing Then
            Mensaje("No se ha cargado el cheque")
            Exit Sub
        End If

        If TextBox1.Text = "CHE" And TextBox8.Text = "EFE" Then
            TextBox7.Text = "Egreso por efectivizacion del cheque N° " & numcheque & " "
            If cmdGrabar.Text = "&Grabar" Then

                If sentEgresos.Insertarcopia(TextBox1.Tag, Val(Me.TextBox4.Text.Trim), Me.TextBox3.Tag, Principal.NumCaja, TxtMoneda3.TxtMonedaBase, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox5.Text.Trim, TextBox7.Text.Trim, Principal.UsuCodigo, Principal.EmpCodigo, TextBox8.Tag, numcheque, Principal.CodApertura) Then
                    Mensaje("Registro guardado correctamente")
                Else
                    Mensaje("El registro no se ha guardado")
                End If
            End If

        Else
            If cmdGrabar.Text = "&Grabar" Then
                If sentEgresos.Insertar(TextBox1.Tag, Val(Me.TextBox4.Text.Trim), Me.TextBox3.Tag, Principal.NumCaja, TxtMoneda3.TxtMonedaBase, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox5.Text.Trim, TextBox7.Text.Trim, Principal.UsuCodigo, Principal.EmpCodigo, TextBox8.Tag, Principal.CodApertura) Then
                    Mensaje("Registro guardado correctamente")
                Else
                    Mensaje("El registro no se ha guardado")
                End If
            Else
                'actualizar
                If sentEgresos.Modificar(CodEgreso.Text.Trim, TextBox1.Tag, Principal.NumCaja, TxtMoneda3.TxtMonedaBase, TextBox5.Text.Trim, TextBox7.Text.Trim, Principal.UsuCodigo, Principal.EmpCodigo, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox8.Tag, Principal.CodApertura) Then
                    Mensaje("Registro modificado correctamente")
                Else
                    Mensaje("El registro no se ha modificado")
                End If
            End If

        End If

        HabilitarBotones()
        HabilitarTextBox(True)
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
            AsignarDataBinds(ds)
        End If
    End Sub

    'funcion para cancelar la operacion que se este haciendo en el form
    Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Egresos") = MsgBoxResult.Yes Then

            If TextBox1.Text = "CHE" And TextBox8.Text = "EFE" And genero = "1" Then
                If sentingresocheques.Eliminar(CODBANCO, numcheque, CODCOMPROBANTE, MONEDACHE, CODFORCOBRO) Then
                    Mensaje("Se Elimino el cheque")
                Else
                    Mensaje("El cheque no fue Eliminado. Verifique!!!")
                End If
            End If

            Mensaje("Operación Cancelada")
            HabilitarBotones()
            HabilitarTextBox(True)
            cmdNuevo.Focus()
            CargarDatos = True
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
            Else
                Limpiar()
                VerificarDatos()
            End If
        End If
        cmdNuevo.Focus()
    End Sub

    'funcion para eliminar un registro de la tabla
    Sub Eliminar()
        Dim ValorFechaCaja As String

        ValorFechaCaja = sentFuncion.Descripcion_Tabla("FECHAMOVIMIENTO", "CAJAEGRESOS", "CODEGRESO", CodEgreso.Text, Principal.EmpCodigo)
        If sentCaja.ExisteCierre(Principal.NumCaja, Principal.EmpCodigo, ValorFechaCaja, Principal.UsuNivel) Then
            Mensaje("Este Egreso no puede ser eliminado por que ya fue cerrado!")
            Exit Sub
        End If
        If Val(CodEgreso.Text) <> 0 Then
            Dim fm As New frmMensaje
            fm.lblMensaje.Text = "Esta seguro de eliminar este Egreso?"
            fm.ShowDialog()
            If fm.DialogResult = DialogResult.Yes Then
                If sentEgresos.Eliminar(Val(CodEgreso.Text), Principal.NumCaja, Me.TextBox1.Tag, Me.TxtMoneda3.TxtMonedaBase, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox5.Text.Trim, Me.TextBox7.Text.Trim, Principal.UsuCodigo, Principal.EmpCodigo) Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
        End If
        cmdNuevo.Focus()
    End Sub

    'funcion para buscar un registro cualquiera
    Sub Primero()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = 0
        AsignarDataBinds(ds)
    End Sub

    Sub Anterior()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position -= 1
        AsignarDataBinds(ds)
    End Sub

    Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position += 1
        AsignarDataBinds(ds)
    End Sub

    Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
        AsignarDataBinds(ds)
    End Sub

    'funcion que permite buscar una factura determinada
    Sub Buscar()
        MdBuscador.Buscar_Tabla("CAJAEGRESOS C INNER JOIN TIPOEGRESO TE ON C.CODTIPOEGRESO = TE.CODTIPOEGRESO INNER JOIN MONEDA M ON C.CODMONEDA = M.CODMONEDA INNER JOIN TIPOFORMACOBRO F ON F.CODFORCOBRO = C.CODFORCOBRO", "RTRIM(TE.DESTIPOEGRESO)", "C.CODEGRESO", "C.CODEGRESO", "Buscar Egreso", "C.NUMCAJA = " & Principal.NumCaja & " AND C.CODEMPRESA = ", "", "", "M.NUMMONEDA", "Moneda", "ROUND(C.IMPORTE, 2)", "Importe", "CONVERT(VARCHAR(10), C.FECHAMOVIMIENTO, 103)", "Fecha", "RTRIM(F.NUMFORCOBRO)", "Tipo", "")
        If MdBuscador.Campo_clave_tablas <> 0 Then
            CodEgreso.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(CodEgreso.Text)
        End If
    End Sub


    Private Sub FlatCheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim myDataset As New DataSet
        dgCotizacion.DataSource = myDataset
        CargarCotizacion()
        myDataset.Dispose()
        TextBox1.Focus()
    End Sub
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox1, Label17, "CODTIPOEGRESO", "TIPOEGRESO", "DESTIPOEGRESO", "NUMTIPOEGRESO", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox8, Label14, "CODFORCOBRO", "TIPOFORMACOBRO", "DESFORCOBRO", "NUMFORCOBRO", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox2, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If Not cmdGrabar.Enabled Then Exit Sub
        If TextBox2.Text.Trim() <> "" And TextBox3.Text.Trim <> "" Then
            If sentFuncion.Validar_NumCodigo("FP.CODCOMPRA", "FACTURAPAGAR FP INNER JOIN COMPRAS C ON FP.CODCOMPRA = C.CODCOMPRA", "C.NUMCOMPRA = '" & TextBox3.Text.Trim.Replace("'", "''") & "' AND C.CODCOMPROBANTE = " & Val(TextBox2.Tag) & " AND FP.CODEMPRESA = ", Principal.EmpCodigo) Then
                TextBox3.Tag = sentFuncion.Descripcion_Tabla("CODCOMPRA", "COMPRAS", "CODCOMPROBANTE = " & Val(TextBox2.Tag) & " AND NUMCOMPRA", TextBox3.Text.Trim, Principal.EmpCodigo)
                Exit Sub
            End If
            Mensaje("Compra no existe o" & vbCrLf & "no posee Pagos Pendientes")
            TextBox3.Tag = 0
            TextBox3.Text = ""
            TextBox3.Focus()
        Else
            TextBox3.Tag = 0
            TextBox3.Text = ""
        End If

    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If Not Me.cmdGrabar.Enabled Then
            Exit Sub
        End If
        If TextBox4.Text.Trim() = "" Then Exit Sub
        If TextBox3.Text.Trim() = "" Then Exit Sub

        If sentFuncion.Validar_Tabla_cod_string("NUMEROCUOTA", "CAJAEGRESOS", "CODCOMPRA = " & Val(TextBox3.Tag) & " AND NUMEROCUOTA", Val(TextBox4.Text.Trim), Principal.EmpCodigo) Then
            Mensaje("Esta cuota ya pertenece a un egreso")
            TextBox4.Text = ""
            Label8.Text = ""
            TextBox4.Focus()
            Exit Sub
        End If

        If Not sentFuncion.Validar_Tabla_cod_string("NUMEROCUOTA", "FACTURAPAGAR", "NUMEROCUOTA", Val(TextBox4.Text.Trim), Principal.EmpCodigo & " AND CODCOMPRA = " & Val(TextBox3.Tag) & "") Then
            Mensaje("Cuota no existe o" & vbCrLf & "no posee Pagos Pendientes")
            TextBox4.Text = ""
            Label8.Text = ""
            TextBox4.Focus()
            Exit Sub
        End If

        If TextBox3.Text.Trim() <> "" Then
            'calcula saldo cuota
            ImporteCuota.TextoSQL(sentFuncion.Descripcion_Tabla("SALDOCUOTA", "FACTURAPAGAR", "CODCOMPRA = " & Val(TextBox3.Tag) & " AND NUMEROCUOTA", Val(TextBox4.Text.Trim), Principal.EmpCodigo))
            'calcular cotizacion      
            Cotizacion.TextoSQL(sentFuncion.Descripcion_Tabla("COTIZACION1", "COMPRAS", "CODCOMPRA", Val(TextBox3.Tag), Principal.EmpCodigo))
            'calcular importe de la cuota
            Label8.Text = ImporteCuota.Text
        Else
            Label8.Text = ""
        End If
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If Not Me.cmdGrabar.Enabled Then
            Exit Sub
        End If

        If TextBox5.Text.Trim() <> "" Then
            If Not IsDate(TextBox5.Text.Trim()) Then
                Mensaje("La fecha esta mal escrita")
                SeleccionaTexto(TextBox5)
                Exit Sub
            End If
        End If

        If TextBox5.Text.Trim() <> "" Then
            Dim FechFormateada As Date

            FechFormateada = CDate(TextBox5.Text)

            Select Case FechFormateada
                Case Is = Now.ToShortDateString
                    If SentCierreCaja.VerificarCierre(Principal.NumCaja, Principal.EmpCodigo, TextBox5.Text, "=", Principal.CodApertura) = True Then
                        Mensaje("Atención.!!! La Caja " & Principal.NumeroCaja & " ya está cerrada el dia hoy.!")
                        If Principal.UsuNivel <> 1 Then
                            TextBox5.Text = ""
                            TextBox5.Focus()
                        End If

                    End If
                Case Is > Now.ToShortDateString
                    Mensaje("Atención.!!! No puede ingresar movimientos con fecha mayor a la del día!")
                    TextBox5.Text = ""
                    TextBox5.Focus()
                Case Else
                    If SentCierreCaja.VerificarCierre(Principal.NumCaja, Principal.EmpCodigo, TextBox5.Text, "<=", Principal.CodApertura) = True Then
                        If Principal.UsuNivel <> 1 Then
                            Mensaje("Atención.!!! No puede ingresar movimientos " & vbCrLf & "por que existe un cierre con fecha mayor a la ingresada")
                            TextBox5.Text = ""
                            TextBox5.Focus()
                        Else
                            Mensaje("Atención.!!! Ya existe un cierre con fecha mayor a la ingresada")

                        End If
                    End If
            End Select
        End If

    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated

        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox6, Label18, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", Principal.EmpCodigo))
        If Not cmdGrabar.Enabled Then
            Exit Sub
        End If
        If TextBox6.Text.Trim = "" Then
            MonedaPredeterminada()
            Exit Sub
        Else
            MonedaCotizacion()
            DecimalMoneda()
        End If
    End Sub
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If Not Me.cmdGrabar.Enabled Then Exit Sub
        If TextBox4.Text.Trim() = "" Then Exit Sub
        If TextBox3.Text.Trim() = "" Then Exit Sub

        If TxtMoneda3.Text.Trim() = "" Then
            Exit Sub
        End If
        Dim dblImporteCompPagar As Decimal
        dblImporteCompPagar = Math.Round((ImporteCuota.Text * Cotizacion.Text) / TxtMoneda1.Text, canDecimalesImporteCuota)
        If TxtMoneda3.Text.Trim > dblImporteCompPagar Then
            Mensaje("El importe ingresado no debe" & vbCrLf & "ser mayor al saldo de la cuota " & TextBox4.Text.Trim)
            TxtMoneda3.Text = ""
            TxtMoneda3.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim FilterString As String = "0123456789/*" & vbBack & vbCr & " "
        If InStr(FilterString, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then
                TextBox5.AppendText("/")
            End If
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
            If KeyAscii = 42 Then
                TextBox5.Text = Now.ToShortDateString
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox1.Focus()
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox6.Text = MdBuscador.Campo_numero_tablas
                    Label18.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox1.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox8.Focus()
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("TIPOEGRESO", "DESTIPOEGRESO", "CODTIPOEGRESO", "NUMTIPOEGRESO", "Buscar Egreso", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox1.Tag = MdBuscador.Campo_clave_tablas
                    TextBox1.Text = MdBuscador.Campo_numero_tablas
                    Label17.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda3.Focus()
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("TIPOFORMACOBRO", "DESFORCOBRO", "CODFORCOBRO", "NUMFORCOBRO", "Buscar Tipo", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox8.Tag = MdBuscador.Campo_clave_tablas
                    TextBox8.Text = MdBuscador.Campo_numero_tablas
                    Label14.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox2.Tag = MdBuscador.Campo_clave_tablas
                    TextBox2.Text = MdBuscador.Campo_numero_tablas
                    Label20.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            Else
                If TextBox2.Text.Trim() = "" Then
                    Mensaje("Ingrese un Comprobante")
                    TextBox2.Focus()
                    KeyAscii = 0
                End If
            End If

            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("FACTURAPAGAR FP INNER JOIN COMPRAS C ON FP.CODCOMPRA = C.CODCOMPRA INNER JOIN TIPOCOMPROBANTE TC " & "ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE", "CONVERT(VARCHAR(10), C.FECHACOMPRA, 103)", "DISTINCT C.CODCOMPRA", "C.NUMCOMPRA", "Buscar Compras", "C.CODCOMPROBANTE = " & Val(TextBox2.Tag) & " AND C.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox3.Tag = MdBuscador.Campo_clave_tablas
                    TextBox3.Text = MdBuscador.Campo_numero_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim FilterString As String = "0123456789" & "*" & vbBack & vbCr & " "
        If InStr(FilterString, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda3.Focus()
            Else
                If TextBox2.Text.Trim() = "" Then
                    Mensaje("Ingrese un Comprobante")
                    TextBox2.Focus()
                    KeyAscii = 0
                End If
                If TextBox3.Text.Trim() = "" Then
                    Mensaje("Ingrese una Compra")
                    TextBox3.Focus()
                    KeyAscii = 0
                End If
            End If

            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("FACTURAPAGAR FP INNER JOIN COMPRAS C ON FP.CODCOMPRA = C.CODCOMPRA INNER JOIN MONEDA M ON C.CODMONEDA = M.CODMONEDA", "STR(FP.SALDOCUOTA, 9, (SELECT D = CASE MON.DECIMALES WHEN 0 THEN 0 WHEN 1 THEN " & Principal.CANDECIMALESIMPORTE & " END FROM MONEDA MON WHERE MON.CODMONEDA = C.CODMONEDA)) + ' ' + RTRIM(M.SIMBOLO)", "FP.NUMEROCUOTA", "CAST(FP.NUMEROCUOTA AS VARCHAR(10)) + ' / ' + C.NUMCOMPRA", "Buscar Cuota", "FP.CODCOMPRA = " & Val(TextBox3.Tag) & " AND FP.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox4.Text = MdBuscador.Campo_clave_tablas
                    ImporteCuota.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
                    ImporteCuota.TextoSQL(sentFuncion.Descripcion_Tabla("SALDOCUOTA", "FACTURAPAGAR", "CODCOMPRA = " & Val(TextBox3.Tag) & " AND NUMEROCUOTA", MdBuscador.Campo_clave_tablas, Principal.EmpCodigo))
                    Cotizacion.TextoSQL(sentFuncion.Descripcion_Tabla("COTIZACION1", "COMPRAS", "CODCOMPRA", TextBox3.Tag, Principal.EmpCodigo))
                    'calcular importe de la cuota
                    Label8.Text = ImporteCuota.Text
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Dim IngresoCheques As New IngresoCheques
    Dim importe, importecheque As Integer
    Dim CODBANCO, CODCOMPROBANTE, CODFORCOBRO, MONEDACHE As Integer
    Dim numcheque As String
    Dim genero As String

    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If TextBox1.Text = "CHE" And TextBox8.Text = "EFE" Then
                If TxtMoneda3.Text.Trim() = "" Then
                    Mensaje("Ingrese un importe")
                    TxtMoneda3.Focus()
                    Exit Sub
                End If
                importe = CInt(TxtMoneda3.Text)
                IngresoCheques.TxtMoneda1.Text = TxtMoneda3.Text
                IngresoCheques.ShowDialog()

                numcheque = IngresoCheques.TextBox6.Text
                CODBANCO = IngresoCheques.TextBox1.Tag
                CODCOMPROBANTE = sentFuncion.Validar_Tabla("ISNULL(CODCOBRANZA, 0)", "CHEQUERECIBIDO", "NUMCHEQUE", numcheque, Principal.EmpCodigo)
                MONEDACHE = IngresoCheques.TextBox5.Tag
                CODFORCOBRO = IngresoCheques.TextBox10.Tag
                genero = IngresoCheques.TextBox6.Tag

                If IngresoCheques.TextBox6.Tag = "1" Then
                    Mensaje("Cheque generado correctamente!")
                    TextBox1.Enabled = False
                    TextBox8.Enabled = False
                    TxtMoneda3.Enabled = False
                    cmdGrabar.Focus()
                Else
                    Mensaje("No se ha generado el Cheque")
                    Cancelar()
                End If
            Else
                TextBox7.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub



    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If Me.cmdGrabar.Enabled Then
                Me.cmdGrabar.Focus()
            Else
                Me.cmdNuevo.Focus()
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox7.Focus()
            Exit Sub
        End If
        If e.KeyCode = Keys.Down Then
            TextBox6.Focus()
            Exit Sub
        End If

    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox5.Focus()
            Exit Sub
        End If
        If e.KeyCode = Keys.Down Then
            TextBox1.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox6.Focus()
            Exit Sub
        End If
        If e.KeyCode = Keys.Down Then
            TextBox1.Focus()
            Exit Sub
        End If

    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox6.Focus()
            Exit Sub
        End If
        If e.KeyCode = Keys.Down Then
            TextBox8.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox1.Focus()
            Exit Sub
        End If
        If e.KeyCode = Keys.Down Then
            TxtMoneda3.Focus()
            Exit Sub
        End If

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox1.Focus()
            Exit Sub
        End If
        If e.KeyCode = Keys.Down Then
            TextBox3.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox2.Focus()
            Exit Sub
        End If
        If e.KeyCode = Keys.Down Then
            TextBox4.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox3.Focus()
            Exit Sub
        End If
        If e.KeyCode = Keys.Down Then
            TxtMoneda3.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox8.Focus()
            Exit Sub
        End If
        If e.KeyCode = Keys.Down Then
            TextBox7.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            TxtMoneda3.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            e.Handled = True
            TextBox5.Focus()
        End If
    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged
    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub Label22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label22.Click

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

End Class
End Namespace
