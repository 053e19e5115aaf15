Imports System.Data.SqlClient

''' <summary>
''' The helpers that the screens call on their own controls: the menu permissions, the code and
''' description boxes, the From/To range checks of the reports and the configured colours. The
''' ones that return text return a message for Mensaje, or "0" when there is nothing to show.
''' </summary>
Partial Public Class Funcion

    Private Const CODIGO_NO_EXISTE As String = "Codigo no existe...Verifique!!!"

#Region "Permisos"

    ''' <summary>
    ''' The module code when the user may enter the menu option: a MODULOUSUARIO row with SELECT
    ''' for the module of that description in the system numbered numSistemas. 0 refuses it.
    ''' </summary>
    Public Function Entrar_OpciondeMenu(ByVal codUsuario As Long, ByVal modulo As String, ByVal codEmpresa As Long, ByVal numSistemas As String) As Long
        Dim permiso As DataRow = Permisos(modulo, numSistemas, codUsuario, "MODULOS", "USUARIO", "SISTEMAS", "MODULOUSUARIO", codEmpresa)
        If permiso Is Nothing OrElse Not Concedido(permiso, "SELECT") Then Return 0
        Return CLng(permiso("CODMODULO"))
    End Function

    ''' <summary>
    ''' The report screens: Mostrar follows PRINT. False when the user has no row for the module.
    ''' </summary>
    Public Function Otorgarpermisos_reportes(ByVal modulo As String, ByVal numSistemas As String, ByVal codUsuario As Long, ByVal tablaModulos As String, ByVal tablaUsuario As String, ByVal tablaSistemas As String, ByVal tablaModuloUsuario As String, ByVal cmdMostrar As Control, ByVal codEmpresa As Long) As Boolean
        Dim permiso As DataRow = Permisos(modulo, numSistemas, codUsuario, tablaModulos, tablaUsuario, tablaSistemas, tablaModuloUsuario, codEmpresa)
        cmdMostrar.Enabled = Concedido(permiso, "PRINT")
        Return permiso IsNot Nothing
    End Function

    ''' <summary>
    ''' The data screens: the moves and the search follow SELECT, Nuevo INSERT, Modificar UPDATE and
    ''' Eliminar DELETE. False when the user has no row for the module.
    ''' </summary>
    Public Function Otorgarpermisos_sin_reporte(ByVal modulo As String, ByVal numSistemas As String, ByVal codUsuario As Long, ByVal tablaModulos As String, ByVal tablaUsuario As String, ByVal tablaSistemas As String, ByVal tablaModuloUsuario As String, ByVal cmdAnterior As Control, ByVal cmdPrimero As Control, ByVal cmdSiguiente As Control, ByVal cmdUltimo As Control, ByVal cmdEliminar As Control, ByVal cmdBuscar As Control, ByVal cmdNuevo As Control, ByVal cmdModificar As Control, ByVal codEmpresa As Long) As Boolean
        Dim permiso As DataRow = Permisos(modulo, numSistemas, codUsuario, tablaModulos, tablaUsuario, tablaSistemas, tablaModuloUsuario, codEmpresa)
        Habilitar(permiso, "SELECT", cmdAnterior, cmdPrimero, cmdSiguiente, cmdUltimo, cmdBuscar)
        Habilitar(permiso, "INSERT", cmdNuevo)
        Habilitar(permiso, "UPDATE", cmdModificar)
        Habilitar(permiso, "DELETE", cmdEliminar)
        Return permiso IsNot Nothing
    End Function

    ''' <summary>
    ''' As Otorgarpermisos_sin_reporte, with Imprimir following PRINT and Anular following ANULAR.
    ''' </summary>
    Public Function Otorgarpermisos_sin_reporte_anular(ByVal modulo As String, ByVal numSistemas As String, ByVal codUsuario As Long, ByVal tablaModulos As String, ByVal tablaUsuario As String, ByVal tablaSistemas As String, ByVal tablaModuloUsuario As String, ByVal cmdAnterior As Control, ByVal cmdPrimero As Control, ByVal cmdSiguiente As Control, ByVal cmdUltimo As Control, ByVal cmdEliminar As Control, ByVal cmdImprimir As Control, ByVal cmdNuevo As Control, ByVal cmdBuscar As Control, ByVal cmdAnular As Control, ByVal codEmpresa As Long) As Boolean
        Dim permiso As DataRow = Permisos(modulo, numSistemas, codUsuario, tablaModulos, tablaUsuario, tablaSistemas, tablaModuloUsuario, codEmpresa)
        Habilitar(permiso, "SELECT", cmdAnterior, cmdPrimero, cmdSiguiente, cmdUltimo, cmdBuscar)
        Habilitar(permiso, "INSERT", cmdNuevo)
        Habilitar(permiso, "DELETE", cmdEliminar)
        Habilitar(permiso, "PRINT", cmdImprimir)
        Habilitar(permiso, "ANULAR", cmdAnular)
        Return permiso IsNot Nothing
    End Function

    ''' <summary>
    ''' The sales screens, which have no Modificar button.
    ''' </summary>
    Public Function Otorgarpermisos_ventas(ByVal modulo As String, ByVal numSistemas As String, ByVal codUsuario As Long, ByVal tablaModulos As String, ByVal tablaUsuario As String, ByVal tablaSistemas As String, ByVal tablaModuloUsuario As String, ByVal cmdAnterior As Control, ByVal cmdPrimero As Control, ByVal cmdSiguiente As Control, ByVal cmdUltimo As Control, ByVal cmdEliminar As Control, ByVal cmdBuscar As Control, ByVal cmdNuevo As Control, ByVal codEmpresa As Long) As Boolean
        Dim permiso As DataRow = Permisos(modulo, numSistemas, codUsuario, tablaModulos, tablaUsuario, tablaSistemas, tablaModuloUsuario, codEmpresa)
        Habilitar(permiso, "SELECT", cmdAnterior, cmdPrimero, cmdSiguiente, cmdUltimo, cmdBuscar)
        Habilitar(permiso, "INSERT", cmdNuevo)
        Habilitar(permiso, "DELETE", cmdEliminar)
        Return permiso IsNot Nothing
    End Function

    ''' <summary>
    ''' A screen with its own set of controls: Nuevo follows INSERT, Grabar and the two entry
    ''' controls UPDATE, Borrar DELETE and Cargar SELECT; the labels are left as they are.
    ''' </summary>
    Public Function Otorgarpermisos_sin_AlgunControl(ByVal modulo As String, ByVal numSistemas As String, ByVal codUsuario As Long, ByVal tablaModulos As String, ByVal tablaUsuario As String, ByVal tablaSistemas As String, ByVal tablaModuloUsuario As String, ByVal cmdNuevo As Control, ByVal cmdGrabar As Control, ByVal cmdBorrar As Control, ByVal cmdCargar As Control, ByVal entrada1 As Control, ByVal entrada2 As Control, ByVal etiqueta1 As Control, ByVal etiqueta2 As Control, ByVal codEmpresa As Long) As Boolean
        Dim permiso As DataRow = Permisos(modulo, numSistemas, codUsuario, tablaModulos, tablaUsuario, tablaSistemas, tablaModuloUsuario, codEmpresa)
        Habilitar(permiso, "INSERT", cmdNuevo)
        Habilitar(permiso, "UPDATE", cmdGrabar, entrada1, entrada2)
        Habilitar(permiso, "DELETE", cmdBorrar)
        Habilitar(permiso, "SELECT", cmdCargar)
        Return permiso IsNot Nothing
    End Function

    ''' <summary>
    ''' The user's MODULOUSUARIO row for the module of that description in the numbered system,
    ''' or Nothing; the table names are the ones the screens pass.
    ''' </summary>
    Private Function Permisos(ByVal modulo As String, ByVal numSistemas As String, ByVal codUsuario As Long, ByVal tablaModulos As String, ByVal tablaUsuario As String, ByVal tablaSistemas As String, ByVal tablaModuloUsuario As String, ByVal codEmpresa As Long) As DataRow
        Dim tabla As DataTable = Tabla_Parametros("SELECT M.CODMODULO, MU.[SELECT], MU.[INSERT], MU.[UPDATE], MU.[DELETE], MU.[PRINT], MU.ANULAR " &
            "FROM " & tablaModulos & " M INNER JOIN " & tablaSistemas & " S ON S.CODSISTEMAS = M.CODSISTEMAS " &
            "INNER JOIN " & tablaModuloUsuario & " MU ON MU.CODMODULO = M.CODMODULO " &
            "INNER JOIN " & tablaUsuario & " U ON U.CODUSUARIO = MU.CODUSUARIO " &
            "WHERE RTRIM(M.DESMODULO) = @MODULO AND RTRIM(S.NUMSISTEMAS) = @SISTEMA AND MU.CODUSUARIO = @USUARIO AND MU.CODEMPRESA = @EMPRESA AND M.CODEMPRESA = @EMPRESA",
            "@MODULO", RTrim(If(modulo, "")), "@SISTEMA", RTrim(If(numSistemas, "")), "@USUARIO", codUsuario, "@EMPRESA", codEmpresa)
        If tabla.Rows.Count = 0 Then Return Nothing
        Return tabla.Rows(0)
    End Function

    Private Shared Function Concedido(ByVal permiso As DataRow, ByVal columna As String) As Boolean
        Return permiso IsNot Nothing AndAlso Not IsDBNull(permiso(columna)) AndAlso CInt(permiso(columna)) = 1
    End Function

    Private Shared Sub Habilitar(ByVal permiso As DataRow, ByVal columna As String, ByVal ParamArray controles() As Control)
        For Each control As Control In controles
            If control IsNot Nothing Then control.Enabled = Concedido(permiso, columna)
        Next
    End Sub

#End Region

#Region "Cajas de codigo"

    ''' <summary>
    ''' Fills the label with the description of the number typed in the box. An empty box clears
    ''' the label; an unknown number clears it too and returns the message.
    ''' </summary>
    Public Function descripcion_rango(ByVal caja As Control, ByVal etiqueta As Control, ByVal campo_numero As String, ByVal nombre_tabla As String, ByVal campo_descripcion As String, ByVal codigo_empresa As Long) As String
        etiqueta.Text = ""
        If caja.Text.Trim = "" Then Return "0"
        Dim descripcion As String = Descripcion_Tabla(campo_descripcion, nombre_tabla, campo_numero, caja.Text.Trim, codigo_empresa)
        If descripcion = "0" Then Return CODIGO_NO_EXISTE
        etiqueta.Text = descripcion
        Return "0"
    End Function

    ''' <summary>
    ''' descripcion_rango for products, whose search column carries its own condition.
    ''' </summary>
    Public Function descripcion_rango_producto(ByVal caja As Control, ByVal etiqueta As Control, ByVal campo_numero As String, ByVal nombre_tabla As String, ByVal campo_descripcion As String, ByVal codigo_empresa As Long) As String
        Return descripcion_rango(caja, etiqueta, campo_numero, nombre_tabla, campo_descripcion, codigo_empresa)
    End Function

    ''' <summary>
    ''' descripcion_rango that also keeps the key of the number in the box's Tag, 0 when there is
    ''' none.
    ''' </summary>
    Public Function descripcion_rango_ultimo(ByVal caja As Control, ByVal etiqueta As Control, ByVal campo_codigo As String, ByVal campo_numero As String, ByVal nombre_tabla As String, ByVal campo_descripcion As String, ByVal codigo_empresa As Long) As String
        caja.Tag = If(caja.Text.Trim = "", 0, Validar_Tabla(campo_codigo, nombre_tabla, campo_numero, caja.Text.Trim, CStr(codigo_empresa)))
        Return descripcion_rango(caja, etiqueta, campo_numero, nombre_tabla, campo_descripcion, codigo_empresa)
    End Function

    ''' <summary>
    ''' Keeps in the box's Tag the key of the number typed, 0 when there is none; an unknown
    ''' number returns the message.
    ''' </summary>
    Public Function codigo_rango(ByVal caja As Control, ByVal campo_codigo As String, ByVal nombre_tabla As String, ByVal campo_numero As String, ByVal codigo_empresa As Long) As String
        caja.Tag = 0
        If caja.Text.Length = 0 Then Return "0"
        caja.Tag = Validar_Tabla(campo_codigo, nombre_tabla, campo_numero, caja.Text.Trim, CStr(codigo_empresa))
        If CLng(caja.Tag) = 0 Then Return CODIGO_NO_EXISTE
        Return "0"
    End Function

    ''' <summary>
    ''' Checks the code box of a record being edited (the button is enabled): its key goes to Tag
    ''' and its description to the label; an empty box leaves Tag 0, and an unknown number clears
    ''' both, sends the focus back and returns the message.
    ''' </summary>
    Public Function validacion_codigo_tabla_dependiente(ByVal boton As Control, ByVal caja As Control, ByVal etiqueta As Control, ByVal campo_codigo As String, ByVal nombre_tabla As String, ByVal campo_descripcion As String, ByVal campo_numero As String, ByVal codigo_empresa As Long) As String
        If Not boton.Enabled Then Return "0"
        caja.Tag = 0
        etiqueta.Text = ""
        If caja.Text.Trim = "" Then Return "0"
        Dim codigo As Long = Validar_Tabla(campo_codigo, nombre_tabla, campo_numero, caja.Text.Trim, CStr(codigo_empresa))
        If codigo = 0 Then
            caja.Focus()
            Return CODIGO_NO_EXISTE
        End If
        caja.Tag = codigo
        etiqueta.Text = Descripcion_Tabla(campo_descripcion, nombre_tabla, campo_codigo, CStr(codigo), codigo_empresa)
        Return "0"
    End Function

    ''' <summary>
    ''' For a record being edited, refuses a number that the table already holds: the message
    ''' "Código Existe..!!!" is returned and the focus stays on the number. A free number moves the
    ''' focus to the description.
    ''' </summary>
    Public Function crear_validated_codigo(ByVal boton As Control, ByVal caja_numero As Control, ByVal caja_descripcion As Control, ByVal campo_codigo As String, ByVal nombre_tabla As String, ByVal campo_numero As String, ByVal codigo_empresa As Long) As String
        If Not boton.Enabled OrElse caja_numero.Text.Trim = "" Then Return "0"
        If Validar_Tabla(campo_codigo, nombre_tabla, campo_numero, caja_numero.Text.Trim, CStr(codigo_empresa)) <> 0 Then
            caja_numero.Focus()
            Return "Código Existe..!!!"
        End If
        caja_descripcion.Focus()
        Return "0"
    End Function

    Public Function validacion_codigo_dgtabla_dependiente(ByVal boton As Control, ByVal caja As Control, ByVal etiqueta As Control, ByVal campo_codigo As String, ByVal nombre_tabla As String, ByVal campo_descripcion As String, ByVal campo_numero As String, ByVal codigo_empresa As Long) As String
        Return validacion_codigo_tabla_dependiente(boton, caja, etiqueta, campo_codigo, nombre_tabla, campo_descripcion, campo_numero, codigo_empresa)
    End Function

    Public Function validacion_codigo_tabla_dependiente_PRODUCTO(ByVal boton As Control, ByVal caja As Control, ByVal etiqueta As Control, ByVal campo_codigo As String, ByVal nombre_tabla As String, ByVal campo_descripcion As String, ByVal campo_numero As String, ByVal codigo_empresa As Long) As String
        Return validacion_codigo_tabla_dependiente(boton, caja, etiqueta, campo_codigo, nombre_tabla, campo_descripcion, campo_numero, codigo_empresa)
    End Function

    ''' <summary>
    ''' Enter in the control moves the focus to the next one.
    ''' </summary>
    Public Sub SetEnterKeyPress(ByVal control As Control, ByVal siguiente As Control)
        AddHandler control.KeyPress, Sub(sender As Object, e As KeyPressEventArgs)
                                         If e.KeyChar = ChrW(Keys.Enter) Then
                                             siguiente.Focus()
                                             e.Handled = True
                                         End If
                                     End Sub
    End Sub

    ''' <summary>
    ''' The down arrow moves the focus to the next control and the up arrow to the previous one.
    ''' </summary>
    Public Sub SetKeyDown(ByVal control As Control, ByVal siguiente As Control, ByVal anterior As Control)
        AddHandler control.KeyDown, Sub(sender As Object, e As KeyEventArgs)
                                        If e.KeyCode = Keys.Down Then siguiente.Focus()
                                        If e.KeyCode = Keys.Up Then anterior.Focus()
                                    End Sub
    End Sub

#End Region

#Region "Rangos de informes"

    ''' <summary>
    ''' A From/To pair is wrong when both are filled and From is past To, compared as numbers
    ''' when both are numbers and as text otherwise.
    ''' </summary>
    Public Function validacion_rango_informe(ByVal desde As Control, ByVal hasta As Control) As String
        Return Rango(desde.Text.Trim, hasta.Text.Trim)
    End Function

    ''' <summary>
    ''' The same check on the keys kept in the boxes' Tag.
    ''' </summary>
    Public Function validacion_rango_informe_por_COD(ByVal desde As Control, ByVal hasta As Control) As String
        Return Rango(CStr(If(desde.Tag, "")).Trim, CStr(If(hasta.Tag, "")).Trim)
    End Function

    Private Shared Function Rango(ByVal desde As String, ByVal hasta As String) As String
        If desde = "" OrElse hasta = "" OrElse desde = "0" OrElse hasta = "0" Then Return "0"
        Dim mayor As Boolean
        If IsNumeric(desde) AndAlso IsNumeric(hasta) Then
            mayor = CDec(desde) > CDec(hasta)
        Else
            mayor = String.Compare(desde, hasta, StringComparison.OrdinalIgnoreCase) > 0
        End If
        Return If(mayor, "El valor Desde no puede ser mayor al valor Hasta...Verifique!!!", "0")
    End Function

    ''' <summary>
    ''' Adds the From/To pair of the boxes to the report's condition: " AND campo &gt;= 'desde' " and
    ''' " AND campo &lt;= 'hasta' ", each only when its box is filled, the text cut to largo
    ''' characters and its quotes doubled. With tipo 1 the values are dates, compared as dates.
    ''' </summary>
    Public Function armar_condiciones_informe(ByVal condiciones As String, ByVal campo As String, ByVal desde As Control, ByVal hasta As Control, ByVal largo As Integer, ByVal tipo As Integer) As String
        Dim resultado As String = If(condiciones, "")
        If desde.Text.Trim <> "" Then resultado &= " AND " & campo & " >= " & Literal(desde.Text.Trim, largo, tipo) & " "
        If hasta.Text.Trim <> "" Then resultado &= " AND " & campo & " <= " & Literal(hasta.Text.Trim, largo, tipo) & " "
        Return resultado
    End Function

    Private Shared Function Literal(ByVal valor As String, ByVal largo As Integer, ByVal tipo As Integer) As String
        Dim texto As String = "'" & Left(valor, largo).Replace("'", "''") & "'"
        Return If(tipo = 1, "CAST(" & texto & " AS DATETIME)", texto)
    End Function

#End Region

#Region "Colores"

    ''' <summary>
    ''' The components of a configured colour (CONFIGURACION.COLOR1..10): a colour name, or the
    ''' eight hex digits that Color.Name gives for other colours.
    ''' </summary>
    Public Function ColorRed(ByVal color As String) As Integer
        Return AColor(color).R
    End Function

    Public Function ColorGreen(ByVal color As String) As Integer
        Return AColor(color).G
    End Function

    Public Function ColorBlue(ByVal color As String) As Integer
        Return AColor(color).B
    End Function

    Public Shared Function AColor(ByVal nombre As String) As Color
        nombre = If(nombre, "").Trim
        Dim argb As Integer
        If nombre.Length = 8 AndAlso Integer.TryParse(nombre, Globalization.NumberStyles.HexNumber, Nothing, argb) Then Return Color.FromArgb(argb)
        Return Color.FromName(nombre)
    End Function

#End Region

End Class
