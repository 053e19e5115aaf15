' Migrates product data from dBase files into the SQL Server stock database from a Windows Forms
' screen. Button1 runs GENERARMigracion3. That method stages every STA0010 product row over ODBC
' into the Detalle table of a DataSet built from DsBalance.xsd. It then calls generarTablas to
' insert or update suppliers from STA0140 and code lists from STA0130, and finally calls
' grabarMigracion once per staged row. grabarMigracion writes the product, its branch stock from
' STA0020 and its prices in one transaction, using codes and open connections that the earlier
' steps leave in shared fields, so that call order must hold. Option Compare Text makes every
' string comparison here case-insensitive, so "s", "zzz" or "BIN" match "S", "ZZZ" and "bin".
Option Compare Text
Imports System.Reflection
Imports Funcion.Cadenas

Namespace stock
Partial Public Class MigraProductos

    Private ImagenEncabezado As Object = New System.Windows.Forms.PictureBox
    Private Linea1 As Object = New System.Windows.Forms.Label
    Private Linea2 As Object = New System.Windows.Forms.Label
    Private Linea3 As Object = New System.Windows.Forms.Label
    Private btnMaximizar1 As Object = New System.Windows.Forms.PictureBox
    Private btnCerrar As Object = New System.Windows.Forms.PictureBox
    ''' <summary>
    ''' color1 and color2 hold the names of the two gradient colors. ColorChanged sets them, and the
    ''' Closing handler writes them to the configuration file.
    ''' </summary>
    Private color1 As String
    Private color2 As String
    Private btnMinimizar As Object = New System.Windows.Forms.PictureBox
    Private btnMaximizar2 As Object = New System.Windows.Forms.PictureBox
    Private PanBtn As Object = New System.Windows.Forms.Panel
    Private lblNombre As Object = New System.Windows.Forms.Label
    Private PictureBox6 As Object = New System.Windows.Forms.PictureBox
    ''' <summary>
    ''' max serves only the MaximoMas1 call for the fixed family row. sentFuncion serves every
    ''' Validar_Tabla, Validar_Tabla_cod_string and Maximo lookup in both generarTablas and
    ''' grabarMigracion.
    ''' </summary>
    Private max As New Funcion.Funcion
    Private sentFuncion As New Funcion.Funcion
    Private cadenas As New Funcion.Cadenas
    Private fecmov As String
    ''' <summary>
    ''' vexiste is the found flag reused by every existence query in grabarMigracion. Each query
    ''' resets it to 0 just before reading, so no earlier result can leak into the next decision.
    ''' </summary>
    Private vexiste As Integer
    ''' <summary>
    ''' dr is the shared SQL reader for those queries. It is always closed in a Finally before cmd
    ''' runs its next statement, because a command cannot execute on a connection that still has an
    ''' open reader unless multiple active result sets are enabled.
    ''' </summary>
    Private dr As SqlClient.SqlDataReader
    ''' <summary>
    ''' detsucursal is handed to grabarMigracion on every call. MakeTableSucursal replaces it with a
    ''' new five-column table.
    ''' </summary>
    Private detsucursal As New DataTable("detsucursal")
    Private ds As DataSet
    Private da As System.Data.SqlClient.SqlDataAdapter
    ''' <summary>
    ''' oODBCConnection2 is opened by GENERARMigracion3 and read by grabarMigracion for the STA0020
    ''' stock rows. It is closed only by Button1_Click, so grabarMigracion must run while
    ''' GENERARMigracion3 has it open.
    ''' </summary>
    Private oODBCConnection2 As System.Data.Odbc.OdbcConnection
    Private conectar As New Funcion.Funcion
    ''' <summary>
    ''' All three folder fields hold the same dBase folder. Button1_Click builds its connection
    ''' string from Dirmovim, and borrardbf, GENERARMigracion3 and generarTablas build theirs from
    ''' Dirtemporal, so moving the data means changing both values.
    ''' </summary>
    Dim Dirmovim As String = "D:\sistemas\JALVORIA"
    Dim Dirtemporal As String = "D:\sistemas\JALVORIA"
    Dim Dirtemporal1 As String = "D:\sistemas\JALVORIA"
    Dim archivo1 As String = Dirtemporal & "\NORRADOR.DBF"
    Dim archivo2 As String = Dirtemporal1 & "\NORRADOR.DBF"
    Dim archivo3 As String = Dirtemporal & "\SHOPPING.DBF"
    Dim archivo4 As String = Dirtemporal1 & "\SHOPPING.DBF"
    Dim archivo5 As String = Dirtemporal & "\MIGRACIO.DBF"
    Dim archivo6 As String = Dirtemporal1 & "\MIGRACIO.DBF"

    ''' <summary>
    ''' cmd is shared by generarTablas and grabarMigracion. Each points it at its own new SQL
    ''' connection before use, and grabarMigracion also binds it to its transaction, so cmd must not
    ''' be used between calls without rebinding.
    ''' </summary>
    Private cmd As SqlClient.SqlCommand
    'usado para el calculo de fechas
    Dim strFecha As String
    ''' <summary>
    ''' Spanish (Paraguay) culture used when grabarMigracion parses the current time into fecha.
    ''' </summary>
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha As Date
    Dim sql As String
    Dim sql2 As String
    Dim ocmd As System.Data.Odbc.OdbcCommand
    Dim odr As System.Data.Odbc.OdbcDataReader
    Dim odr2 As System.Data.Odbc.OdbcDataReader
    ''' <summary>
    ''' oODBCConnection is opened, closed and reopened by generarTablas, then left open until
    ''' Button1_Click closes it. OTRASTABLAS also reads through it.
    ''' </summary>
    Dim oODBCConnection As System.Data.Odbc.OdbcConnection

    Dim dirpaht As String
    Dim items As Integer
    Dim codigo As String
    Dim codigoali As String
    Dim descripcion As String
    Dim cosori As Decimal
    ''' <summary>
    ''' Each ...txt field carries the Str() form of its Decimal partner. Str always uses a period as
    ''' decimal separator and a leading space for non-negative values, for example Str(12.5) gives "
    ''' 12.5", which is why these strings can be spliced into SQL as numbers.
    ''' </summary>
    Dim cosoritxt As String
    Dim ultcos As Decimal
    Dim ultcostxt As String
    Dim costpp As Decimal
    Dim costpptxt As String
    Dim cosant As Decimal
    Dim cosanttxt As String
    Dim premayo As Decimal
    Dim premayotxt As String
    Dim premayo1 As Decimal
    Dim premayo1txt As String
    Dim predeta As Decimal
    Dim predetatxt As String
    Dim stnormal As Decimal
    Dim staveriado As Decimal
    Dim stininormal As Decimal
    Dim stiniaveriado As Decimal
    Dim sConnString As String

    ''' <summary>
    ''' The existe... fields receive Validar_Tabla results. Zero means the number is not in the
    ''' target table yet and leads to an INSERT; any other value is taken as the existing code and
    ''' leads to an UPDATE.
    ''' </summary>
    Dim existeFamilia As Long
    Dim existeLinea As Long
    Dim existeRubro As Long
    Dim existeestado As Long
    Dim existeiva As Long
    Dim existeMedida As Long
    Dim existeDescuento As Long
    Dim existemoneda As Long
    Dim existepriori As Long
    Dim existetipocliente As Long
    Dim existecolor As Long
    Dim existetalle As Long
    ''' <summary>
    ''' Many code fields are shared between generarTablas and grabarMigracion. grabarMigracion
    ''' re-resolves codlinea, codrubro, codMedida, codIVA1, codmoneda2, codestadoProducto1 and
    ''' codproveedor for each product. It takes codfamilia1, codprioridad, codtipocliente1 and
    ''' codtipocliente2 exactly as generarTablas left them.
    ''' </summary>
    Dim codfamilia1 As Long
    Dim codfamilia2 As Long
    Dim codlinea As Long
    Dim codrubro As Long

    Dim codproducto As Long
    Dim codestadoProducto1 As Long
    Dim codestadoProducto2 As Long
    Dim codIVA1 As Long
    Dim codiva2 As Long
    Dim codMedida As Long
    Dim codDescuento As Long

    Dim codmoneda1 As Long
    Dim codmoneda2 As Long

    Dim codprioridad As Long
    Dim codtipocliente1 As Long
    Dim codtipocliente2 As Long

    Dim familia As Long
    Dim numfamilia As String
    Dim numlinea As String
    Dim numrubro As String
    Dim numestado As String
    Dim numiva As String
    Dim numMedida As String
    Dim numDescuento As String
    Dim nummoneda As String
    Dim numprioridad As String
    Dim numtipocliente As String
    Dim numcolor As String
    Dim numtalle As String

    Dim desfamilia As String
    Dim deslinea As String
    Dim desrubro As String
    Dim desestado As String
    Dim desiva As String
    Dim desMedida As String
    Dim desmoneda As String

    Dim simbolo As String
    Dim desprioridad As String
    Dim destipocliente As String
    Dim descolor As String
    Dim destalle As String

    Dim porcentaje As Decimal
    Dim UNAVEZ As Integer

    Dim codigobarra As String
    Dim codigooriginal As String

    Dim Mensaje As String
    Dim fechaingreso As String
    ''' <summary>
    ''' problema is cleared before each product in GENERARMigracion3 and set to True only by
    ''' grabarMigracion's Catch. A True value ends the product loop and selects the failure message
    ''' in Button1_Click.
    ''' </summary>
    Dim problema As Boolean
    Dim numporiva As String
    Dim numunidad As String
    Dim numproced As String
    Dim nummonori As String
    Dim nummonpre As String
    Dim stockmin As Decimal
    Dim stockmintxt As String
    Dim stockmax As Decimal
    Dim stockmaxtxt As String
    Dim pordes As String
    Dim fecing As String
    Dim porcencomi As String
    Dim activo As String
    Dim ordpre As Long
    Dim numproveedor As String
    Dim desproveedor As String

    Dim numcliente As String
    Dim descliente As String
    Dim ruc As String
    Dim direc As String
    Dim telef As String
    Dim fax As String
    Dim nomprop As String
    Dim Pais As String
    Dim correo As String
    Dim dirint As String

    Dim existeprove As Long
    Dim codproveedor As Long

    Dim codsucursal As Long
    Dim existesucursal As Long
    Dim numsucursal As String
    Dim dessucursal As String

    Dim codvendedor As Long
    Dim existevendedor As Long
    Dim numvendedor As String
    Dim desvendedor As String
    Dim codcobrador As Long
    Dim existecobrador As Long
    Dim numcobrador As String
    Dim descobrador As String
    Dim codciudad As Long
    Dim existeciudad As Long
    Dim codzona As Long
    Dim numciudad As String
    Dim desciudad As String
    Dim numzona As String
    Dim deszona As String
    Dim limcre As Decimal
    Dim derenvio As String

    Dim existecliente As Long
    Dim codcliente As Long
    Dim existezona As Long
    Dim stkact As Decimal
    Dim stkacttxt As String
    Dim codpro As Long
    Dim codsuc As Long
    Dim numsuc As String
    Dim depositoZZZ As Boolean

    Dim codcompro As Long
    Dim existecompro As Long
    Dim numcompro As String
    Dim descompro As String
    Dim faccam As Decimal
    Dim faccamtxt As String
    Dim fechaultimacompra As String
    ''' <summary>
    ''' reserva is True while the current STA0020 row belongs to branch ZZZ. That quantity is then
    ''' subtracted from branch CEN instead of added.
    ''' </summary>
    Dim reserva As Boolean

    ''' <summary>
    ''' Styles each direct child of elControl and hooks Escape-to-close on it. Controls are matched
    ''' by their exact runtime type name, so a derived class with another name keeps its own look.
    ''' Children of panels or group boxes are not visited, because the loop does not recurse. Every
    ''' font size is the configured TAMANO value plus 0.25 points, so a TAMANO1 of 8 gives input
    ''' controls 8.25 pt.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim f As New Funcion.Funcion
        Dim T1 As Single
        Dim T2 As Single
        Dim T3 As Single
        Dim T4 As Single
        Dim cn As Control
        T1 = CDbl(TAMANO1) + 0.25
        T2 = CDbl(TAMANO2) + 0.25
        T3 = CDbl(TAMANO3) + 0.25
        T4 = CDbl(TAMANO4) + 0.25

        For Each cn In elControl.Controls
            ' Every direct child gets the KeyPress handler whatever its type, so Escape closes the
            ' form from any focused control at this level.
            AddHandler cn.KeyPress, AddressOf Salir
            ' Input controls (TextBox, RadioButton, ComboBox, TxtConta, TxtMoneda) use size T1 and
            ' color CONCOLOR1. Labels and group boxes use T2 and CONCOLOR2, check boxes use T1 and
            ' CONCOLOR4, and buttons use T3 and CONCOLOR3.
            If cn.GetType.Name = "TextBox" Or cn.GetType.Name = "RadioButton" Or cn.GetType.Name = "TxtConta" Or cn.GetType.Name = "ComboBox" Or cn.GetType.Name = "TxtMoneda" Then
                cn.Font = New Font("Microsoft Sans Serif", T1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The configured color value is passed through ColorRed, ColorGreen and ColorBlue
                ' to get the three channels that Color.FromArgb needs.
                cn.ForeColor = Color.FromArgb(f.ColorRed(CONCOLOR1), f.ColorGreen(CONCOLOR1), f.ColorBlue(CONCOLOR1))
            End If
            If cn.GetType.Name = "Label" Or cn.GetType.Name = "GroupBox" Then
                cn.Font = New Font("Microsoft Sans Serif", T2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                cn.ForeColor = Color.FromArgb(f.ColorRed(CONCOLOR2), f.ColorGreen(CONCOLOR2), f.ColorBlue(CONCOLOR2))
            End If
            If cn.GetType.Name = "CheckBox" Then
                cn.Font = New Font("Microsoft Sans Serif", T1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                cn.ForeColor = Color.FromArgb(f.ColorRed(CONCOLOR4), f.ColorGreen(CONCOLOR4), f.ColorBlue(CONCOLOR4))
            End If
            If cn.GetType.Name = "Button" Then
                cn.Font = New Font("Microsoft Sans Serif", T3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                cn.ForeColor = Color.FromArgb(f.ColorRed(CONCOLOR3), f.ColorGreen(CONCOLOR3), f.ColorBlue(CONCOLOR3))
            End If

        Next

    End Sub

    ''' <summary>
    ''' KeyPress handler attached to every direct child by AsignarEventos. Key code 27 is Escape,
    ''' and any other key is left to the control.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim key As Int16 = Asc(e.KeyChar)
        If key = 27 Then
            Me.Close()
        End If
    End Sub

    Private Sub Texto()
        Label1.Text = "MIGRACION DE DATOS"
    End Sub

    Public Sub Limpiar()


    End Sub
    ''' <summary>
    ''' End stops the whole application at once, not only this form.
    ''' </summary>
    Private Sub cmdCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        End
    End Sub

    ''' <summary>
    ''' Prepares the form: styling and Escape hooks are applied to the controls present at load
    ''' time, then settings and the database connection are set up. No migration work happens until
    ''' Button1 is clicked.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()

        AsignarEventos(Me)
        CargarConfiguraciones()
        Me.Text = "Proceso de Exportacion/Importacion"
        conectar.Conectar()

    End Sub

    ''' <summary>
    ''' Runs the whole migration. The connection string set here is rebuilt inside GENERARMigracion3
    ''' from the same folder value, so both point at the same files. The message depends only on
    ''' problema, which reflects the last product tried, because the loop stops at the first
    ''' failure. Both ODBC connections opened during the run are closed here.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Mensaje = ""
        dirpaht = Dirmovim
        sConnString = "Driver={Microsoft dBase Driver (*.dbf)};DBQ=" & dirpaht
        GENERARMigracion3()

        If problema = True Then
            Mensaje = "PROBLEMAS, NO HA CONCLUIDO EL PROCESO DE MIGRACION DE DATOS !!"
        Else
            Mensaje = "Tercer Ciclo, FINALIZO SATISFACTORIAMENTE LA MIGRACION DE DATOS !!"
        End If
        MessageBox.Show(Mensaje)
        oODBCConnection.Close()
        oODBCConnection2.Close()

    End Sub
    ''' <summary>
    ''' Writes one migrated product in its own transaction on a fresh connection. It upserts the
    ''' discount row and resolves lookup codes by number. It inserts the product and loads its
    ''' branch stock only when the bar code is new for the company, then upserts up to two prices.
    ''' Any exception rolls all of this back, shows the message and sets problema. It needs
    ''' generarTablas to have run, for codfamilia1, codprioridad and both customer type codes, and
    ''' needs oODBCConnection2 to be open.
    ''' </summary>
    Public Sub grabarMigracion(ByVal codigo As String, ByVal descripcion As String, _
    ByVal codigooriginal As String, _
    ByVal numunidad As String, ByVal numlinea As String, ByVal numrubro As String, _
    ByVal numproced As String, ByVal nummonori As String, ByVal cosoritxt As String, _
    ByVal ultcostxt As String, ByVal costpptxt As String, _
    ByVal cosanttxt As String, ByVal nummonpre As String, ByVal premayotxt As String, _
    ByVal premayo1txt As String, ByVal predetatxt As String, ByVal numporiva As String, _
    ByVal stockmintxt As String, ByVal stockmaxtxt As String, _
    ByVal fecing As String, ByVal ordpre As String, ByVal numestado As String, _
    ByVal porcencomi As String, ByVal activo As String, ByVal numtalle As String, _
    ByVal pordes As String, ByVal despordes As String, _
    ByVal numproveedor As String, ByVal detsucursal As DataTable, _
    ByVal faccamtxt As String, ByVal fechaultimacompra As String)

        Dim sql As String
        Dim abd As New BD.ABD
        Dim conexion As New System.Data.SqlClient.SqlConnection
        conexion = abd.Abrir
        ' cmd is rebound here to this call's connection. The Finally below closes that connection,
        ' so every call must rebind cmd before executing anything.
        cmd = New SqlClient.SqlCommand(sql, conexion)
        Dim func As New Funcion.Sistema

        Dim dataTransact As SqlClient.SqlTransaction
        ' The transaction is named so the Rollback in the Catch can address it by the same name.
        dataTransact = conexion.BeginTransaction(IsolationLevel.ReadCommitted, "MigracionProductos")
        cmd.Connection = conexion
        cmd.Transaction = dataTransact
        ' strFecha keeps the current time as text for the FECGRA columns of PRODUCTOSUCURSAL and
        ' PRECIO, while the other tables stamp FECGRA with GETDATE().
        fecha = Date.Parse(Now, formato)
        strFecha = fecha

        Try
            ' The caller passes pordes as both the discount number and its percentage. A value of
            ' 5 therefore creates or updates discount number "5" carrying 5 percent.
            numDescuento = despordes
            porcentaje = pordes
            'OJO QUE SE ACABA DE HACER UN DESCUENTO TECNICO
            'SE VAN A CARGAR LOS PRECIOS COMO SEAN !!!
            'Si existe el Codigo del Descuento

            existeDescuento = sentFuncion.Validar_Tabla("CODDESCUENTO", "DESCUENTOPRODUCTO", "NUMDESCUENTO", numDescuento, EmpCodigo, True)
            ' When no DESCUENTOPRODUCTO row has this number, the new code is the current maximum
            ' plus one. For example, a maximum of 12 gives 13.
            If existeDescuento = 0 Then
                codDescuento = sentFuncion.Maximo("CODDESCUENTO", "DESCUENTOPRODUCTO") + 1
                sql = ""
                ' Str() writes the percentage with a period as decimal separator whatever the
                ' machine culture, so the literal stays valid SQL.
                sql = "INSERT INTO DESCUENTOPRODUCTO (CODDESCUENTO, CodUsuario, CodEmpresa, NUMDESCUENTO, PORCENTAJEDESCUENTO, FecGra) VALUES ( " & codDescuento & ", " & UsuCodigo & ", " & EmpCodigo & ", @numdescuento, " & Str(porcentaje) & ", " & "GETDATE())"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@numdescuento", numDescuento)
                cmd.ExecuteNonQuery()
            Else
                codDescuento = existeDescuento
                sql = ""
                sql = "UPDATE DESCUENTOPRODUCTO SET PORCENTAJEDESCUENTO = '" & Str(porcentaje) & "', CODUSUARIO = " & UsuCodigo & ", " & _
                      "FECGRA = GETDATE () WHERE CODDESCUENTO = " & codDescuento & " and CodEmpresa = " & EmpCodigo & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            'CODIGO DE LINEA (REQUERIDO)
            codlinea = sentFuncion.Validar_Tabla("CODLINEA", "LINEA", "NUMLINEA", numlinea, EmpCodigo, True)
            ' These lookups return zero for an unknown number, and that zero is written as the
            ' foreign code in the product insert below, so the lookup tables must be loaded by
            ' generarTablas first.
            codrubro = sentFuncion.Validar_Tabla("CODRUBRO", "RUBRO", "NUMRUBRO", numrubro, EmpCodigo, True)
            'CODIGO DE MEDIDA (REQUERIDO)
            codMedida = sentFuncion.Validar_Tabla("CODMEDIDA", "UNIDADMEDIDA", "NUMMEDIDA", numunidad, EmpCodigo, True)
            'CODIGO DE MONEDA DEL DESCUENTO !!!
            codmoneda2 = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", nummonpre, EmpCodigo, True)
            codIVA1 = sentFuncion.Validar_Tabla("CODIVA", "IVA", "NUMIVA", numporiva, EmpCodigo, True)
            codestadoProducto1 = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "ESTADOPRODUCTO", "NUMESTADOPRODUCTO", numestado, EmpCodigo, True)
            ' codigo de PROVEEDOR !!
            codproveedor = sentFuncion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", numproveedor, EmpCodigo, True)
            ' A product whose supplier number is not found is attached to supplier number "30"
            ' instead. If that number is missing too, codproveedor stays zero.
            If codproveedor = 0 Then
                numproveedor = "30"
                codproveedor = sentFuncion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", numproveedor, EmpCodigo, True)
            End If
            ' fechaingreso is day/month/year text from funFecha. It is written as a quoted literal
            ' into FECHAINGRESO and into ULTIMOINVENTARIO of new stock rows.
            fechaingreso = funFecha()
            sql = ""
            ' Existence is judged by bar code within the company. The bar code is the trimmed
            ' legacy product code.
            sql = "select isnull(codproducto,0) as existe from productos where codempresa = " & EmpCodigo & " and codigobarra = @codigo "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@codigo", codigo)
            dr = cmd.ExecuteReader
            vexiste = 0
            ' When no row matches, Read returns False and reading the column throws. The empty
            ' Catch swallows that, so vexiste stays 0: "not found" is signalled by the exception,
            ' not by a zero value. The same rule holds for every existence check below.
            Try
                dr.Read()
                If dr("existe") = 0 Then
                    vexiste = 0
                Else
                    vexiste = 1
                    codproducto = CLng(dr("existe"))
                End If
            Catch
            Finally
                dr.Close()
            End Try

            ' Only a new bar code creates a product and loads stock. For an existing product,
            ' codproducto was taken from the query above, its data and stock are left alone, and
            ' only its prices below are refreshed.
            If vexiste = 0 Then
                'Tengo que sacar el maximo de la TABLA DE PRODUCTOS
                sql = ""
                ' The next code is the largest CODPRODUCTO across all companies plus one. A
                ' maximum of 57 gives 58, and an empty table gives 1.
                sql = "SELECT isnull(MAX(CODPRODUCTO),0) AS MAXIMO FROM PRODUCTOS "
                cmd.CommandText = sql
                dr = cmd.ExecuteReader
                vexiste = 0
                Try
                    dr.Read()
                    If dr("MAXIMO") = 0 Then
                        codproducto = 1
                    Else
                        codproducto = dr("MAXIMO") + 1
                    End If
                Catch
                Finally
                    dr.Close()
                End Try
                ' activo is a String, so these assignments store "1" or "0". Any legacy value
                ' other than "S" or "s" counts as inactive.
                If activo = "S" Then
                    activo = 1
                Else
                    activo = 0
                End If
                sql = ""

                ' Numbers arrive as Str() text and are concatenated directly, while text values go
                ' through parameters. CODFAMILIA is the fixed codfamilia1 from generarTablas,
                ' NUMCOLOR receives numproced, both the color and size company columns receive
                ' EmpCodigo, and CODMONEDA is the sale-price currency codmoneda2.
                sql = "INSERT INTO PRODUCTOS(CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, ULTIMOCOSTO, CODFAMILIA, CODLINEA, CODRUBRO, " & _
                "CODIVA, CODMEDIDA, CODMONEDA, CODPROVEEDOR, CODESTADOPRODUCTO, CODDESCUENTO, CODUSUARIO, " & _
                "CODEMPRESA, COSTOANTERIOR, STOCKMINIMO, STOCKMAXIMO, FECHAINGRESO, CODIGOORIGINAL, " & _
                "PRODUCTOACTIVO, PORCENCOMI, NUMCOLOR, COL_CODEMPRESA, NUMTALLE, TAL_CODEMPRESA, " & _
                "ORDPRE, COSTOPP, USUPP, FECHAPP, FECGRA, FACCAM, FECHAULTIMACOMPRA) " & _
                "VALUES(" & codproducto & ", @codigo, @descripcion, " & ultcostxt & ", " & codfamilia1 & ", " & _
                codlinea & ", " & codrubro & ", " & codIVA1 & ", " & codMedida & ", " & _
                codmoneda2 & ", " & codproveedor & ", " & codestadoProducto1 & ", " & codDescuento & ", " & _
                UsuCodigo & ", " & EmpCodigo & ", " & cosanttxt & ", " & stockmintxt & ", " & _
                stockmaxtxt & ", '" & fechaingreso & "', @codigooriginal, @activo, @porcencomi, @numproced, " & _
                EmpCodigo & ", @numtalle, " & EmpCodigo & ", @ordpre, " & _
                costpptxt & ", " & UsuCodigo & ", getdate(), getdate(), " & faccamtxt & ", @fechaultimacompra) "
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@codigo", codigo)
                cmd.Parameters.AddWithValue("@descripcion", descripcion)
                cmd.Parameters.AddWithValue("@codigooriginal", codigooriginal)
                cmd.Parameters.AddWithValue("@activo", activo)
                cmd.Parameters.AddWithValue("@porcencomi", porcencomi)
                cmd.Parameters.AddWithValue("@numproced", numproced)
                cmd.Parameters.AddWithValue("@numtalle", numtalle)
                cmd.Parameters.AddWithValue("@ordpre", ordpre)
                cmd.Parameters.AddWithValue("@fechaultimacompra", fechaultimacompra)
                cmd.ExecuteNonQuery()

                ' The trimmed code is passed through AlinearIzq with a space and width 15 before
                ' being compared with STA0020.CODPRO. Only rows with nonzero STKACT are requested.
                codigoali = AlinearIzq(codigo, " ", 15)
                sql = "SELECT S.CODPRO, S.CODSUC, S.STKANT, S.STKACT, S.STKINI " & _
                 "FROM STA0020 S " & _
                 "WHERE S.CODPRO = '" & codigoali & "' AND S.STKACT <> 0  "

                Try
                    ' This read goes through oODBCConnection2, which GENERARMigracion3 opened and
                    ' keeps open for the whole product loop.
                    ocmd = New System.Data.Odbc.OdbcCommand(sql, oODBCConnection2)
                    odr2 = ocmd.ExecuteReader

                    Do While odr2.Read() = True
                        numsuc = AllTrim(odr2("CODSUC"))
                        ' Each legacy branch number is resolved to the SUCURSAL code that
                        ' generarTablas loaded from group 7. A null STKACT is treated as zero.
                        codsuc = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", numsuc, EmpCodigo, True)
                        If IsDBNull(odr2("STKACT")) Then
                            stkact = 0
                        Else
                            stkact = CDec(odr2("STKACT"))
                        End If
                        ' Rows whose branch is unknown, or whose stock is zero, are skipped
                        ' without error.
                        If codsuc > 0 And stkact <> 0 Then
                            reserva = False
                            ' Stock recorded under branch ZZZ is posted against branch CEN as a
                            ' negative amount. Four units in ZZZ become -4 in a new CEN row, or
                            ' reduce an existing CEN quantity by 4.
                            If numsuc = "ZZZ" Then
                                numsuc = "CEN"
                                codsuc = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", numsuc, EmpCodigo, True)
                                reserva = True
                            End If

                            stkacttxt = Str(stkact)
                            sql = ""
                            ' When STA0020 has rows for both CEN and ZZZ, the second one finds the
                            ' row written earlier in this same transaction and updates it instead
                            ' of inserting.
                            sql = "select isnull(codproducto,0) as existe from productosucursal where codsucursal = " & codsuc & " and codproducto = " & codproducto & " "
                            cmd.CommandText = sql
                            dr = cmd.ExecuteReader
                            vexiste = 0
                            Try
                                dr.Read()
                                If dr("existe") = 0 Then
                                    vexiste = 0
                                Else
                                    vexiste = 1
                                End If
                            Catch
                            Finally
                                dr.Close()
                            End Try
                            If vexiste = 0 Then

                                If reserva = False Then
                                    sql = ""
                                    ' A new stock row starts with CANTIDAD and STOCKINICIAL both
                                    ' equal to the legacy stock, and COSTOPPALCIERRE holds the
                                    ' average-cost text.
                                    sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, COSTOPPALCIERRE, FECGRA) VALUES (" & codproducto & ", " & codsuc & ", " & stkacttxt & ", " & stkacttxt & ", '" & fechaingreso & "', " & costpptxt & ", '" & strFecha & "')"
                                Else
                                    sql = ""
                                    sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, COSTOPPALCIERRE, FECGRA) VALUES (" & codproducto & ", " & codsuc & ", " & stkacttxt & " *-1, " & stkacttxt & " *-1, '" & fechaingreso & "', " & costpptxt & ", '" & strFecha & "')"
                                End If
                            Else

                                If reserva = False Then
                                    sql = ""
                                    ' In SQL Server every right-hand side in SET sees the values
                                    ' from before the update, so STOCKINICIAL ends equal to the
                                    ' new CANTIDAD. With 10 on hand plus 5, both columns become
                                    ' 15.
                                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & stkacttxt & ", STOCKINICIAL = CANTIDAD + " & stkacttxt & " WHERE CODSUCURSAL = " & codsuc & " AND CODPRODUCTO = " & codproducto & " "
                                Else

                                    sql = ""
                                    ' Same rule when subtracting: 10 on hand minus 5 from ZZZ
                                    ' leaves 5 in both columns.
                                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & stkacttxt & ", STOCKINICIAL = CANTIDAD - " & stkacttxt & " WHERE CODSUCURSAL = " & codsuc & " AND CODPRODUCTO = " & codproducto & " "
                                End If
                            End If
                            cmd.CommandText = sql
                            cmd.ExecuteNonQuery()
                        End If
                    Loop
                Finally
                    odr2.Close()
                End Try
            End If
            'AQUI GRABO EL PRECIO !!
            If CDbl(premayotxt) > 0 Then
                ' The premay price is stored for customer type number "1" (codtipocliente1) at the
                ' current branch SucCodigo, with the sale currency and priority from
                ' generarTablas. A zero or negative price writes nothing. A missing PRECIO row
                ' makes the read throw, vexiste stays 0 and an INSERT follows.
                sql = ""
                sql = "select isnull(codproducto,0) as existe from PRECIO where codsucursal = " & SucCodigo & " and codproducto = " & codproducto & " AND CODEMPRESA = " & EmpCodigo & " AND CODTIPOCLIENTE = " & codtipocliente1 & " AND CODMONEDA = " & codmoneda2 & " AND CODPRIORIDAD = " & codprioridad & " "
                cmd.CommandText = sql
                dr = cmd.ExecuteReader
                vexiste = 0
                Try
                    dr.Read()
                    If dr("existe") = 0 Then
                        vexiste = 0
                    Else
                        vexiste = 1
                    End If
                Catch
                Finally
                    dr.Close()
                End Try
                If vexiste = 0 Then
                    sql = ""
                    sql = "INSERT INTO PRECIO(CODPRODUCTO, CODSUCURSAL, CODTIPOCLIENTE, CODPRIORIDAD, CODMONEDA, CODUSUARIO, CODEMPRESA, PRECIOVENTA, FECGRA) VALUES (" & codproducto & ", " & SucCodigo & ", " & codtipocliente1 & ", " & _
                   codprioridad & ", " & codmoneda2 & ", " & UsuCodigo & ", " & EmpCodigo & ", " & premayotxt & ", '" & strFecha & "')"
                Else
                    sql = ""
                    sql = "UPDATE PRECIO SET PRECIOVENTA =  " & premayotxt & ", FECGRA = '" & strFecha & "' where codsucursal = " & SucCodigo & " and codproducto = " & codproducto & " AND CODEMPRESA = " & EmpCodigo & " AND CODTIPOCLIENTE = " & codtipocliente1 & " AND CODMONEDA = " & codmoneda2 & " AND CODPRIORIDAD = " & codprioridad & " "
                End If
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            End If

            ' The predet price goes to customer type number "2" (codtipocliente2), using the same
            ' key fields and the same insert-or-update rule.
            If CDbl(predetatxt) > 0 Then

                sql = ""
                sql = "select isnull(codproducto,0) as existe from PRECIO where codsucursal = " & SucCodigo & " and codproducto = " & codproducto & " AND CODEMPRESA = " & EmpCodigo & " AND CODTIPOCLIENTE = " & codtipocliente2 & " AND CODMONEDA = " & codmoneda2 & " AND CODPRIORIDAD = " & codprioridad & " "
                cmd.CommandText = sql
                dr = cmd.ExecuteReader
                vexiste = 0
                Try
                    dr.Read()
                    If dr("existe") = 0 Then
                        vexiste = 0
                    Else
                        vexiste = 1
                    End If
                Catch
                Finally
                    dr.Close()
                End Try
                If vexiste = 0 Then
                    sql = ""
                    sql = "INSERT INTO PRECIO(CODPRODUCTO, CODSUCURSAL, CODTIPOCLIENTE, CODPRIORIDAD, CODMONEDA, CODUSUARIO, CODEMPRESA, PRECIOVENTA, FECGRA) VALUES (" & codproducto & ", " & SucCodigo & ", " & codtipocliente2 & ", " & _
                   codprioridad & ", " & codmoneda2 & ", " & UsuCodigo & ", " & EmpCodigo & ", " & predetatxt & ", '" & strFecha & "')"
                Else
                    sql = ""
                    sql = "UPDATE PRECIO SET PRECIOVENTA =  " & predetatxt & ", FECGRA = '" & strFecha & "' where codsucursal = " & SucCodigo & " and codproducto = " & codproducto & " AND CODEMPRESA = " & EmpCodigo & " AND CODTIPOCLIENTE = " & codtipocliente2 & " AND CODMONEDA = " & codmoneda2 & " AND CODPRIORIDAD = " & codprioridad & " "
                End If

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            ' Commit comes only after the product, its stock and both prices are written, so a
            ' failure in any of them leaves none of this product's rows stored.
            dataTransact.Commit()

        Catch ex As Exception
            ' On failure the message is shown, problema stops the caller's loop, and the named
            ' transaction is rolled back. A SqlException raised by the rollback itself is caught
            ' and ignored.
            MsgBox(ex.Message)
            problema = True
            Try

                dataTransact.Rollback("MigracionProductos")
            Catch excpt As SqlClient.SqlException

                If Not dataTransact.Connection Is Nothing Then

                    ' Datos nuevos producto no grabados
                End If
            End Try
        Finally
            ' The connection is closed on success and on failure. cmd still refers to it until the
            ' next call rebinds cmd.
            conexion.Close()
        End Try

    End Sub


    ''' <summary>
    ''' Removes every row from the EXP table in the dBase folder over a short-lived ODBC connection
    ''' opened with the driver's Exclusive and Deleted options.
    ''' </summary>
    Public Sub borrardbf()

        Dim strCommand As String
        Dim objOdbcCommand As System.Data.Odbc.OdbcCommand
        Dim tablastmp As System.Data.Odbc.OdbcDataReader
        Dim conn As System.Data.Odbc.OdbcConnection
        Dim connstr As String
        Dim dirpaht As String = Dirtemporal

        connstr = "Driver={Microsoft dBase Driver (*.dbf)};DBQ=" & dirpaht & "; Deleted=Yes; Exclusive=Yes;"

        conn = New System.Data.Odbc.OdbcConnection(connstr) 'PRIMERA CONEXION
        strCommand = "DELETE FROM EXP"
        objOdbcCommand = New System.Data.Odbc.OdbcCommand(strCommand, conn)
        conn.Open()
        objOdbcCommand.ExecuteNonQuery()
        conn.Close()


    End Sub

    Dim objFSO As Object
    Dim FSO As Object

    ''' <summary>
    ''' Stages every STA0010 product row as strings in the Detalle table, runs generarTablas, then
    ''' feeds each staged row to grabarMigracion. Because rows are staged first, conn is closed
    ''' before any SQL write starts. generarTablas also supplies codfamilia1, codprioridad and both
    ''' customer type codes. oODBCConnection2 is opened here and left open for grabarMigracion;
    ''' Button1_Click closes it. The first failed product ends the loop, so later rows are not
    ''' tried.
    ''' </summary>
    Public Sub GENERARMigracion3()
        Dim origen As String
        Dim codigo As String
        Dim descripcion As String
        Dim sistema As New Funcion.Sistema
        origen = sistema.AppPath(False)
        Try
            Dim Cadena As String
            Dim largo As Integer

            Cadena = origen

            ' When the application path ends in "bin", it is cut by four characters to its parent
            ' folder, so DsBalance.xsd is looked for beside the bin folder. For example,
            ' "...\App\bin" becomes "...\App".
            largo = Cadena.Length() - 3
            Cadena = Cadena.Substring(largo, 3)
            If Cadena = "bin" Then
                Cadena = origen.Substring(0, origen.Length() - 4)
                origen = Cadena
            End If

        Finally

        End Try
        origen = origen & "\DsBalance.xsd"

        Dim stocArchivo1 As String = origen


        Dim ds As New DataSet
        ds = New DataSet
        ' The DataSet must get a Detalle table with columns Campo1 to Campo29 from this file,
        ' because the staging and read-back code below addresses them by those names.
        ds.ReadXml(stocArchivo1)


        Dim strCommand As String
        Dim dirpaht As String = Dirtemporal
        sConnString = "Driver={Microsoft dBase Driver (*.dbf)};DBQ=" & dirpaht

        Dim conn As System.Data.Odbc.OdbcConnection = New System.Data.Odbc.OdbcConnection(sConnString)
        ' oODBCConnection2 points at the same folder as conn. It stays open after this method for
        ' the STA0020 stock queries in grabarMigracion.
        Me.oODBCConnection2 = New System.Data.Odbc.OdbcConnection(sConnString)

        ' Reads every STA0010 product with no filter. CODPRO is aliased CODIGO and DESCRI is
        ' aliased DESCRIPCIO, and the reader below uses those aliases.
        strCommand = "SELECT S.CODPRO AS CODIGO, S.DESCRI AS DESCRIPCIO, S.PORIVA, S.CODPROV, S.CODORI, " & _
"S.UNIMED, S.LINEA, S.RUBRO, S.PROCED, S.MONORI, S.MONPRE, S.COSORI, S.ULTCOS, S.COSTPP, " & _
"S.COSANT, S.PREMAY, S.PREDET, S.PREMAY1, S.STKMIN, S.STKMAX, S.FECING, S.PORDES, S.ORDPRE, S.PORCOMI " & _
", S.ACTIVO, S.MEDIDA, S.ESTADO, S.FACCAM, S.FECULC " & _
" FROM STA0010 S "
        conn.Open()
        Me.oODBCConnection2.Open()
        Try

            Dim cmd As New System.Data.Odbc.OdbcCommand(strCommand, conn)
            Dim dr As System.Data.Odbc.OdbcDataReader = cmd.ExecuteReader()
            Try
                While (dr.Read())

                    Dim row_ As DataRow

                    codigo = AllTrim(dr("CODIGO"))
                    descripcion = dr("DESCRIPCIO")
                    ' Apostrophes in the description are replaced by Chr(180) before staging. The
                    ' description is later bound as a parameter, so this changes only the stored
                    ' text.
                    descripcion = Funcion.Cadenas.Reemplazar(descripcion, "'", Chr(180))

                    ' Nullable columns get defaults. A missing codori becomes empty; proced and
                    ' medida become "999", matching the COLOR and TALLE rows that generarTablas
                    ' creates with that number. cosori, ordpre, porcomi and faccam become 0, and
                    ' fecing and FECULC become empty.
                    If IsDBNull(dr("codori")) Then
                        codigooriginal = ""
                    Else
                        codigooriginal = AllTrim(dr("codori"))
                    End If

                    numunidad = AllTrim(dr("unimed"))
                    numlinea = AllTrim(dr("linea"))
                    numrubro = AllTrim(dr("rubro"))
                    numproveedor = AllTrim(dr("codprov"))


                    If IsDBNull(dr("proced")) Then
                        numproced = "999"
                    Else
                        numproced = AllTrim(dr("proced"))
                    End If

                    nummonori = AllTrim(dr("monori"))
                    If IsDBNull(dr("cosori")) Then
                        cosori = 0
                    Else
                        cosori = CDec(dr("cosori"))
                    End If
                    ' Each cost and price is kept as a Decimal and as its Str() text. Only the
                    ' text goes into Detalle and on to the SQL statements.
                    cosoritxt = Str(cosori)

                    ultcos = CDec(dr("ultcos"))
                    ultcostxt = Str(ultcos)

                    costpp = CDec(dr("costpp"))
                    costpptxt = Str(costpp)

                    cosant = CDec(dr("cosant"))
                    cosanttxt = Str(cosant)

                    nummonpre = AllTrim(dr("monpre"))

                    premayo = CDec(dr("premay"))
                    premayotxt = Str(premayo)

                    premayo1 = CDec(dr("premay1"))
                    premayo1txt = Str(premayo1)

                    predeta = CDec(dr("predet"))
                    predetatxt = Str(predeta)

                    numporiva = AllTrim(dr("poriva"))

                    stockmin = CDec(dr("stkmin"))
                    stockmintxt = Str(stockmin)

                    stockmax = CDec(dr("stkmax"))
                    stockmaxtxt = Str(stockmax)

                    ' pordes is staged as CStr text and later serves both as the discount number
                    ' and as its percentage.
                    pordes = CStr(dr("pordes"))
                    If IsDBNull(dr("fecing")) Then
                        fecing = ""
                    Else
                        fecing = dr("fecing")
                    End If

                    If IsDBNull(dr("ordpre")) Then
                        ordpre = 0
                    Else
                        ordpre = dr("ordpre")
                    End If
                    numestado = AllTrim(dr("estado"))

                    If IsDBNull(dr("porcomi")) Then
                        porcencomi = 0
                    Else
                        porcencomi = dr("porcomi")
                    End If
                    ' activo keeps the raw legacy flag; grabarMigracion maps "S" to 1 and anything
                    ' else to 0.
                    activo = dr("activo")

                    If IsDBNull(dr("medida")) Then
                        numtalle = "999"
                    Else
                        numtalle = AllTrim(dr("medida"))
                    End If

                    If IsDBNull(dr("FECULC")) Then
                        fechaultimacompra = ""
                    Else
                        fechaultimacompra = dr("FECULC")
                    End If

                    If IsDBNull(dr("faccam")) Then
                        faccam = 0
                    Else
                        faccam = dr("faccam")
                    End If
                    faccamtxt = Str(faccam)

                    ' Values are staged by position, from Campo1 for the code to Campo29 for the
                    ' last purchase date. The read-back loop below must use the same numbering, so
                    ' any new field needs a matching column in DsBalance.xsd.
                    row_ = ds.Tables("Detalle").NewRow
                    row_("Campo1") = codigo : row_("Campo2") = descripcion : row_("Campo3") = codigooriginal
                    row_("Campo4") = numunidad : row_("Campo5") = numlinea : row_("Campo6") = numrubro
                    row_("Campo7") = numproced : row_("Campo8") = nummonori : row_("Campo9") = cosoritxt
                    row_("Campo10") = ultcostxt : row_("Campo11") = costpptxt : row_("Campo12") = cosanttxt
                    row_("Campo13") = nummonpre : row_("Campo14") = premayotxt : row_("Campo15") = premayo1txt
                    row_("Campo16") = predetatxt : row_("Campo17") = numporiva : row_("Campo18") = stockmintxt
                    row_("Campo19") = stockmaxtxt : row_("Campo20") = pordes : row_("Campo21") = fecing
                    row_("Campo22") = ordpre : row_("Campo23") = numestado : row_("Campo24") = porcencomi
                    row_("Campo25") = activo : row_("Campo26") = numtalle : row_("Campo27") = numproveedor
                    row_("Campo28") = faccamtxt
                    row_("Campo29") = fechaultimacompra

                    ds.Tables("Detalle").Rows.Add(row_)

                End While

            Finally
                dr.Close()
            End Try
        Finally
            conn.Close()
        End Try

        'fin DS
        ' Suppliers and lookups must exist before the products, because grabarMigracion resolves
        ' their codes by number.
        generarTablas()

        Dim item As Long
        codproducto = 0
        strCommand = ""
        For item = 0 To ds.Tables("Detalle").Rows.Count - 1
            ' problema is cleared for each row, so a True value after the call can only come from
            ' that row.
            problema = False

            ' The read-back mirrors the staging order. Implicit conversions turn Campo22 back into
            ' the Long ordpre and the other columns back into strings.
            codigo = ds.Tables("Detalle").Rows(item)("Campo1")
            descripcion = ds.Tables("Detalle").Rows(item)("Campo2")
            codigooriginal = ds.Tables("Detalle").Rows(item)("Campo3")
            numunidad = ds.Tables("Detalle").Rows(item)("Campo4")
            numlinea = ds.Tables("Detalle").Rows(item)("Campo5")
            numrubro = ds.Tables("Detalle").Rows(item)("Campo6")
            numproced = ds.Tables("Detalle").Rows(item)("Campo7")
            nummonori = ds.Tables("Detalle").Rows(item)("Campo8")
            cosoritxt = ds.Tables("Detalle").Rows(item)("Campo9")
            ultcostxt = ds.Tables("Detalle").Rows(item)("Campo10")
            costpptxt = ds.Tables("Detalle").Rows(item)("Campo11")
            cosanttxt = ds.Tables("Detalle").Rows(item)("Campo12")
            nummonpre = ds.Tables("Detalle").Rows(item)("Campo13")
            premayotxt = ds.Tables("Detalle").Rows(item)("Campo14")
            premayo1txt = ds.Tables("Detalle").Rows(item)("Campo15")
            predetatxt = ds.Tables("Detalle").Rows(item)("Campo16")
            numporiva = ds.Tables("Detalle").Rows(item)("Campo17")

            stockmintxt = ds.Tables("Detalle").Rows(item)("Campo18")
            stockmaxtxt = ds.Tables("Detalle").Rows(item)("Campo19")
            pordes = ds.Tables("Detalle").Rows(item)("Campo20")
            fecing = ds.Tables("Detalle").Rows(item)("Campo21")
            ordpre = ds.Tables("Detalle").Rows(item)("Campo22")
            numestado = ds.Tables("Detalle").Rows(item)("Campo23")
            porcencomi = ds.Tables("Detalle").Rows(item)("Campo24")
            activo = ds.Tables("Detalle").Rows(item)("Campo25")
            numtalle = ds.Tables("Detalle").Rows(item)("Campo26")
            numproveedor = ds.Tables("Detalle").Rows(item)("Campo27")
            faccamtxt = ds.Tables("Detalle").Rows(item)("Campo28")
            fechaultimacompra = ds.Tables("Detalle").Rows(item)("Campo29")

            ' pordes is passed twice, filling both the percentage parameter and the
            ' discount-number parameter.
            grabarMigracion(codigo, descripcion, _
            codigooriginal, numunidad, numlinea, _
            numrubro, numproced, nummonori, cosoritxt, ultcostxt, costpptxt, _
            cosanttxt, nummonpre, premayotxt, premayo1txt, predetatxt, numporiva, stockmintxt, _
            stockmaxtxt, fecing, ordpre, numestado, porcencomi, activo, numtalle, pordes, pordes, numproveedor, detsucursal, faccamtxt, fechaultimacompra)
            ' The first failing product ends the run. Earlier products were committed in their own
            ' transactions and stay stored.
            If problema = True Then
                Exit Sub
            End If
        Next


    End Sub

    'CON ESTO TENGO QUE GENERAR A LAS TABLAS CONTRAPARTE DE LAS TABLAS DEL SISTEMA ANTIGUO
    'CON RESPECTO AL SISTEMA ANTIGUOS DEL CON NUEVO3

    Public Sub generarTablas()
        ' Syncs suppliers and code lists from the dBase files over one SQL connection with no
        ' transaction. Each row is inserted with the current maximum code plus one, or updated
        ' under its existing code. Each source query has its own Try, so an exception in one group
        ' silently ends that group and the next group still runs. It also ensures fixed rows:
        ' family "1", size and color "999", price priority "1" and customer types "1" and "2",
        ' whose codes stay in fields for grabarMigracion.
        Dim odr As System.Data.Odbc.OdbcDataReader

        Dim abd As New BD.ABD
        Dim conexion As New System.Data.SqlClient.SqlConnection
        conexion = abd.Abrir
        ' cmd is pointed at this method's connection. Its initial text is whatever sql holds, and
        ' each statement below sets the real text before executing.
        cmd = New SqlClient.SqlCommand(sql, conexion)
        items = 0
        dirpaht = Dirtemporal
        sConnString = "Driver={Microsoft dBase Driver (*.dbf)};DBQ=" & dirpaht
        ' oODBCConnection is a field and stays open after this method until Button1_Click closes
        ' it.
        oODBCConnection = New System.Data.Odbc.OdbcConnection(sConnString)
        oODBCConnection.Open()

        'PROVEEDORES
        sql = "SELECT ST.CODPROV, ST.NOMPROV, ST.RUC, ST.DIREC, ST.TELEF, ST.FAX, " & _
                "ST.NOMPROP, ST.PAIS, ST.CORREO, ST.DIRINT " & _
                "FROM STA0140 ST "
        Try

            ocmd = New System.Data.Odbc.OdbcCommand(sql, oODBCConnection)
            odr = ocmd.ExecuteReader
            Try
                Do While odr.Read() = True
                    ' Null supplier text fields default to empty. Apostrophes in name, address and
                    ' owner are replaced by Chr(180), like the product description.
                    numproveedor = AllTrim(odr("CODPROV"))
                    If IsDBNull(odr("NOMPROV")) Then
                        desproveedor = ""
                    Else
                        desproveedor = odr("NOMPROV")
                    End If

                    desproveedor = Funcion.Cadenas.Reemplazar(desproveedor, "'", Chr(180))
                    If IsDBNull(odr("RUC")) Then
                        ruc = ""
                    Else
                        ruc = odr("RUC")
                    End If
                    If IsDBNull(odr("DIREC")) Then
                        direc = ""
                    Else
                        direc = odr("DIREC")
                    End If
                    direc = Funcion.Cadenas.Reemplazar(direc, "'", Chr(180))
                    If IsDBNull(odr("TELEF")) Then
                        telef = ""
                    Else
                        telef = odr("TELEF")

                    End If
                    If IsDBNull(odr("FAX")) Then
                        fax = ""
                    Else
                        fax = odr("FAX")

                    End If
                    If IsDBNull(odr("NOMPROP")) Then
                        nomprop = ""
                    Else
                        nomprop = odr("NOMPROP")

                    End If
                    nomprop = Funcion.Cadenas.Reemplazar(nomprop, "'", Chr(180))
                    Pais = odr("PAIS")

                    If IsDBNull(odr("CORREO")) Then
                        correo = ""
                    Else
                        correo = odr("CORREO")

                    End If
                    If IsDBNull(odr("DIRINT")) Then
                        dirint = ""
                    Else
                        dirint = odr("DIRINT")

                    End If
                    ' Suppliers are matched by NUMPROVEEDOR. New ones get zone code 1 and an empty
                    ' NOMBRE; the legacy name goes to APELLIDO and the internet address to WEB.
                    existeprove = sentFuncion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", numproveedor, EmpCodigo, True)
                    If existeprove = 0 Then
                        codproveedor = sentFuncion.Maximo("CODPROVEEDOR", "PROVEEDOR") + 1
                        sql = ""
                        sql = "INSERT INTO PROVEEDOR (CODPROVEEDOR, CodUsuario, CodEmpresa, NUMPROVEEDOR, APELLIDO, NOMBRE, RUC, DIRECCION, TELEFONO, FAX, EMAIL, WEB, CODZONA, FecGra) VALUES ( " & codproveedor & ", " & UsuCodigo & ", " & EmpCodigo & ", @numproveedor, @desproveedor, '', @ruc, @direc, @telef, @fax, @correo, @dirint, 1, GETDATE())"
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@numproveedor", numproveedor)
                        cmd.Parameters.AddWithValue("@desproveedor", desproveedor)
                        cmd.Parameters.AddWithValue("@ruc", ruc)
                        cmd.Parameters.AddWithValue("@direc", direc)
                        cmd.Parameters.AddWithValue("@telef", telef)
                        cmd.Parameters.AddWithValue("@fax", fax)
                        cmd.Parameters.AddWithValue("@correo", correo)
                        cmd.Parameters.AddWithValue("@dirint", dirint)
                        cmd.ExecuteNonQuery()
                    Else
                        codproveedor = existeprove
                        sql = ""
                        ' The update also rewrites NUMPROVEEDOR with the same value it was found
                        ' by, and refreshes every contact field from the legacy row.
                        sql = "UPDATE PROVEEDOR SET NUMPROVEEDOR = @numproveedor, APELLIDO = @desproveedor" & _
                        ", RUC = @ruc, DIRECCION = @direc" & _
                         ", TELEFONO = @telef, FAX = @fax" & _
                         ", EMAIL = @correo, WEB = @dirint, CODUSUARIO = " & UsuCodigo & _
                        ", FECGRA = GETDATE () WHERE CODPROVEEDOR = " & codproveedor & " and CodEmpresa = " & EmpCodigo & " "
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@numproveedor", numproveedor)
                        cmd.Parameters.AddWithValue("@desproveedor", desproveedor)
                        cmd.Parameters.AddWithValue("@ruc", ruc)
                        cmd.Parameters.AddWithValue("@direc", direc)
                        cmd.Parameters.AddWithValue("@telef", telef)
                        cmd.Parameters.AddWithValue("@fax", fax)
                        cmd.Parameters.AddWithValue("@correo", correo)
                        cmd.Parameters.AddWithValue("@dirint", dirint)
                        cmd.ExecuteNonQuery()

                    End If


                Loop
            Catch ex As Exception
            Finally
            End Try

        Catch ex As Exception
        End Try
        odr.Close()


        ' STA0130 holds several code lists told apart by CODGRU. Each block below reads one group
        ' and skips rows whose CODIND is three blanks. Group 8 feeds TIPOCOMPROBANTE.
        sql = "SELECT ST.CODIND, ST.DESCRI FROM STA0130 ST WHERE ST.CODGRU = 8 AND ST.CODIND <> '   ' "
        Try

            ocmd = New System.Data.Odbc.OdbcCommand(sql, oODBCConnection)
            odr = ocmd.ExecuteReader
            Try
                Do While odr.Read() = True
                    numcompro = AllTrim(odr("codind"))
                    descompro = odr("descri")
                    simbolo = ""
                    ' Same pattern as every group. A zero from Validar_Tabla means insert with
                    ' maximum plus one, so a maximum CODCOMPROBANTE of 6 gives 7. Otherwise the
                    ' description, user and timestamp of the found code are updated.
                    existecompro = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numcompro, EmpCodigo, True)
                    If existecompro = 0 Then
                        codcompro = sentFuncion.Maximo("CODCOMPROBANTE", "TIPOCOMPROBANTE") + 1
                        sql = ""
                        sql = "INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, CodUsuario, CodEmpresa, NUMTIPOCOMPRO, DESCOMPROBANTE, FecGra) VALUES ( " & codcompro & ", " & UsuCodigo & ", " & EmpCodigo & ", @num, @des, GETDATE())"
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@num", numcompro)
                        cmd.Parameters.AddWithValue("@des", descompro)
                        cmd.ExecuteNonQuery()
                    Else
                        codcompro = existecompro
                        sql = ""
                        sql = "UPDATE TIPOCOMPROBANTE SET DESCOMPROBANTE = @des, CODUSUARIO = " & UsuCodigo & ", " & _
                            "FECGRA = GETDATE () WHERE CODCOMPROBANTE = " & codcompro & " and CodEmpresa = " & EmpCodigo & " "
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@des", descompro)
                        cmd.ExecuteNonQuery()
                    End If
                Loop
            Catch ex As Exception
            Finally
            End Try

        Catch ex As Exception
        End Try
        odr.Close()

        'SUCURSAL 
        sql = "SELECT ST.CODIND, ST.DESCRI FROM STA0130 ST WHERE ST.CODGRU = 7 AND ST.CODIND <> '   ' "
        ' Group 7 feeds SUCURSAL. These are the branch numbers that grabarMigracion resolves for
        ' STA0020 stock rows, including CEN, which receives the ZZZ stock.
        Try

            ocmd = New System.Data.Odbc.OdbcCommand(sql, oODBCConnection)
            odr = ocmd.ExecuteReader
            Try
                Do While odr.Read() = True
                    numsucursal = AllTrim(odr("codind"))
                    dessucursal = odr("descri")
                    existesucursal = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", numsucursal, EmpCodigo, True)
                    If existesucursal = 0 Then
                        codsucursal = sentFuncion.Maximo("CODSUCURSAL", "SUCURSAL") + 1
                        sql = ""
                        sql = "INSERT INTO SUCURSAL (CODSUCURSAL, CodUsuario, CodEmpresa, NUMSUCURSAL, DESSUCURSAL, FecGra) VALUES ( " & codsucursal & ", " & UsuCodigo & ", " & EmpCodigo & ", @num, @des, GETDATE())"
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@num", numsucursal)
                        cmd.Parameters.AddWithValue("@des", dessucursal)
                        cmd.ExecuteNonQuery()

                    Else
                        codsucursal = existesucursal
                        sql = ""
                        sql = "UPDATE SUCURSAL SET DESSUCURSAL = @des, CODUSUARIO = " & UsuCodigo & ", " & _
                            "FECGRA = GETDATE () WHERE CODSUCURSAL = " & codsucursal & " and CodEmpresa = " & EmpCodigo & " "
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@des", dessucursal)
                        cmd.ExecuteNonQuery()

                    End If

                Loop
            Catch ex As Exception
            Finally
            End Try

        Catch ex As Exception
        End Try
        odr.Close()

        'FAMILIA 
        numfamilia = "1"
        ' The family is fixed to number "1" with this description. Its code stays in codfamilia1
        ' for every LINEA row below and for every product written by grabarMigracion.
        desfamilia = "SANITARIOS"
        existeFamilia = 0
        existeFamilia = sentFuncion.Validar_Tabla("CODFAMILIA", "FAMILIA", "NUMFAMILIA", numfamilia, EmpCodigo, True)
        If existeFamilia = 0 Then
            ' This new code comes from MaximoMas1 over this connection rather than from Maximo
            ' plus one.
            codfamilia1 = max.MaximoMas1("CODFAMILIA", "FAMILIA", conexion)
            sql = ""
            sql = "INSERT INTO Familia(CodFamilia, CodUsuario, Codempresa, Numfamilia, FecGra, desfamilia) " & _
                  "VALUES (" & codfamilia1 & ", " & UsuCodigo & ", '" & EmpCodigo & "', '" & numfamilia & "', GETDATE(), " & "'" & desfamilia & "')"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        Else
            codfamilia1 = existeFamilia
            sql = ""
            sql = "UPDATE FAMILIA SET DESFAMILIA = '" & desfamilia & "',CODUSUARIO = " & UsuCodigo & ", " & _
                   "FECGRA = GETDATE ()  WHERE CODFAMILIA = " & codfamilia1 & " AND CODEMPRESA = " & EmpCodigo & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        End If
        'TALLE
        numtalle = "999"
        ' Size and color "999" are ensured because GENERARMigracion3 stages "999" for products
        ' with no medida or proced. These tables are keyed by the number text itself, so
        ' Validar_Tabla_cod_string is used and no numeric code is generated.
        destalle = "INDEFINIDO"
        existetalle = sentFuncion.Validar_Tabla_cod_string("NUMTALLE", "TALLE", "NUMTALLE", numtalle, EmpCodigo)
        If existetalle = 0 Then
            sql = ""
            sql = "INSERT INTO TALLE (NUMTALLE, CodUsuario, CodEmpresa, DESTALLE, FecGra) " & _
                  "VALUES ( '" & numtalle & "', " & UsuCodigo & ", " & EmpCodigo & ", '" & destalle & "', " & "GETDATE())"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        Else
            sql = ""
            sql = "UPDATE TALLE SET DESTALLE = '" & destalle & "', CODUSUARIO = " & UsuCodigo & ", " & _
            "FECGRA = GETDATE ()  WHERE NUMTALLE = '" & numtalle & "' and CodEmpresa = " & EmpCodigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        End If
        'Color
        numcolor = "999"
        ' The fixed color row is created or refreshed under number "999"; the group 4 block below
        ' can later update the same row if the legacy list also contains that number.
        descolor = "INDEFINIDO"
        existecolor = sentFuncion.Validar_Tabla_cod_string("NUMCOLOR", "COLOR", "NUMCOLOR", numcolor, EmpCodigo)
        If existecolor = 0 Then
            sql = ""
            sql = "INSERT INTO COLOR (NUMCOLOR, CodUsuario, CodEmpresa, DESCOLOR, FecGra) " & _
                  "VALUES ( '" & numcolor & "', " & UsuCodigo & ", " & EmpCodigo & ", '" & descolor & "', " & "GETDATE())"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        Else
            sql = ""
            sql = "UPDATE COLOR SET DESCOLOR = '" & descolor & "', CODUSUARIO = " & UsuCodigo & ", " & _
            "FECGRA = GETDATE ()  WHERE NUMCOLOR = '" & numcolor & "' and CodEmpresa = " & EmpCodigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        End If
        'abrir tabla
        dirpaht = Dirtemporal
        ' The dBase connection is closed and reopened on the same folder before the remaining
        ' groups are read.
        sConnString = "Driver={Microsoft dBase Driver (*.dbf)};DBQ=" & dirpaht
        oODBCConnection.Close()
        oODBCConnection = New System.Data.Odbc.OdbcConnection(sConnString)
        oODBCConnection.Open()

        'MEDIDA
        sql = "SELECT ST.CODIND, ST.DESCRI FROM STA0130 ST WHERE ST.CODGRU = 1 AND ST.CODIND <> '   ' "
        ' Group 1 feeds UNIDADMEDIDA. grabarMigracion later resolves each product's unimed value
        ' against it.
        Try

            ocmd = New System.Data.Odbc.OdbcCommand(sql, oODBCConnection)
            odr = ocmd.ExecuteReader
            Try
                Do While odr.Read() = True
                    numMedida = AllTrim(odr("codind"))
                    desMedida = odr("descri")
                    existeMedida = sentFuncion.Validar_Tabla("CODMEDIDA", "UNIDADMEDIDA", "NUMMEDIDA", numMedida, EmpCodigo, True)
                    If existeMedida = 0 Then
                        codMedida = sentFuncion.Maximo("CODMEDIDA", "UNIDADMEDIDA") + 1
                        sql = ""
                        sql = "INSERT INTO UNIDADMEDIDA (CODMEDIDA, CodUsuario, CodEmpresa, NUMMEDIDA, DESMEDIDA, FecGra) VALUES ( " & codMedida & ", " & UsuCodigo & ", " & EmpCodigo & ", @num, @des, GETDATE())"
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@num", numMedida)
                        cmd.Parameters.AddWithValue("@des", desMedida)
                        cmd.ExecuteNonQuery()
                    Else
                        codMedida = existeMedida
                        sql = ""
                        sql = "UPDATE UNIDADMEDIDA SET DESMEDIDA = @des, CODUSUARIO = " & UsuCodigo & ", " & _
                            "FECGRA = GETDATE () WHERE CODMEDIDA = " & codMedida & " and CodEmpresa = " & EmpCodigo & " "
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@des", desMedida)
                        cmd.ExecuteNonQuery()
                    End If

                Loop
            Catch ex As Exception
            Finally
            End Try

        Catch ex As Exception
        End Try
        odr.Close()

        'Linea 
        sql = "SELECT ST.CODIND, ST.DESCRI FROM STA0130 ST WHERE ST.CODGRU = 2 AND ST.CODIND <> '   ' "
        ' Group 2 feeds LINEA, and every line, new or updated, is attached to family codfamilia1.
        ' After the loop, codlinea holds the code of the last line read, and the RUBRO block
        ' depends on that.
        Try

            ocmd = New System.Data.Odbc.OdbcCommand(sql, oODBCConnection)
            odr = ocmd.ExecuteReader
            Try
                Do While odr.Read() = True
                    numlinea = AllTrim(odr("codind"))
                    deslinea = odr("descri")
                    existeLinea = sentFuncion.Validar_Tabla("CODLINEA", "LINEA", "NUMLINEA", numlinea, EmpCodigo, True)
                    If existeLinea = 0 Then
                        codlinea = sentFuncion.Maximo("CODLINEA", "LINEA") + 1
                        sql = ""
                        sql = "INSERT INTO linea (CODlinea, CODfamilia, CodUsuario, CodEmpresa, Numlinea, Deslinea, FecGra) VALUES ( " & codlinea & ", " & codfamilia1 & ", " & UsuCodigo & ", " & EmpCodigo & ", @num, @des, GETDATE())"
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@num", numlinea)
                        cmd.Parameters.AddWithValue("@des", deslinea)
                        cmd.ExecuteNonQuery()
                    Else
                        codlinea = existeLinea
                        sql = ""
                        sql = "UPDATE linea SET Deslinea = @des, codfamilia = " & codfamilia1 & ", CODUSUARIO = " & UsuCodigo & ", " & _
                            "FECGRA = GETDATE () WHERE CODLINEA = " & codlinea & " and CodEmpresa = " & EmpCodigo & " "
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@des", deslinea)
                        cmd.ExecuteNonQuery()
                    End If
                Loop
            Catch ex As Exception
            Finally
            End Try

        Catch ex As Exception
        End Try
        odr.Close()

        'Rubro
        sql = "SELECT ST.CODIND, ST.DESCRI FROM STA0130 ST WHERE ST.CODGRU = 3 AND ST.CODIND <> '   ' "
        Try

            ocmd = New System.Data.Odbc.OdbcCommand(sql, oODBCConnection)
            odr = ocmd.ExecuteReader
            Try
                Do While odr.Read() = True
                    numrubro = AllTrim(odr("codind"))
                    desrubro = odr("descri")
                    existeRubro = sentFuncion.Validar_Tabla("CODRUBRO", "RUBRO", "NUMRUBRO", numrubro, EmpCodigo, True)
                    If existeRubro = 0 Then
                        codrubro = sentFuncion.Maximo("CODRUBRO", "RUBRO") + 1
                        sql = ""
                        sql = "INSERT INTO RUBRO (CODrubro, CODlinea, CodUsuario, CodEmpresa, Numrubro, Desrubro, FecGra) VALUES ( " & codrubro & ", " & codlinea & ", " & UsuCodigo & ", " & EmpCodigo & ", @num, @des, GETDATE())"
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@num", numrubro)
                        cmd.Parameters.AddWithValue("@des", desrubro)
                        cmd.ExecuteNonQuery()
                    Else
                        codrubro = existeRubro
                        sql = ""
                        sql = "UPDATE RUBRO SET DESRUBRO = @des, CODLINEA = " & codlinea & ", CODUSUARIO = " & UsuCodigo & ", " & _
                            "FECGRA = GETDATE()  WHERE CODRUBRO = " & codrubro & " and CODEMPRESA = " & EmpCodigo & " "
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@des", desrubro)
                        cmd.ExecuteNonQuery()
                    End If
                Loop
            Catch ex As Exception
            Finally
            End Try

        Catch ex As Exception
        End Try
        odr.Close()

        'COLOR
        sql = "SELECT ST.CODIND, ST.DESCRI FROM STA0130 ST WHERE ST.CODGRU = 4 AND ST.CODIND <> '   ' "
        ' Group 4 feeds COLOR keyed by the number text, so a legacy number equal to one already
        ' present updates that row instead of adding one.
        Try

            ocmd = New System.Data.Odbc.OdbcCommand(sql, oODBCConnection)
            odr = ocmd.ExecuteReader
            Try
                Do While odr.Read() = True
                    numcolor = AllTrim(odr("codind"))
                    descolor = odr("descri")
                    existecolor = sentFuncion.Validar_Tabla_cod_string("NUMCOLOR", "COLOR", "NUMCOLOR", numcolor, EmpCodigo)
                    If existecolor = 0 Then
                        sql = ""
                        sql = "INSERT INTO COLOR (NUMCOLOR, CodUsuario, CodEmpresa, DESCOLOR, FecGra) VALUES ( @num, " & UsuCodigo & ", " & EmpCodigo & ", @des, " & "GETDATE())"
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@num", numcolor)
                        cmd.Parameters.AddWithValue("@des", descolor)
                        cmd.ExecuteNonQuery()
                    Else
                        sql = ""
                        sql = "UPDATE COLOR SET DESCOLOR = @des, CODUSUARIO = " & UsuCodigo & ", " & _
 "FECGRA = GETDATE ()  WHERE NUMCOLOR = @num and CodEmpresa = " & EmpCodigo & " "
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@num", numcolor)
                        cmd.Parameters.AddWithValue("@des", descolor)
                        cmd.ExecuteNonQuery()
                    End If

                Loop
            Catch ex As Exception
            Finally
            End Try

        Catch ex As Exception
        End Try
        odr.Close()

        'MONEDA
        sql = "SELECT ST.CODIND, ST.DESCRI FROM STA0130 ST WHERE ST.CODGRU = 10 AND ST.CODIND <> '   ' "
        ' Group 10 feeds MONEDA with an empty symbol and zero decimals. New rows get PRIORIDAD 0,
        ' while updated rows get PRIORIDAD 1.
        Try

            ocmd = New System.Data.Odbc.OdbcCommand(sql, oODBCConnection)
            odr = ocmd.ExecuteReader
            Try
                Do While odr.Read() = True
                    nummoneda = AllTrim(odr("codind"))
                    desmoneda = odr("descri")
                    simbolo = ""
                    existemoneda = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", nummoneda, EmpCodigo, True)
                    If existemoneda = 0 Then
                        codmoneda1 = sentFuncion.Maximo("CODMONEDA", "MONEDA") + 1
                        sql = ""
                        sql = "INSERT INTO MONEDA (CODMONEDA, CodUsuario, CodEmpresa, NUMMONEDA, DESMONEDA, SIMBOLO, PRIORIDAD, DECIMALES, FecGra) VALUES ( " & codmoneda1 & ", " & UsuCodigo & ", " & EmpCodigo & ", @num, @des, '" & simbolo & "', 0, 0, GETDATE())"
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@num", nummoneda)
                        cmd.Parameters.AddWithValue("@des", desmoneda)
                        cmd.ExecuteNonQuery()
                    Else
                        codmoneda1 = existemoneda
                        sql = ""
                        sql = "UPDATE MONEDA SET DESMONEDA = @des, CODUSUARIO = " & UsuCodigo & ", " & _
                            "SIMBOLO = '" & simbolo & "', PRIORIDAD = 1, DECIMALES = 0, FECGRA = GETDATE () WHERE CODMONEDA = " & codmoneda1 & " and CodEmpresa = " & EmpCodigo & " "

                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@des", desmoneda)
                        cmd.ExecuteNonQuery()
                    End If


                Loop
            Catch ex As Exception
            Finally
            End Try

        Catch ex As Exception
        End Try
        odr.Close()


        'IVA
        sql = "SELECT ST.CODIND, ST.DESCRI FROM STA0130 ST WHERE ST.CODGRU = 5 AND ST.CODIND <> '   ' "
        ' Group 5 feeds IVA. The description text goes into both DESIVA and PORCENTAJEIVA, and
        ' coefficient and priority are set to 0.
        Try

            ocmd = New System.Data.Odbc.OdbcCommand(sql, oODBCConnection)
            odr = ocmd.ExecuteReader
            Try
                Do While odr.Read() = True
                    numiva = AllTrim(odr("codind"))
                    desiva = odr("descri")
                    existeiva = sentFuncion.Validar_Tabla("CODIVA", "IVA", "NUMIVA", numiva, EmpCodigo, True)
                    If existeiva = 0 Then
                        codIVA1 = sentFuncion.Maximo("CODIVA", "IVA") + 1
                        sql = ""
                        sql = "INSERT INTO IVA (CODIVA, CodUsuario, CodEmpresa, NUMIVA, DESIVA, PORCENTAJEIVA, COHEFICIENTE, PRIORIDAD, FECGRA) VALUES ( " & codIVA1 & ", " & UsuCodigo & ", " & EmpCodigo & ", @num, @des, @des, 0, 0, GETDATE())"
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@num", numiva)
                        cmd.Parameters.AddWithValue("@des", desiva)
                        cmd.ExecuteNonQuery()
                    Else
                        codIVA1 = existeiva
                        sql = ""
                        sql = "UPDATE IVA SET DESIVA = @des, CODUSUARIO = " & UsuCodigo & ", " & _
                            "FECGRA = GETDATE (), PORCENTAJEIVA=@des, COHEFICIENTE =0, PRIORIDAD = 0 WHERE CODIVA = " & codIVA1 & " and CodEmpresa = " & EmpCodigo & " "

                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@des", desiva)
                        cmd.ExecuteNonQuery()
                    End If


                Loop
            Catch ex As Exception
            Finally
            End Try

        Catch ex As Exception
        End Try
        odr.Close()

        'ESTADO
        sql = "SELECT ST.CODIND, ST.DESCRI FROM STA0130 ST WHERE ST.CODGRU = 6 AND ST.CODIND <> '   ' "
        ' Group 6 feeds ESTADOPRODUCTO. grabarMigracion later resolves each product's estado value
        ' against it.
        Try

            ocmd = New System.Data.Odbc.OdbcCommand(sql, oODBCConnection)
            odr = ocmd.ExecuteReader
            Try
                Do While odr.Read() = True
                    numestado = AllTrim(odr("codind"))
                    desestado = odr("descri")
                    existeestado = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "ESTADOPRODUCTO", "NUMESTADOPRODUCTO", numestado, EmpCodigo, True)
                    If existeestado = 0 Then
                        codestadoProducto1 = sentFuncion.Maximo("CODESTADOPRODUCTO", "ESTADOPRODUCTO") + 1
                        sql = ""
                        sql = "INSERT INTO ESTADOPRODUCTO (CODESTADOPRODUCTO, CodUsuario, CodEmpresa, NUMESTADOPRODUCTO, DESESTADOPRODUCTO, FECGRA) VALUES ( " & codestadoProducto1 & ", " & UsuCodigo & ", " & EmpCodigo & ", @num, @des, GETDATE())"
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@num", numestado)
                        cmd.Parameters.AddWithValue("@des", desestado)
                        cmd.ExecuteNonQuery()
                    Else
                        codestadoProducto1 = existeestado
                        sql = ""
                        sql = "UPDATE ESTADOPRODUCTO SET DESESTADOPRODUCTO = @des, CODUSUARIO = " & UsuCodigo & ", " & _
                            "FECGRA = GETDATE () WHERE CODESTADOPRODUCTO = " & codestadoProducto1 & " and CodEmpresa = " & EmpCodigo & " "
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@des", desestado)
                        cmd.ExecuteNonQuery()
                    End If

                Loop
            Catch ex As Exception
            Finally
            End Try

        Catch ex As Exception
        End Try
        odr.Close()

        'TALLE
        sql = "SELECT ST.CODIND, ST.DESCRI FROM STA0130 ST WHERE ST.CODGRU = 33 AND ST.CODIND <> '   ' "
        ' Group 33 feeds TALLE keyed by the number text. Products with no medida use the "999" row
        ' ensured above.
        Try

            ocmd = New System.Data.Odbc.OdbcCommand(sql, oODBCConnection)
            odr = ocmd.ExecuteReader
            Try
                Do While odr.Read() = True
                    numtalle = AllTrim(odr("codind"))
                    destalle = odr("descri")
                    existetalle = sentFuncion.Validar_Tabla_cod_string("NUMTALLE", "TALLE", "NUMTALLE", numtalle, EmpCodigo)
                    If existetalle = 0 Then
                        sql = ""
                        sql = "INSERT INTO TALLE (NUMTALLE, CodUsuario, CodEmpresa, DESTALLE, FecGra) " & _
                            "VALUES ( @num, " & UsuCodigo & ", " & EmpCodigo & ", @des, " & "GETDATE())"
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@num", numtalle)
                        cmd.Parameters.AddWithValue("@des", destalle)
                        cmd.ExecuteNonQuery()
                    Else
                        sql = ""
                        sql = "UPDATE TALLE SET DESTALLE = @des, CODUSUARIO = " & UsuCodigo & ", " & _
                        "FECGRA = GETDATE ()  WHERE NUMTALLE = @num and CodEmpresa = " & EmpCodigo & " "
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@num", numtalle)
                        cmd.Parameters.AddWithValue("@des", destalle)
                        cmd.ExecuteNonQuery()
                    End If
                Loop
            Catch ex As Exception
            Finally
            End Try

        Catch ex As Exception
        End Try
        odr.Close()

        ' Only one price priority is ensured. codprioridad keeps its code, and that code is part
        ' of the key of every PRECIO row that grabarMigracion reads or writes.
        numprioridad = "1"
        desprioridad = "NORMAL"
        existepriori = sentFuncion.Validar_Tabla("CODPRIORIDAD", "PRECIOPRIORIDAD", "NUMPRIORIDAD", numprioridad, EmpCodigo, True)
        If existepriori = 0 Then
            codprioridad = sentFuncion.Maximo("CODPRIORIDAD", "PRECIOPRIORIDAD") + 1
            sql = ""
            sql = "INSERT INTO PRECIOPRIORIDAD (CODPRIORIDAD, CodUsuario, CodEmpresa, NUMPRIORIDAD, DESPRIORIDAD, ORDEN, FecGra) VALUES ( " & codprioridad & ", " & UsuCodigo & ", " & EmpCodigo & ", '" & numprioridad & "', '" & desprioridad & "', 1, GETDATE())"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        Else
            codprioridad = existepriori
            sql = ""
            sql = "UPDATE PRECIOPRIORIDAD SET DESPRIORIDAD = '" & desprioridad & "', CODUSUARIO = " & UsuCodigo & ", " & _
                "FECGRA = GETDATE () WHERE CODPRIORIDAD = " & codprioridad & " and CodEmpresa = " & EmpCodigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

        End If
        ' Customer types "1" and "2" are ensured here. In grabarMigracion, codtipocliente1
        ' receives the premay price and codtipocliente2 receives the predet price.
        numtipocliente = "1"
        destipocliente = "MAYORISTA"
        existetipocliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", numtipocliente, EmpCodigo, True)
        If existetipocliente = 0 Then
            codtipocliente1 = sentFuncion.Maximo("CODTIPOCLIENTE", "TIPOCLIENTE") + 1
            sql = ""
            sql = "INSERT INTO TIPOCLIENTE (CODTIPOCLIENTE, CodUsuario, CodEmpresa, NUMTIPOCLIENTE, DESTIPOCLIENTE, FecGra) VALUES ( " & codtipocliente1 & ", " & UsuCodigo & ", " & EmpCodigo & ", '" & numtipocliente & "', '" & destipocliente & "', GETDATE())"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        Else
            codtipocliente1 = existetipocliente
            sql = ""
            sql = "UPDATE TIPOCLIENTE SET DESTIPOCLIENTE = '" & destipocliente & "', CODUSUARIO = " & UsuCodigo & ", " & _
                "FECGRA = GETDATE () WHERE CODTIPOCLIENTE = " & codtipocliente1 & " and CodEmpresa = " & EmpCodigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        End If

        numtipocliente = "2"
        destipocliente = "DETALLE"
        existetipocliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", numtipocliente, EmpCodigo, True)
        If existetipocliente = 0 Then
            codtipocliente2 = sentFuncion.Maximo("CODTIPOCLIENTE", "TIPOCLIENTE") + 1
            sql = ""
            sql = "INSERT INTO TIPOCLIENTE (CODTIPOCLIENTE, CodUsuario, CodEmpresa, NUMTIPOCLIENTE, DESTIPOCLIENTE, FecGra) VALUES ( " & codtipocliente2 & ", " & UsuCodigo & ", " & EmpCodigo & ", '" & numtipocliente & "', '" & destipocliente & "', GETDATE())"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        Else
            codtipocliente2 = existetipocliente
            sql = ""
            sql = "UPDATE TIPOCLIENTE SET DESTIPOCLIENTE = '" & destipocliente & "', CODUSUARIO = " & UsuCodigo & ", " & _
                "FECGRA = GETDATE () WHERE CODTIPOCLIENTE = " & codtipocliente2 & " and CodEmpresa = " & EmpCodigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        End If

        'VENDEDOR
        sql = "SELECT ST.CODIND, ST.DESCRI FROM STA0130 ST WHERE ST.CODGRU = 13 AND ST.CODIND <> '   ' "
        ' Groups 13, 14, 23 and 15 feed VENDEDOR, COBRADOR, CIUDAD and ZONA with the same
        ' insert-or-update pattern. The product steps in grabarMigracion do not read them.
        Try

            ocmd = New System.Data.Odbc.OdbcCommand(sql, oODBCConnection)
            odr = ocmd.ExecuteReader
            Try
                Do While odr.Read() = True
                    numvendedor = AllTrim(odr("codind"))
                    desvendedor = odr("descri")
                    existevendedor = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", numvendedor, EmpCodigo, True)
                    If existevendedor = 0 Then
                        codvendedor = sentFuncion.Maximo("CODVENDEDOR", "VENDEDOR") + 1
                        sql = ""
                        sql = "INSERT INTO VENDEDOR (CODVENDEDOR, CodUsuario, CodEmpresa, NUMVENDEDOR, DESVENDEDOR, FecGra) VALUES ( " & codvendedor & ", " & UsuCodigo & ", " & EmpCodigo & ", @num, @des, GETDATE())"
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@num", numvendedor)
                        cmd.Parameters.AddWithValue("@des", desvendedor)
                        cmd.ExecuteNonQuery()

                    Else
                        codvendedor = existevendedor
                        sql = ""
                        sql = "UPDATE VENDEDOR SET DESVENDEDOR = @des, CODUSUARIO = " & UsuCodigo & ", " & _
                            "FECGRA = GETDATE () WHERE CODVENDEDOR = " & codvendedor & " and CodEmpresa = " & EmpCodigo & " "
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@des", desvendedor)
                        cmd.ExecuteNonQuery()
                    End If

                Loop
            Catch ex As Exception
            Finally
            End Try

        Catch ex As Exception
        End Try
        odr.Close()


        'Cobrador 
        sql = "SELECT ST.CODIND, ST.DESCRI FROM STA0130 ST WHERE ST.CODGRU = 14 AND ST.CODIND <> '   ' "
        Try

            ocmd = New System.Data.Odbc.OdbcCommand(sql, oODBCConnection)
            odr = ocmd.ExecuteReader
            Try
                Do While odr.Read() = True
                    numcobrador = AllTrim(odr("codind"))
                    descobrador = odr("descri")
                    existecobrador = sentFuncion.Validar_Tabla("CODCOBRADOR", "COBRADOR", "NUMCOBRADOR", numcobrador, EmpCodigo, True)
                    If existecobrador = 0 Then
                        codcobrador = sentFuncion.Maximo("CODCOBRADOR", "COBRADOR") + 1
                        sql = ""
                        sql = "INSERT INTO COBRADOR (CODCOBRADOR, CodUsuario, CodEmpresa, NUMCOBRADOR, DESCOBRADOR, FecGra) VALUES ( " & codcobrador & ", " & UsuCodigo & ", " & EmpCodigo & ", @num, @des, GETDATE())"
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@num", numcobrador)
                        cmd.Parameters.AddWithValue("@des", descobrador)
                        cmd.ExecuteNonQuery()

                    Else
                        codcobrador = existecobrador
                        sql = ""
                        sql = "UPDATE COBRADOR SET DESCOBRADOR = @des, CODUSUARIO = " & UsuCodigo & ", " & _
                            "FECGRA = GETDATE () WHERE CODCOBRADOR = " & codcobrador & " and CodEmpresa = " & EmpCodigo & " "
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@des", descobrador)
                        cmd.ExecuteNonQuery()
                    End If

                Loop
            Catch ex As Exception
            Finally
            End Try

        Catch ex As Exception
        End Try
        odr.Close()


        'Ciudad 
        sql = "SELECT ST.CODIND, ST.DESCRI FROM STA0130 ST WHERE ST.CODGRU = 23 AND ST.CODIND <> '   ' "
        Try

            ocmd = New System.Data.Odbc.OdbcCommand(sql, oODBCConnection)
            odr = ocmd.ExecuteReader
            Try
                Do While odr.Read() = True
                    numciudad = AllTrim(odr("codind"))
                    desciudad = odr("descri")
                    existeciudad = sentFuncion.Validar_Tabla("CODCIUDAD", "CIUDAD", "NUMCIUDAD", numciudad, EmpCodigo, True)
                    If existeciudad = 0 Then
                        codciudad = sentFuncion.Maximo("CODCIUDAD", "CIUDAD") + 1
                        sql = ""
                        sql = "INSERT INTO CIUDAD (CODCIUDAD, CodUsuario, CodEmpresa, NUMCIUDAD, DESCIUDAD, FecGra) VALUES ( " & codciudad & ", " & UsuCodigo & ", " & EmpCodigo & ", @num, @des, GETDATE())"
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@num", numciudad)
                        cmd.Parameters.AddWithValue("@des", desciudad)
                        cmd.ExecuteNonQuery()
                    Else
                        codciudad = existeciudad
                        sql = ""
                        sql = "UPDATE CIUDAD SET DESCIUDAD = @des, CODUSUARIO = " & UsuCodigo & ", " & _
                            "FECGRA = GETDATE () WHERE CODCIUDAD = " & codciudad & " and CodEmpresa = " & EmpCodigo & " "
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@des", desciudad)
                        cmd.ExecuteNonQuery()
                    End If
                Loop
            Catch ex As Exception
            Finally
            End Try

        Catch ex As Exception
        End Try
        odr.Close()

        'ZONA
        sql = "SELECT ST.CODIND, ST.DESCRI FROM STA0130 ST WHERE ST.CODGRU = 15 AND ST.CODIND <> '   ' "
        Try

            ocmd = New System.Data.Odbc.OdbcCommand(sql, oODBCConnection)
            odr = ocmd.ExecuteReader
            Try
                Do While odr.Read() = True
                    numzona = AllTrim(odr("codind"))
                    deszona = odr("descri")
                    existezona = sentFuncion.Validar_Tabla("CODZONA", "ZONA", "NUMZONA", numzona, EmpCodigo, True)
                    If existezona = 0 Then
                        codzona = sentFuncion.Maximo("CODZONA", "ZONA") + 1
                        sql = ""
                        ' New zones get city code 1 regardless of the cities loaded just above.
                        sql = "INSERT INTO ZONA (CODZONA, CodUsuario, CodEmpresa, CODCIUDAD, NUMZONA, DESZONA, FecGra) VALUES ( " & codzona & ", " & UsuCodigo & ", " & EmpCodigo & ", 1, @num, @des, GETDATE())"
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@num", numzona)
                        cmd.Parameters.AddWithValue("@des", deszona)
                        cmd.ExecuteNonQuery()
                    Else
                        codzona = existezona
                        sql = ""
                        sql = "UPDATE ZONA SET DESZONA = @des, CODUSUARIO = " & UsuCodigo & ", " & _
                            "FECGRA = GETDATE () WHERE CODZONA = " & codzona & " and CodEmpresa = " & EmpCodigo & " "
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@des", deszona)
                        cmd.ExecuteNonQuery()
                    End If
                Loop
            Catch ex As Exception
            Finally
            End Try

        Catch ex As Exception
        End Try
        odr.Close()

        ' Only the SQL connection is closed here; oODBCConnection stays open.
        conexion.Close()

    End Sub


    ''' <summary>
    ''' Sets WinPopup1's title, text and automatic show and hide properties, so the popup displays
    ''' mensaje_desplegar without further calls.
    ''' </summary>
    Public Sub Mensaje2(ByVal mensaje_desplegar As String)
        WinPopup1.WinPopupTitulo = "ElriVo"  'Titulo mensaje
        WinPopup1.WinPopupMensaje = mensaje_desplegar   'Despliegue del mensaje.
        WinPopup1.WinPopupAutoHide = True     'Comportamiento automatico. 
        WinPopup1.WinPopupGosthSpeed = 25            'Velocidad del popup
        WinPopup1.WinPopupAutoShow = True     'Muestra automatica del popup.
        WinPopup1.WinPopupGosth = True
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    ''' <summary>
    ''' Saves the window state and the two color names into ElriVo.xml beside the executable. Only
    ''' existing add entries under configuration/Usuario with keys MigraProductos,
    ''' MigraProductosColor1 and MigraProductosColor2 are updated; none are added. The file with
    ''' that section must exist, or closing throws.
    ''' </summary>
    Private Sub MigraProductos_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' The configuration file is looked for beside the executing assembly, not in the working
        ' directory.
        Dim autofileEXEasm As [Assembly] = [Assembly].GetExecutingAssembly
        Dim ubicacionAPPStr As String = autofileEXEasm.Location
        Dim ubicacionstr As String = ubicacionAPPStr
        ubicacionstr = System.IO.Path.GetDirectoryName(ubicacionAPPStr)

        Dim fi As New System.IO.FileInfo(ubicacionstr & "\ElriVo.xml")
        Dim m_xmld As System.Xml.XmlDocument
        m_xmld = New System.Xml.XmlDocument()
        m_xmld.Load(fi.FullName)

        'Usuario
        Dim nodo As System.Xml.XmlNode
        For Each nodo In m_xmld.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "MigraProductos" Then
                    ' Maximized is stored as "1"; the normal and minimized states both store "0".
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "MigraProductosColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "MigraProductosColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        ' Save rewrites the whole file, keeping every other entry as it was loaded.
        m_xmld.Save(fi.FullName)

    End Sub


    ''' <summary>
    ''' Repaints with the new colors and records both color names, which the Closing handler later
    ''' saves.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Builds the current date as zero-padded day/month/year text. For day 7 of month 3, the result
    ''' starts with "07/03/" followed by the four-digit year.
    ''' </summary>
    Private Function funFecha() As String
        Dim fecha As String
        fecha = Format(Now, "dd")
        fecha = fecha & "/" & Format(Now, "MM")
        fecha = fecha & "/" & Format(Now, "yyyy")
        Return fecha

    End Function

    ''' <summary>
    ''' Repeats the group 7 SUCURSAL sync using the shared cmd and oODBCConnection, so both must
    ''' already be bound to open connections. As a Function with no assignment, it returns Nothing.
    ''' </summary>
    Private Function OTRASTABLAS() As String

        Dim odr As System.Data.Odbc.OdbcDataReader

        'SUCURSAL 
        sql = "SELECT ST.CODIND, ST.DESCRI FROM STA0130 ST WHERE ST.CODGRU = 7 AND ST.CODIND <> '   ' "
        Try

            ocmd = New System.Data.Odbc.OdbcCommand(sql, oODBCConnection)
            odr = ocmd.ExecuteReader
            Try
                Do While odr.Read() = True
                    numsucursal = AllTrim(odr("codind"))
                    dessucursal = odr("descri")
                    existesucursal = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", numsucursal, EmpCodigo, True)
                    If existesucursal = 0 Then
                        codsucursal = sentFuncion.Maximo("CODSUCURSAL", "SUCURSAL") + 1
                        sql = ""
                        sql = "INSERT INTO SUCURSAL (CODSUCURSAL, CodUsuario, CodEmpresa, NUMSUCURSAL, DESSUCURSAL, FecGra) VALUES ( " & codsucursal & ", " & UsuCodigo & ", " & EmpCodigo & ", @num, @des, GETDATE())"
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@num", numsucursal)
                        cmd.Parameters.AddWithValue("@des", dessucursal)
                        cmd.ExecuteNonQuery()

                    Else
                        codsucursal = existesucursal
                        sql = ""
                        sql = "UPDATE SUCURSAL SET DESSUCURSAL = @des, CODUSUARIO = " & UsuCodigo & ", " & _
                            "FECGRA = GETDATE () WHERE CODSUCURSAL = " & codsucursal & " and CodEmpresa = " & EmpCodigo & " "
                        cmd.CommandText = sql
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@des", dessucursal)
                        cmd.ExecuteNonQuery()

                    End If

                Loop
            Catch ex As Exception
            Finally
            End Try

        Catch ex As Exception
        End Try
        odr.Close()

    End Function


    ''' <summary>
    ''' Replaces detsucursal with a new empty table. It has five columns: codigo, sucursal (Long)
    ''' and three stock text columns. It returns Nothing.
    ''' </summary>
    Private Function MakeTableSucursal() As Object

        detsucursal = New DataTable("detsucursal")
        Dim codigo As New DataColumn("codigo", GetType(String))
        Dim sucursal As New DataColumn("sucursal", GetType(Long))
        Dim stkant As New DataColumn("stkant", GetType(String))
        Dim stkanc As New DataColumn("stkanc", GetType(String))
        Dim stkini As New DataColumn("stkini", GetType(String))

        detsucursal.Columns.Add(codigo)
        detsucursal.Columns.Add(sucursal)
        detsucursal.Columns.Add(stkant)
        detsucursal.Columns.Add(stkanc)
        detsucursal.Columns.Add(stkini)

    End Function
End Class
End Namespace
