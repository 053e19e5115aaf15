' Windows form that migrates client records from dBase files, read through the ODBC dBase driver,
' into SQL Server tables for the current company (EmpCodigo) and user (UsuCodigo). The button
' handler runs GENERARMigracion3, which first copies every CLA010 row into the Detalle table of a
' dataset loaded from DsBalance.xsd and closes the ODBC connection, and only then calls
' grabarMigracion once per buffered row. grabarMigracion opens its own SQL connection and
' transaction for each client and inserts or updates one CLIENTES row; on failure it sets the
' shared problema flag, which makes the caller stop at that row. archivoTablas follows the same
' read-then-write pattern for TBA010, feeding the ZONA, VENDEDOR, COBRADOR, TIPOCOMPROBANTE, BANCO
' and ESTADOCHEQUE tables. Most working values live in form-level fields that these methods
' overwrite in turn, and Option Compare Text makes every string = comparison in this file ignore
' case.
Option Compare Text

Imports System.Data.Odbc
Imports System.Data
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.ComponentModel
Imports System.Xml
Imports System.IO

Namespace stock
Partial Public Class MigraClientes
    Inherits System.Windows.Forms.Form
    Private ImagenEncabezado = New PictureBox
    Private btnMaximizar1 = New PictureBox
    Private btnCerrar = New PictureBox
    Private btnMinimizar = New PictureBox
    Private btnMaximizar2 = New PictureBox
    Private PanBtn = New Panel
    Private lblNombre = New Label
    Private PictureBox6 = New PictureBox
    Private Linea1 = New Label
    Private Linea2 = New Label
    Private Linea3 = New Label
    Private color1 As String
    Private color2 As String
    ''' <summary>
    ''' max supplies MaximoMas1 and sentFuncion supplies Validar_Tabla; they are separate instances
    ''' of the same Funcion class.
    ''' </summary>
    Private max As New Funcion.Funcion
    Private sentFuncion As New Funcion.Funcion
    Private cadenas As New Funcion.Cadenas
    Private fecmov As String
    Private vexiste As Integer
    ''' <summary>
    ''' Form-level SQL reader; grabarMigracion uses it for both of its lookups and closes it in a
    ''' Finally after each one.
    ''' </summary>
    Dim dr As SqlDataReader
    Private conectar As New Funcion.Funcion
    ''' <summary>
    ''' Directory of the source dBase files: the ODBC DBQ setting names this directory and each FROM
    ''' clause names a file in it, such as CLA010 or TBA010.
    ''' </summary>
    Dim Dirmovim As String = "D:\sistemas\zenvadex\Clientes"
    ''' <summary>
    ''' Directory used by borrardbf, which empties the EXP table found here.
    ''' </summary>
    Dim Dirtemporal As String = "D:\sistemas\zenvadex\tmp"
    Dim Dirtemporal1 As String = "D:\sistemas\zenvadex\tmp1"
    Dim objFSO, FSO
    Dim archivoClien As String = Dirtemporal & "\MCCLIEN.DBF"
    Dim archivoClien1 As String = Dirtemporal1 & "\MCCLIEN.DBF"
    Dim archivoMigracio As String = Dirtemporal & "\MIGRACIO.DBF"
    Dim archivoMigracio1 As String = Dirtemporal1 & "\MIGRACIO.DBF"
    ''' <summary>
    ''' Command shared across methods; archivoTablas and grabarMigracion each assign a new
    ''' SqlCommand on their own connection before running anything through it.
    ''' </summary>
    Dim cmd As SqlCommand
    Dim strFecha As String
    ''' <summary>
    ''' es-PY culture, with user overrides honoured (the True argument), used only when
    ''' grabarMigracion parses the current time.
    ''' </summary>
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha As Date

    Dim sql As String
    Dim sql2 As String

    Dim ocmd As OdbcCommand
    Dim odr As OdbcDataReader
    Dim odr2 As OdbcDataReader
    Dim oODBCConnection As OdbcConnection
    Dim dirpaht As String
    Dim items As Integer
    Dim codigo As String
    Dim descripcion As String
    Dim sConnString As String
    Dim existezona As Long
    Dim existevendedor As Long
    Dim existecobrador As Long
    Dim existeciudad As Long
    Dim existeComprobante As Long
    Dim existebanco As Long
    Dim existeestadoCheque As Long
    Dim existecargo As Long
    Dim existecontacto As Long
    Dim codzona As Long
    Dim codvendedor As Long
    Dim codcobrador As Long
    Dim codciudad As Long
    Dim codcliente As Long
    Dim codcomprobante As Long
    Dim codbanco As Long
    Dim codestadoCheque As Long
    Dim codDescuento As Long
    Dim codmoneda1 As Long
    Dim codmoneda2 As Long
    Dim codprioridad As Long
    Dim codlocalidad As Long
    Dim codcargo As Long
    Dim codcontacto As Long
    Dim codtipocliente1 As Long
    Dim codtipocliente2 As Long
    Dim familia As Long
    Dim numzona As String
    Dim numvendedor As String
    Dim numcobrador As String
    Dim numciudad As String
    Dim numcomprobante As String
    Dim numbanco As String
    Dim numestadoCheque As String
    Dim numcargo As String
    Dim numcontacto As String
    Dim deszona As String
    Dim desvendedor As String
    Dim descobrador As String
    Dim desciudad As String
    Dim descomprobante As String
    Dim desbanco As String
    Dim desestadoCheque As String
    Dim descargo As String
    Dim descontacto As String
    Dim UNAVEZ As Integer
    Dim codigobarra As String
    Dim Mensaje As String
    Dim fechaingreso As String
    ''' <summary>
    ''' Failure flag: grabarMigracion sets it to True when a client fails, each migration loop
    ''' resets it to False at the start of a row, and both loops leave as soon as it is True.
    ''' </summary>
    Dim problema As Boolean
    Dim codgrupo As Long
    Dim numcodigo As Long
    Dim telefono As String
    Dim montolimite As Decimal
    Dim porcentaje As Decimal
    Dim ruc As String
    Dim diasvencimiento As Integer

    ''' <summary>
    ''' Visits only the direct children of elControl, not controls nested inside panels or group
    ''' boxes, and styles each one by its exact runtime class name, so a class whose name is not
    ''' listed keeps its designer font and colour. Each size is the Principal setting plus a quarter
    ''' point; for example, a TAMANO1 of 8 gives 8.25-point text.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim consultas As New Funcion.Funcion
        Dim LETRACAMPO1 As Single = CDbl(Principal.TAMANO1) + 0.25
        Dim LETRACAMPO2 As Single = CDbl(Principal.TAMANO2) + 0.25
        Dim LETRACAMPO3 As Single = CDbl(Principal.TAMANO3) + 0.25
        Dim LETRACAMPO4 As Single = CDbl(Principal.TAMANO4) + 0.25
        Dim elChild As Control
        For Each elChild In elControl.Controls
            ' Every direct child gets the Escape handler whatever its type; a control nested one
            ' level deeper gets none.
            AddHandler elChild.KeyPress, AddressOf Salir
            ' TxtConta and TxtMoneda are matched by class name just like the standard classes, and
            ' all five share size TAMANO1 and colour CONCOLOR1.
            If elChild.GetType.Name = "TextBox" Or elChild.GetType.Name = "RadioButton" Or elChild.GetType.Name = "TxtConta" Or elChild.GetType.Name = "ComboBox" Or _
                elChild.GetType.Name = "TxtMoneda" Then
                elChild.Font = New Font("Microsoft Sans Serif", LETRACAMPO1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                elChild.ForeColor = Color.FromArgb(consultas.ColorRed(Principal.CONCOLOR1), consultas.ColorGreen(Principal.CONCOLOR1), consultas.ColorBlue(Principal.CONCOLOR1))
            End If
            ' A group box receives size TAMANO2 itself, but its own children are not visited by
            ' this loop.
            If elChild.GetType.Name = "Label" Or elChild.GetType.Name = "GroupBox" Then
                elChild.Font = New Font("Microsoft Sans Serif", LETRACAMPO2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                elChild.ForeColor = Color.FromArgb(consultas.ColorRed(Principal.CONCOLOR2), consultas.ColorGreen(Principal.CONCOLOR2), consultas.ColorBlue(Principal.CONCOLOR2))
            End If
            ' Check boxes use the text-field size TAMANO1 but their own colour, CONCOLOR4.
            If elChild.GetType.Name = "CheckBox" Then
                elChild.Font = New Font("Microsoft Sans Serif", LETRACAMPO1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                elChild.ForeColor = Color.FromArgb(consultas.ColorRed(Principal.CONCOLOR4), consultas.ColorGreen(Principal.CONCOLOR4), consultas.ColorBlue(Principal.CONCOLOR4))
            End If
            ' Buttons use TAMANO3 and CONCOLOR3.
            If elChild.GetType.Name = "Button" Then
                elChild.Font = New Font("Microsoft Sans Serif", LETRACAMPO3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                elChild.ForeColor = Color.FromArgb(consultas.ColorRed(Principal.CONCOLOR3), consultas.ColorGreen(Principal.CONCOLOR3), consultas.ColorBlue(Principal.CONCOLOR3))
            End If
        Next
    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Character code 27 is Escape; every other key passes through, because e.Handled is never
        ' set.
        Dim LetraASC As Short = Asc(e.KeyChar)
        If LetraASC = 27 Then Me.Close()
    End Sub
    Private Sub Texto()
        Label1.Text = "MIGRACION DE DATOS"
    End Sub
    Sub Limpiar()

    End Sub
    ''' <summary>
    ''' End stops the whole application, not only this form.
    ''' </summary>
    Private Sub cmdCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        End
    End Sub

    ''' <summary>
    ''' AsignarEventos runs before Principal.CargarConfiguraciones is called here, so the styling
    ''' uses whatever size and colour values Principal holds at that moment.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Principal.CargarConfiguraciones()
        Me.Text = "Proceso de Exportacion/Importacion"
        conectar.Conectar()
    End Sub
    ''' <summary>
    ''' Runs the client migration and reports the outcome through problema. True means a
    ''' grabarMigracion call failed and the loop stopped at that row, while rows before it stay
    ''' committed. With no client rows the loop never runs, and problema keeps whatever an earlier
    ''' run left in it.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Mensaje = ""
        dirpaht = Dirmovim
        ' GENERARMigracion3 assigns this same connection string again before opening the
        ' connection.
        sConnString = "Driver={Microsoft dBase Driver (*.dbf)};DBQ=" & dirpaht
        Call GENERARMigracion3()
        If problema = True Then
            Mensaje = "PROBLEMAS, NO HA CONCLUIDO EL PROCESO DE MIGRACION DE DATOS !!"
        Else
            Mensaje = "Tercer Ciclo, FINALIZO SATISFACTORIAMENTE LA MIGRACION DE DATOS !!"
        End If
        MessageBox.Show(Mensaje)
    End Sub
    ''' <summary>
    ''' Buffers every TBA010 row (group number, code within the group, description) into Detalle and
    ''' closes the dBase connection. On one SQL connection it then makes sure a "999" / "INDEFINIDO"
    ''' row exists in CARGOCONTACTO, ZONA, COBRADOR and VENDEDOR. Finally it inserts or updates one
    ''' lookup row per buffered TBA010 row, with the group number choosing the table.
    ''' </summary>
    Sub archivoTablas()
        Dim path As String
        Dim Sistema As New Funcion.Sistema
        Dim vdirext As String
        '*-Obtiene el directtorio de la aplicacion excepto si es
        '*-el directorio Debug
        path = Sistema.AppPath(False)
        ' Strips a trailing "bin" and the separator before it, so "...\App\bin" becomes "...\App"
        ' (Length - 4 removes "\bin"). A path shorter than three characters makes Substring throw,
        ' and the empty Finally lets that exception propagate.
        Try
            vdirext = path.Substring(path.Length - 3, 3)
            If vdirext = "bin" Then
                path = path.Substring(0, path.Length - 4)
            End If
        Finally
        End Try
        path = path & "\DsBalance.xsd"
        '*-Crea una instancia de la Clase Dataset
        Dim dsPersona As New DataSet
        dsPersona = New DataSet
        ' The code below expects the loaded dataset to contain a Detalle table with the Numero and
        ' Campo columns it writes to.
        dsPersona.ReadXml(path)
        dirpaht = Dirmovim
        sConnString = "Driver={Microsoft dBase Driver (*.dbf)};DBQ=" & dirpaht
        oODBCConnection = New OdbcConnection(sConnString)
        ' Reads the whole lookup file; CDGGNRC is the group number and decides the target table in
        ' the Select Case below.
        sql = "SELECT T.CDGGNRC, T.CDGNDVDL, T.DSCRPCN FROM TBA010 T "
        oODBCConnection.Open()
        Try
            ocmd = New OdbcCommand(sql, oODBCConnection)

            odr = ocmd.ExecuteReader()
            Try
                items = 0
                While odr.Read()
                    ' codgrupo and numcodigo are Long fields, so each DBF value is converted
                    ' numerically on assignment.
                    codgrupo = odr("CDGGNRC")
                    numcodigo = odr("CDGNDVDL")
                    descripcion = odr("dscrpcn")
                    Dim dr As DataRow = dsPersona.Tables("Detalle").NewRow
                    dr("Numero1") = codgrupo
                    dr("Numero2") = numcodigo
                    dr("Campo3") = descripcion
                    dsPersona.Tables("Detalle").Rows.Add(dr)
                End While
            Finally
                odr.Close()
            End Try
        Finally
        End Try

        oODBCConnection.Close()


        Dim objcmd As New BD.ABD
        Dim objconn As New SqlConnection
        objconn = objcmd.Abrir
        Try
        ' The ODBC query text goes into the command only at construction; CommandText is replaced
        ' before each execution below.
        cmd = New SqlCommand(sql, objconn)
        sql = ""
        '-----------------------------------------------------------------------cargo
        numcargo = "999"
        descargo = "INDEFINIDO"
        existecargo = 0
        existecargo = sentFuncion.Validar_Tabla("CODCARGO", "CARGOCONTACTO", "NUMCARGO", numcargo, EmpCodigo, True)
        If existecargo = 0 Then
            codcargo = max.MaximoMas1("CODCARGO", "CARGOCONTACTO", objconn)
            sql = ""
            sql = "INSERT INTO CARGOCONTACTO(CODCARGO, CODUSUARIO, CODEMPRESA, NUMCARGO, DESCARGO, FECGRA) " & _
            "VALUES( '" & codcargo & "', '" & UsuCodigo & "', '" & EmpCodigo & "', " & _
            "'" & numcargo & "','" & descargo & "', GETDATE())"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        Else
            codcargo = existecargo
            sql = ""
            sql = "UPDATE CARGOCONTACTO SET DESCARGO = '" & descargo & "',CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE ()  WHERE CODCARGO = " & codcargo & " AND CODEMPRESA = " & EmpCodigo & "" & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        End If

        '-----------------------------------------------------------------------zona
        numzona = "999"
        deszona = "INDEFINIDO"
        existezona = 0
        existezona = sentFuncion.Validar_Tabla("CODZONA", "ZONA", "NUMZONA", numzona, EmpCodigo, True)
        If existezona = 0 Then
            codzona = max.MaximoMas1("CODZONA", "ZONA", objconn)
            sql = ""
            ' New ZONA rows always get CODCIUDAD 1.
            sql = "INSERT INTO ZONA(CODZONA, CODUSUARIO, CODEMPRESA, NUMZONA, DESZONA, FECGRA, CODCIUDAD) " & _
            "VALUES( '" & codzona & "', '" & UsuCodigo & "', '" & EmpCodigo & "', " & _
            "'" & numzona & "','" & deszona & "', GETDATE(), 1)"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        Else
            codzona = existezona
            sql = ""
            sql = "UPDATE ZONA SET DESZONA = '" & deszona & "',CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE ()  WHERE CODZONA = " & codzona & " AND CODEMPRESA = " & EmpCodigo & "" & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        End If
        '-----------------------------------------------------------------------cobrador
        numcobrador = "999"
        descobrador = "INDEFINIDO"
        existecobrador = 0
        existecobrador = sentFuncion.Validar_Tabla("CODCOBRADOR", "COBRADOR", "NUMCOBRADOR", numcobrador, EmpCodigo, True)
        If existecobrador = 0 Then
            codcobrador = max.MaximoMas1("CODCOBRADOR", "COBRADOR", objconn)
            sql = ""
            sql = "INSERT INTO COBRADOR(CODCOBRADOR, CODUSUARIO, CODEMPRESA, NUMCOBRADOR, DESCOBRADOR, FECGRA) " & _
            "VALUES( '" & codcobrador & "', '" & UsuCodigo & "', '" & EmpCodigo & "', " & _
            "'" & numcobrador & "','" & descobrador & "', GETDATE())"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        Else
            codcobrador = existecobrador
            sql = ""
            sql = "UPDATE COBRADOR SET DESCOBRADOR = '" & descobrador & "',CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE ()  WHERE CODCOBRADOR = " & codcobrador & " AND CODEMPRESA = " & EmpCodigo & "" & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        End If
        '-------------------------------------------------------------------vendedor
        numvendedor = "999"
        desvendedor = "INDEFINIDO"
        existevendedor = 0
        existevendedor = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", numvendedor, EmpCodigo, True)
        If existevendedor = 0 Then
            codvendedor = max.MaximoMas1("CODVENDEDOR", "VENDEDOR", objconn)
            sql = ""
            sql = "INSERT INTO VENDEDOR(CODVENDEDOR, CODUSUARIO, CODEMPRESA, NUMVENDEDOR, DESVENDEDOR, FECGRA) " & _
            "VALUES( '" & codvendedor & "', '" & UsuCodigo & "', '" & EmpCodigo & "', " & _
            "'" & numvendedor & "','" & desvendedor & "', GETDATE())"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        Else
            codvendedor = existevendedor
            sql = ""
            sql = "UPDATE VENDEDOR SET DESVENDEDOR = '" & desvendedor & "',CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE ()  WHERE CODVENDEDOR = " & codvendedor & " AND CODEMPRESA = " & EmpCodigo & "" & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        End If
        '-------------------------------------------------------------------

        Dim miEntero As Long
        ' Rows are taken from the buffered dataset, so the dBase connection is already closed
        ' during these writes.
        For miEntero = 0 To dsPersona.Tables("Detalle").Rows.Count - 1
            problema = False
            codgrupo = dsPersona.Tables("Detalle").Rows(miEntero).Item("Numero1")
            numcodigo = dsPersona.Tables("Detalle").Rows(miEntero).Item("Numero2")
            descripcion = dsPersona.Tables("Detalle").Rows(miEntero).Item("Campo3")
            ' Group 1 goes to ZONA, 2 to VENDEDOR, 3 to COBRADOR, 4 to TIPOCOMPROBANTE, 5 to BANCO
            ' and 6 to ESTADOCHEQUE; any other group number is read but writes nothing. For
            ' example, the row (2, 15, description) is looked up and stored in VENDEDOR with
            ' NUMVENDEDOR "15".
            Select Case codgrupo
                Case 1
                    ' The Long code becomes the text number used for lookup and insert, so 7
                    ' becomes "7".
                    numzona = numcodigo
                    deszona = descripcion
                    existezona = 0
                    existezona = sentFuncion.Validar_Tabla("CODZONA", "ZONA", "NUMZONA", numzona, EmpCodigo, True)
                    ' The same command is reused for every row, so its parameters must be cleared
                    ' first; otherwise a second zone row would add @deszona a second time and the
                    ' command would carry a duplicate parameter name.
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@deszona", deszona)
                    If existezona = 0 Then
                        codzona = max.MaximoMas1("CODZONA", "ZONA", objconn)
                        sql = ""
                        sql = "INSERT INTO ZONA(CODZONA, CODUSUARIO, CODEMPRESA, NUMZONA, DESZONA, FECGRA, CODCIUDAD) " & _
                        "VALUES( '" & codzona & "', '" & UsuCodigo & "', '" & EmpCodigo & "', " & _
                        "'" & numzona & "', @deszona, GETDATE(), 1)"
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    Else
                        codzona = existezona
                        sql = ""
                        sql = "UPDATE ZONA SET DESZONA = @deszona,CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE ()  WHERE CODZONA = " & codzona & " AND CODEMPRESA = " & EmpCodigo & "" & ""
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If
                Case 2
                    numvendedor = numcodigo
                    desvendedor = descripcion
                    existevendedor = 0
                    existevendedor = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", numvendedor, EmpCodigo, True)
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@desvendedor", desvendedor)
                    If existevendedor = 0 Then
                        codvendedor = max.MaximoMas1("CODVENDEDOR", "VENDEDOR", objconn)
                        sql = ""
                        sql = "INSERT INTO VENDEDOR(CODVENDEDOR, CODUSUARIO, CODEMPRESA, NUMVENDEDOR, DESVENDEDOR, FECGRA) " & _
                        "VALUES( '" & codvendedor & "', '" & UsuCodigo & "', '" & EmpCodigo & "', " & _
                        "'" & numvendedor & "', @desvendedor, GETDATE())"
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    Else
                        codvendedor = existevendedor
                        sql = ""
                        sql = "UPDATE VENDEDOR SET DESVENDEDOR = @desvendedor,CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE ()  WHERE CODVENDEDOR = " & codvendedor & " AND CODEMPRESA = " & EmpCodigo & "" & ""
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If
                Case 3
                    numcobrador = numcodigo
                    descobrador = descripcion
                    existecobrador = 0
                    existecobrador = sentFuncion.Validar_Tabla("CODCOBRADOR", "COBRADOR", "NUMCOBRADOR", numcobrador, EmpCodigo, True)
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@descobrador", descobrador)
                    If existecobrador = 0 Then
                        codcobrador = max.MaximoMas1("CODCOBRADOR", "COBRADOR", objconn)
                        sql = ""
                        sql = "INSERT INTO COBRADOR(CODCOBRADOR, CODUSUARIO, CODEMPRESA, NUMCOBRADOR, DESCOBRADOR, FECGRA) " & _
                        "VALUES( '" & codcobrador & "', '" & UsuCodigo & "', '" & EmpCodigo & "', " & _
                        "'" & numcobrador & "', @descobrador, GETDATE())"
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    Else
                        codcobrador = existecobrador
                        sql = ""
                        sql = "UPDATE COBRADOR SET DESCOBRADOR = @descobrador,CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE ()  WHERE CODCOBRADOR = " & codcobrador & " AND CODEMPRESA = " & EmpCodigo & "" & ""
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If
                Case 4
                    numcomprobante = numcodigo
                    descomprobante = descripcion
                    existeComprobante = 0
                    existeComprobante = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numcomprobante, EmpCodigo, True)
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@descomprobante", descomprobante)
                    If existeComprobante = 0 Then
                        codcomprobante = max.MaximoMas1("CODCOMPROBANTE", "TIPOCOMPROBANTE", objconn)
                        sql = ""
                        ' Unlike the other tables, FECGRA here comes from the form-level strFecha,
                        ' which only grabarMigracion assigns.
                        sql = "INSERT INTO TIPOCOMPROBANTE(CODCOMPROBANTE, CODUSUARIO, CODEMPRESA, NUMTIPOCOMPRO, DESCOMPROBANTE, FECGRA)" & _
                        " VALUES( " & codcomprobante & ", " & UsuCodigo & ", " & EmpCodigo & ", " & _
                        "'" & numcomprobante & "', @descomprobante,'" & strFecha & "')"
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    Else
                        codcomprobante = existeComprobante
                        sql = ""
                        sql = "UPDATE TIPOCOMPROBANTE SET CODUSUARIO = " & UsuCodigo & ", DESCOMPROBANTE = @descomprobante, FECGRA = '" & strFecha & "' WHERE CODCOMPROBANTE ='" & codcomprobante & "'"
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If
                Case 5
                    numbanco = numcodigo
                    desbanco = descripcion
                    existebanco = 0
                    existebanco = sentFuncion.Validar_Tabla("CODBANCO", "BANCO", "NUMBANCO", numbanco, EmpCodigo, True)
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@desbanco", desbanco)
                    If existebanco = 0 Then
                        codbanco = max.MaximoMas1("CODBANCO", "BANCO", objconn)
                        sql = ""
                        sql = "INSERT INTO BANCO(CODBANCO, CODUSUARIO, CODEMPRESA, NUMBANCO, DESBANCO, FECGRA) " & _
                        "VALUES( '" & codbanco & "', '" & UsuCodigo & "', '" & EmpCodigo & "', " & _
                        "'" & numbanco & "', @desbanco, GETDATE())"
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    Else
                        codbanco = existebanco
                        sql = ""
                        sql = "UPDATE BANCO SET DESBANCO = @desbanco,CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE ()  WHERE CODBANCO = " & codbanco & " AND CODEMPRESA = " & EmpCodigo & "" & ""
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If
                Case 6
                    numestadoCheque = numcodigo
                    desestadoCheque = descripcion
                    existeestadoCheque = 0
                    existeestadoCheque = sentFuncion.Validar_Tabla("CODESTADO", "ESTADOCHEQUE", "NUMESTADO", numestadoCheque, EmpCodigo, True)
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@desestado", desestadoCheque)
                    If existeestadoCheque = 0 Then
                        codestadoCheque = max.MaximoMas1("CODESTADO", "ESTADOCHEQUE", objconn)
                        sql = ""
                        sql = "INSERT INTO ESTADOCHEQUE(CODESTADO, CODUSUARIO, CODEMPRESA, NUMESTADO, DESESTADO, FECGRA) " & _
                        "VALUES( '" & codestadoCheque & "', '" & UsuCodigo & "', '" & EmpCodigo & "', " & _
                        "'" & numestadoCheque & "', @desestado, GETDATE())"
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    Else
                        codestadoCheque = existeestadoCheque
                        sql = ""
                        sql = "UPDATE ESTADOCHEQUE SET DESESTADO = @desestado,CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE ()  WHERE CODESTADO = " & codestadoCheque & " AND CODEMPRESA = " & EmpCodigo & "" & ""
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If

            End Select

            ' Exit Sub inside the Try still runs the Finally below, so objconn is closed on an
            ' early exit too.
            If problema = True Then
                Exit Sub
            End If
        Next
        Finally
            objconn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Deletes every row of the EXP table in the temporary dBase directory.
    ''' </summary>
    Public Sub borrardbf()
        Dim dirpaht, sql As String
        Dim ocmd As OdbcCommand
        Dim odr As OdbcDataReader
        Dim oODBCConnection As OdbcConnection

        dirpaht = Dirtemporal
        ' Deleted=Yes and Exclusive=Yes are passed to the dBase driver; Exclusive asks for sole
        ' access to the files while the delete runs.
        Dim sConnString As String = "Driver={Microsoft dBase Driver (*.dbf)};DBQ=" & dirpaht & "; Deleted=Yes; Exclusive=Yes;"
        oODBCConnection = New OdbcConnection(sConnString)

        sql = "DELETE FROM EXP"

        ocmd = New OdbcCommand(sql, oODBCConnection)
        oODBCConnection.Open()
        Try
            ' If the delete fails, the Finally still closes the connection and the exception goes
            ' on to the caller.
            ocmd.ExecuteNonQuery()
        Finally
            oODBCConnection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Buffers every CLA010 client into Detalle, turning each DBNull column into "" or 0 and
    ''' putting Chr(180) in place of each apostrophe in the name, contact, address and city. Only
    ''' after the dBase connection is closed does it send the rows one by one to grabarMigracion.
    ''' The first failing row ends the loop, and the rows after it are not attempted.
    ''' </summary>
    Public Sub GENERARMigracion3()
        Dim path As String
        Dim Sistema As New Funcion.Sistema
        Dim vdirext As String
        '*-Obtiene el directtorio de la aplicacion excepto si es
        '*-el directorio Debug
        path = Sistema.AppPath(False)
        Try
            vdirext = path.Substring(path.Length - 3, 3)
            If vdirext = "bin" Then
                path = path.Substring(0, path.Length - 4)
            End If
        Finally
        End Try
        path = path & "\DsBalance.xsd"
        '*-Crea una instancia de la Clase Dataset
        Dim dsPersona As New DataSet
        dsPersona = New DataSet
        dsPersona.ReadXml(path)
        Dim miEntero As Long
        Dim sql As String
        Dim ocmd As OdbcCommand
        Dim odr As OdbcDataReader
        Dim oODBCConnection As OdbcConnection
        Dim dirpaht As String
        Dim regs As Integer
        ' Se consulta las tablas relativas a esta tabla 

        dirpaht = Dirmovim
        sConnString = "Driver={Microsoft dBase Driver (*.dbf)};DBQ=" & dirpaht
        oODBCConnection = New OdbcConnection(sConnString)

        Dim varcodigo, vardescripcion, vardireccion As String
        ' Several selected columns, such as SLDCTL, CRDTCNT and LTMCMPR, are not copied into the
        ' dataset below.
        sql = "SELECT C.CDGCLNT, C.NMBR, C.CNTCT, C.DRCCN, C.TLFN, C.LCLDD, C.CDGZN, C.VNDDR, C.CBRDR, C.MNTLMT, C.SLDCTL, C.CRDTCNT, C.LTMCMPR, C.LTMPG, C.TPCLNT, C.SLDNTRR, C.LTMXTRCT, C.PRCTJ, C.RUC FROM CLA010 C"
        oODBCConnection.Open()
        Try
            ocmd = New OdbcCommand(sql, oODBCConnection)

            odr = ocmd.ExecuteReader()
            Try

                While odr.Read()
                    varcodigo = odr("CDGCLNT")
                    vardescripcion = odr("NMBR")
                    ' Telephone, RUC and the three code columns keep any apostrophe they contain;
                    ' only the name, contact, address and city are rewritten.
                    vardescripcion = cadenas.Reemplazar(vardescripcion, "'", Chr(180))
                    If IsDBNull(odr("CNTCT")) = True Then
                        descontacto = ""
                    Else
                        descontacto = odr("CNTCT")
                    End If
                    descontacto = cadenas.Reemplazar(descontacto, "'", Chr(180))
                    If IsDBNull(odr("DRCCN")) = True Then
                        vardireccion = ""
                    Else
                        vardireccion = odr("DRCCN")
                    End If
                    vardireccion = cadenas.Reemplazar(vardireccion, "'", Chr(180))
                    If IsDBNull(odr("TLFN")) = True Then
                        telefono = ""
                    Else
                        telefono = odr("TLFN")
                    End If
                    If IsDBNull(odr("LCLDD")) = True Then
                        desciudad = ""
                    Else
                        desciudad = odr("LCLDD")
                    End If
                    desciudad = cadenas.Reemplazar(desciudad, "'", Chr(180))
                    If IsDBNull(odr("CDGZN")) = True Then
                        numzona = ""
                    Else
                        numzona = odr("CDGZN")
                    End If
                    If IsDBNull(odr("VNDDR")) = True Then
                        numvendedor = ""
                    Else
                        numvendedor = odr("VNDDR")
                    End If
                    If IsDBNull(odr("CBRDR")) = True Then
                        numcobrador = ""
                    Else
                        numcobrador = odr("CBRDR")
                    End If
                    ' Numeric columns default to 0 when null and convert to Decimal on assignment.
                    If IsDBNull(odr("MNTLMT")) = True Then
                        montolimite = 0
                    Else
                        montolimite = odr("MNTLMT")
                    End If
                    If IsDBNull(odr("PRCTJ")) = True Then
                        porcentaje = 0
                    Else
                        porcentaje = odr("PRCTJ")
                    End If
                    If IsDBNull(odr("RUC")) = True Then
                        ruc = ""
                    Else
                        ruc = odr("RUC")
                    End If
                    If IsDBNull(odr("CNTCT")) = True Then
                        descontacto = ""
                    Else
                        descontacto = odr("CNTCT")
                    End If
                    descontacto = cadenas.Reemplazar(descontacto, "'", Chr(180))
                    ' The TPCLNT column is what feeds diasvencimiento and, through Numero3, the
                    ' DIASVENCIMIENTO column of CLIENTES.
                    If IsDBNull(odr("TPCLNT")) = True Then
                        diasvencimiento = 0
                    Else
                        diasvencimiento = odr("TPCLNT")
                    End If
                    ' The mapping here must match the read-back in the loop below, field by field:
                    ' Campo1 to Campo10 for the texts and Numero1 to Numero3 for limit, percentage
                    ' and days.
                    Dim dr As DataRow = dsPersona.Tables("Detalle").NewRow
                    dr("Campo1") = varcodigo
                    dr("Campo2") = vardescripcion
                    dr("Campo3") = vardireccion
                    dr("Campo4") = telefono
                    dr("Campo5") = desciudad
                    dr("Campo6") = numzona
                    dr("Campo7") = numvendedor
                    dr("Numero1") = montolimite
                    dr("Numero2") = porcentaje
                    dr("Campo8") = ruc
                    dr("Campo9") = descontacto
                    dr("Campo10") = numcobrador
                    dr("Numero3") = diasvencimiento
                    dsPersona.Tables("Detalle").Rows.Add(dr)
                End While
            Finally
                odr.Close()
            End Try
        Finally
            oODBCConnection.Close()
        End Try
        ' This opens and immediately closes a SQL connection; each client gets its own connection
        ' and command inside grabarMigracion.
        Dim objcmd As New BD.ABD
        Dim objconn As New SqlConnection
        objconn = objcmd.Abrir
        cmd = New SqlCommand(sql, objconn)
        regs = 0
        objconn.Close()
        ' Each grabarMigracion call sets codcliente again before using it, either from the lookup
        ' or from MAX + 1.
        codcliente = 0
        sql = ""
        ' problema is reset for every row, so a True after the call can only come from this row's
        ' grabarMigracion.
        For miEntero = 0 To dsPersona.Tables("Detalle").Rows.Count - 1
            problema = False
            varcodigo = dsPersona.Tables("Detalle").Rows(miEntero).Item("Campo1")
            vardescripcion = dsPersona.Tables("Detalle").Rows(miEntero).Item("Campo2")
            vardireccion = dsPersona.Tables("Detalle").Rows(miEntero).Item("Campo3")
            telefono = dsPersona.Tables("Detalle").Rows(miEntero).Item("Campo4")
            desciudad = dsPersona.Tables("Detalle").Rows(miEntero).Item("Campo5")
            numzona = dsPersona.Tables("Detalle").Rows(miEntero).Item("Campo6")
            numvendedor = dsPersona.Tables("Detalle").Rows(miEntero).Item("Campo7")
            montolimite = dsPersona.Tables("Detalle").Rows(miEntero).Item("Numero1")
            porcentaje = dsPersona.Tables("Detalle").Rows(miEntero).Item("Numero2")
            ruc = dsPersona.Tables("Detalle").Rows(miEntero).Item("Campo8")
            descontacto = dsPersona.Tables("Detalle").Rows(miEntero).Item("Campo9")
            numcobrador = dsPersona.Tables("Detalle").Rows(miEntero).Item("Campo10")
            diasvencimiento = dsPersona.Tables("Detalle").Rows(miEntero).Item("Numero3")
            grabarMigracion(varcodigo, vardescripcion, descontacto, vardireccion, telefono, desciudad, numzona, numvendedor, numcobrador, montolimite, porcentaje, ruc, diasvencimiento)
            If problema = True Then
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Inserts or updates one client, matched by NUMCLIENTE within the company, on a fresh
    ''' connection and a named transaction. The work is committed on success; on any exception it
    ''' shows the message, sets problema and rolls back. The connection is closed in every case.
    ''' </summary>
    Public Sub grabarMigracion(ByVal codigo As String, ByVal _
    descripcion As String, ByVal descontacto As String, ByVal _
    Direccion As String, ByVal telefono As String, ByVal desciudad As String, _
    ByVal numzona As String, ByVal numvendedor As String, ByVal numcobrador As String, ByVal montolimite As Decimal, ByVal porcentaje As Decimal, ByVal ruc As String, ByVal diasvencimiento As Integer)

        Dim sql As String
        Dim objcmd As New BD.ABD
        Dim objconn As New SqlConnection
        objconn = objcmd.Abrir
        cmd = New SqlCommand(sql, objconn)
        Dim sistema As New Funcion.Sistema
        Dim trans As SqlTransaction
        ' The transaction name given here is the one passed to Rollback in the Catch below.
        trans = objconn.BeginTransaction(IsolationLevel.ReadCommitted, "MigracionProductos")
        cmd.Connection = objconn
        cmd.Transaction = trans
        ' Now is converted to text and parsed back with the es-PY culture; CStr then turns it into
        ' the text stored in FECGRA.
        fecha = DateTime.Parse(Now, formato)
        strFecha = CStr(fecha)
        Try

            ' fechaingreso is the day/month/year text produced by funFecha.
            fechaingreso = funFecha()
            '----------------------------------------------------------------------clientes 
            sql = ""
            ' isnull turns a stored null codcliente into 0, which the check below treats as not
            ' found.
            sql = "select isnull(codcliente,0) as existe from CLIENTES where codempresa = " & EmpCodigo & " and NUMCLIENTE = @codigo "
            cmd.CommandText = sql
            ' If() turns Nothing into an empty string, so the parameter always carries a value;
            ' @codigo stays on the command and is reused by the INSERT.
            cmd.Parameters.AddWithValue("@codigo", If(codigo, ""))
            dr = cmd.ExecuteReader
            vexiste = 0
            ' With no matching client, Read returns False and dr("existe") throws; the empty Catch
            ' swallows that, so vexiste stays 0 and the insert path runs.
            Try
                dr.Read()
                If dr("existe") = 0 Then
                    vexiste = 0
                Else
                    vexiste = 1
                    codcliente = dr("existe")
                End If
            Catch
            Finally
                dr.Close()
            End Try
            If vexiste = 0 Then

                sql = ""
                ' MAX runs over the whole CLIENTES table, not only this company's rows. A maximum
                ' of 41 gives code 42, and an empty table gives 0 through isnull, which becomes
                ' code 1.
                sql = "SELECT isnull(MAX(codcliente),0) AS MAXIMO FROM CLIENTES "
                cmd.CommandText = sql
                dr = cmd.ExecuteReader
                vexiste = 0
                Try
                    dr.Read()
                    If dr("MAXIMO") = 0 Then
                        codcliente = 1
                    Else
                        codcliente = dr("MAXIMO") + 1
                    End If
                Catch
                Finally
                    dr.Close()
                End Try

                sql = ""
                '----------------------------------------------------------------
                codzona = sentFuncion.Validar_Tabla("CODZONA", "ZONA", "NUMZONA", numzona, EmpCodigo, True)
                codcobrador = sentFuncion.Validar_Tabla("CODCOBRADOR", "COBRADOR", "NUMCOBRADOR", numcobrador, EmpCodigo, True)
                codvendedor = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", numvendedor, EmpCodigo, True)
                ' The client name goes into APELLIDO, while NOMBRE is an empty string,
                ' CODPLANCUENTA is null and CODTIPOCLIENTE is 1. The amounts use InvariantCulture,
                ' so a limit of 1500.5 is written as 1500.5 with a point even where es-PY would
                ' print a comma.
                sql = "INSERT INTO clientes(CODCLIENTE, NUMCLIENTE, NOMBRE, APELLIDO, CODUSUARIO, CODEMPRESA, " & _
                "CODPLANCUENTA, CODZONA, CODCOBRADOR, CODVENDEDOR, CODTIPOCLIENTE, NUMCEDULA, " & _
                "RUC, DIRECCION, TELEFONO, CELULAR, FAX, EMAIL, WEB, LIMCREDITO, FECHAINGRESO, FECGRA, PORCENTAJE, OBSERVACION, DIASVENCIMIENTO) " & _
                " VALUES ('" & codcliente & "', @codigo, '" & "" & _
                "', @descripcion, '" & UsuCodigo & "','" & EmpCodigo & "', null," & _
               "'" & codzona & "', '" & codcobrador & "','" & codvendedor & "', 1," & _
                "'', @ruc, @direccion, @telefono,'','',  ''," & _
                "''," & montolimite.ToString(System.Globalization.CultureInfo.InvariantCulture) & ",  '" & fechaingreso & "','" & strFecha & " ', " & porcentaje.ToString(System.Globalization.CultureInfo.InvariantCulture) & ", '', " & diasvencimiento & "  )"
                ' These parameters are added after the SQL text is built but before it runs;
                ' @codigo is already present from the lookup.
                cmd.Parameters.AddWithValue("@descripcion", If(descripcion, ""))
                cmd.Parameters.AddWithValue("@ruc", If(ruc, ""))
                cmd.Parameters.AddWithValue("@direccion", If(Direccion, ""))
                cmd.Parameters.AddWithValue("@telefono", If(telefono, ""))
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Else
                sql = ""
                ' An existing client only gets DIASVENCIMIENTO and an empty CONDICIONVENTA; its
                ' name, address, limits and codes are not changed from the dBase row.
                sql = "UPDATE CLIENTES SET DIASVENCIMIENTO = " & diasvencimiento & "," & _
                " CONDICIONVENTA = ''" & _
                " WHERE CODCLIENTE= " & codcliente & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            ' Commit happens only after the single insert or update has succeeded.
            trans.Commit()

        Catch excepcion As Exception
            ' Each failing client shows its own message box before the caller stops. A
            ' SqlException raised by Rollback is swallowed here, while other exception types
            ' propagate after the Finally closes the connection.
            MsgBox(excepcion.Message)
            problema = True
            Try
                trans.Rollback("MigracionProductos")
            Catch ex As SqlException
                If Not trans.Connection Is Nothing Then

                End If
            End Try
        Finally
            objconn.Close()
        End Try
    End Sub
#Region " Funciones del menú de Mensajes - Control winpopup  "
    ''' <summary>
    ''' Sets the popup's title, passes the given text as its message and switches on its auto-show
    ''' and auto-hide options with speed 25.
    ''' </summary>
    Public Sub Mensaje2(ByVal mensaje_desplegar As String)
        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_desplegar
        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupGosth = True

    End Sub
#End Region


    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Saves the window state and gradient colors into ElriVo.xml beside the executing assembly.
    ''' The file and its configuration/Usuario node must already exist, or this throws while
    ''' closing.
    ''' </summary>
    Private Sub MigraClientes_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim myAssembly As Assembly = Assembly.GetExecutingAssembly()
        Dim myAssemblyName As String
        Dim myAssemblyPath As String
        myAssemblyName = myAssembly.Location
        myAssemblyPath = myAssemblyName
        myAssemblyPath = System.IO.Path.GetDirectoryName(myAssemblyName)
        Dim MiInfoAplicacion As New FileInfo(myAssemblyPath + "\ElriVo.xml")
        Dim Lectura As New XmlDocument()
        Lectura.Load(MiInfoAplicacion.FullName)
        ' Only "add" children of configuration/Usuario are examined, and each must carry a key
        ' attribute. The MigraClientes entry stores "1" when the form is maximized and "0" for any
        ' other state.
        For Each XMLnodo2 As XmlNode In Lectura("configuration")("Usuario")
            If XMLnodo2.Name = "add" Then
                If XMLnodo2.Attributes.GetNamedItem("key").Value = "MigraClientes" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        XMLnodo2.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        XMLnodo2.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If color1 IsNot Nothing AndAlso XMLnodo2.Attributes.GetNamedItem("key").Value = "MigraClientesColor1" Then
                    ' color1 and color2 stay Nothing until a ColorChanged event fires, so
                    ' untouched pickers leave the stored color as it is.
                    XMLnodo2.Attributes.GetNamedItem("value").Value = color1
                End If
                If color2 IsNot Nothing AndAlso XMLnodo2.Attributes.GetNamedItem("key").Value = "MigraClientesColor2" Then
                    XMLnodo2.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        Lectura.Save(MiInfoAplicacion.FullName)
    End Sub

    ''' <summary>
    ''' Either picker changing records both colours, so both entries are rewritten at closing even
    ''' if only one picker was touched. Color.Name gives the known colour name, or the ARGB hex text
    ''' for a colour that has no name.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        color1 = Me.TopLeftColor.Color.Name.ToString
        color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Builds zero-padded day and month with a four-digit year, separated by slashes, so day 5 of
    ''' month 3 gives "05/03/" followed by the year. Now is read three times, once for each part.
    ''' </summary>
    Private Function funFecha() As String
        Dim pos As String
        pos = Format(Now, "dd")
        pos = pos & "/" & Format(Now, "MM")
        pos = pos & "/" & Format(Now, "yyyy")
        funFecha = pos
    End Function
End Class
End Namespace
