' Runs a modal lookup dialog (BuscadoresGrilla) over a table and leaves the picked record in
' module-level fields for the caller to read afterwards. Every public entry point ends in
' Buscar_Tabla_Ultimo or the optional-argument Buscar_Tabla. Each of those resets the result
' fields, publishes the table and column names in CodigoBus, NumCodigoBus, DescripcionBus and
' NombretablaBus, and copies the filters and extra columns onto the dialog. It then applies any
' row limit through Limite, shows the dialog, and copies ResultadoBusqueda back only on OK.
' Because results live in shared fields, a caller must read them before starting another lookup.
Namespace stock
Module MdBuscador

    ''' <summary>
    ''' Code, number and description of the chosen row from the last lookup. After a cancel they
    ''' read "0", because the methods assign the number 0 to these strings.
    ''' </summary>
    Public Campo_clave_tablas As String, Campo_numero_tablas As String
    Public Campo_descripcion_tablas As String
    ''' <summary>
    ''' The values the dialog returns as Campo1 to Campo4 of its result. These are also "0" after a
    ''' cancel.
    ''' </summary>
    Public Campo1_clave As String
    Public Campo2_clave As String
    Public Campo3_clave As String
    Public Campo4_clave As String
    ''' <summary>The rows picked in the last lookup (CODIGO, NUMCODIGO, DESCRIPCION), empty when it was cancelled.</summary>
    Public Seleccion_tablas As New DataTable
    ''' <summary>
    ''' Opens the lookup dialog modally and copies the chosen record into the module fields. It
    ''' differs from Buscar_Tabla only in having no starting search text. top limits the rows listed;
    ''' the dialog does not use an order (order_by), as in Buscar_Tabla.
    ''' </summary>
    Public Sub Buscar_Tabla_Ultimo(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, _
                            Optional ByVal Titulo_Buscador As String = "", Optional ByVal sentencia_where As String = "", Optional ByVal group_by As String = "", Optional ByVal having As String = "", _
                            Optional ByVal opCampo1 As String = "", Optional ByVal opCampo1Text As String = "", Optional ByVal opCampo2 As String = "", Optional ByVal opCampo2Text As String = "", Optional ByVal opCampo3 As String = "", Optional ByVal opCampo3Text As String = "", _
                            Optional ByVal opCampo4 As String = "", Optional ByVal opCampo4Text As String = "", Optional ByVal top As String = "", Optional ByVal order_by As String = "")
        Dim buscador As New BuscadoresGrilla
        ' Each call gets a fresh table, so a cancel leaves an empty table instead of the rows from
        ' an earlier lookup.
        Seleccion_tablas = New DataTable
        ' Assigning 0 to a String stores "0", so a caller detects a cancel by checking for "0",
        ' not for an empty string.
        Campo_clave_tablas = 0
        Campo_numero_tablas = 0
        Campo_descripcion_tablas = 0
        Campo1_clave = 0 : Campo2_clave = 0 : Campo3_clave = 0 : Campo4_clave = 0
        ' These names must be set before Limite runs, because Limite checks CodigoBus for
        ' DISTINCT.
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        buscador.Titulo_Buscador = Titulo_Buscador
        buscador.sentencia_where = sentencia_where
        buscador.group_by = group_by
        buscador.having = having
        buscador.opCampo1 = opCampo1
        buscador.opCampo2 = opCampo2
        buscador.opCampo3 = opCampo3
        buscador.opCampo4 = opCampo4
        buscador.opCampo1Text = opCampo1Text
        buscador.opCampo2Text = opCampo2Text
        buscador.opCampo3Text = opCampo3Text
        buscador.opCampo4Text = opCampo4Text
        ' An empty or non-numeric top leaves the dialog's own limit unchanged; see Limite for the
        ' traced values.
        Limite(buscador, top)
        buscador.ShowDialog()
        ' The fields keep their "0" reset unless the user confirms with OK.
        If buscador.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim paramts As parametros = buscador.ResultadoBusqueda
            Campo_clave_tablas = paramts.CodigoBuscar
            Campo_numero_tablas = paramts.NumeroBuscar
            Campo_descripcion_tablas = paramts.DescripcionBuscar
            Campo1_clave = paramts.Campo1
            Campo2_clave = paramts.Campo2
            Campo3_clave = paramts.Campo3
            Campo4_clave = paramts.Campo4
            Seleccion_tablas = buscador.Seleccionados
        End If
        ' ShowDialog does not dispose a form when it closes, so it is disposed here.
        ' ResultadoBusqueda and Seleccionados must be read before this line.
        buscador.Dispose()
    End Sub

    ''' <summary>
    ''' The lookup in which several rows may be picked (Productos en Falta's Multiple): the rows
    ''' picked, as Seleccion_tablas; top is the callers' "TOP n".
    ''' </summary>
    Public Function Buscar_Tabla_Modificable(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, _
                            ByVal Titulo_Buscador As String, ByVal sentencia_where As String, ByVal top As String, ByVal group_by As String, ByVal having As String, _
                            ByVal opCampo1 As String, ByVal opCampo1Text As String, ByVal opCampo2 As String, ByVal opCampo2Text As String, ByVal opCampo3 As String, ByVal opCampo3Text As String, _
                            ByVal opCampo4 As String, ByVal opCampo4Text As String) As DataTable
        ' The top text is normalised for Limite. For example, "top 100" becomes "TOP 100" with
        ' ToUpper, " 100" after Replace, and "100" after Trim. Passing Nothing as top throws here.
        ' The positional arguments match Buscar_Tabla_Ultimo's order up to top, so order_by keeps
        ' its default.
        Buscar_Tabla_Ultimo(nombre_tabla, nombre_campo_descripcion, nombre_campo_codigo, nombre_campo_numcodigo, Titulo_Buscador, sentencia_where, group_by, having, _
                            opCampo1, opCampo1Text, opCampo2, opCampo2Text, opCampo3, opCampo3Text, opCampo4, opCampo4Text, top.ToUpper.Replace("TOP", "").Trim)
        ' The shared field is read right after the call. It is an empty table when the user
        ' cancelled.
        Return Seleccion_tablas
    End Function

    ''' <summary>
    ''' Follows the same flow as Buscar_Tabla_Ultimo, with PrimerasPalabras passed as extra input to
    ''' the dialog. It does not reset Seleccion_tablas, so that field still holds whatever the last
    ''' Buscar_Tabla_Ultimo left.
    ''' </summary>
    Public Sub Buscar_Tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, _
                            Optional ByVal Titulo_Buscador As String = "", Optional ByVal sentencia_where As String = "", Optional ByVal group_by As String = "", Optional ByVal having As String = "", _
                            Optional ByVal opCampo1 As String = "", Optional ByVal opCampo1Text As String = "", Optional ByVal opCampo2 As String = "", Optional ByVal opCampo2Text As String = "", Optional ByVal opCampo3 As String = "", Optional ByVal opCampo3Text As String = "", _
                            Optional ByVal opCampo4 As String = "", Optional ByVal opCampo4Text As String = "", Optional ByVal PrimerasPalabras As String = "", Optional ByVal top As String = "")
        Dim buscador As New BuscadoresGrilla
        Campo_clave_tablas = 0
        Campo_numero_tablas = 0
        Campo_descripcion_tablas = 0
        Campo1_clave = 0 : Campo2_clave = 0 : Campo3_clave = 0 : Campo4_clave = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        buscador.Titulo_Buscador = Titulo_Buscador
        buscador.sentencia_where = sentencia_where
        buscador.group_by = group_by
        buscador.having = having
        buscador.opCampo1 = opCampo1
        buscador.opCampo2 = opCampo2
        buscador.opCampo3 = opCampo3
        buscador.opCampo4 = opCampo4
        buscador.opCampo1Text = opCampo1Text
        buscador.opCampo2Text = opCampo2Text
        buscador.opCampo3Text = opCampo3Text
        buscador.opCampo4Text = opCampo4Text

        ' Empty by default. It is set before ShowDialog, like every other dialog property.
        buscador.PrimerasPalabras = PrimerasPalabras
        ' With the default top of "", Val gives 0 and the dialog keeps its own row limit.
        Limite(buscador, top)

        buscador.ShowDialog()
        ' Only OK copies the result back; any other close leaves every field at "0".
        If buscador.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim paramts As parametros = buscador.ResultadoBusqueda
            Campo_clave_tablas = paramts.CodigoBuscar
            Campo_numero_tablas = paramts.NumeroBuscar
            Campo_descripcion_tablas = paramts.DescripcionBuscar
            Campo1_clave = paramts.Campo1
            Campo2_clave = paramts.Campo2
            Campo3_clave = paramts.Campo3
            Campo4_clave = paramts.Campo4
        End If
        ' The dialog is disposed after its result has been copied into the fields.
        buscador.Dispose()
    End Sub

    ''' <summary>
    ''' Buscar_Tabla as the sales screens call it, with the most rows to list (top) after an order
    ''' (order_by) and a flag (opcion, as in Buscar_TablaF9) that the dialog does not use.
    ''' </summary>
    Public Sub Buscar_Tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, _
                            ByVal Titulo_Buscador As String, ByVal sentencia_where As String, ByVal group_by As String, ByVal having As String, _
                            ByVal opCampo1 As String, ByVal opCampo1Text As String, ByVal opCampo2 As String, ByVal opCampo2Text As String, ByVal opCampo3 As String, ByVal opCampo3Text As String, _
                            ByVal opCampo4 As String, ByVal opCampo4Text As String, ByVal PrimerasPalabras As String, ByVal order_by As String, ByVal opcion As Long, ByVal top As String)
        ' With 18 arguments this call resolves to the optional-parameter overload. order_by and
        ' opcion are not passed on.
        Buscar_Tabla(nombre_tabla, nombre_campo_descripcion, nombre_campo_codigo, nombre_campo_numcodigo, Titulo_Buscador, sentencia_where, group_by, having, _
                     opCampo1, opCampo1Text, opCampo2, opCampo2Text, opCampo3, opCampo3Text, opCampo4, opCampo4Text, PrimerasPalabras, top)
    End Sub

    ''' <summary>
    ''' The callers' row limit ("100", "500"): the dialog lists at most that many rows (TOP), instead of
    ''' its own 500 (100 with DISTINCT).
    ''' </summary>
    Private Sub Limite(ByVal buscador As BuscadoresGrilla, ByVal top As String)
        ' Val reads the leading number of the text: Val("100") is 100, while Val("") and
        ' Val("abc") are 0, so those set nothing. With "100", and Funcion.Cadenas.Contiene finding
        ' DISTINCT in CodigoBus, CodigoTop becomes "DISTINCT TOP 100 ". Otherwise it becomes " TOP
        ' 100 ". The leading and trailing spaces separate it from the text joined around it.
        If Val(top) > 0 Then buscador.CodigoTop = If(Funcion.Cadenas.Contiene("DISTINCT", CodigoBus), "DISTINCT", "") & " TOP " & Val(top) & " "
    End Sub

    ''' <summary>
    ''' The search that the screens open with F9 or '*': the same dialog and results as
    ''' Buscar_Tabla. The callers add a flag (1 for the product consults, 0 for the searches whose
    ''' result they read) and VentasSucursal its second server; the dialog lists the same rows
    ''' either way.
    ''' </summary>
    Public Sub Buscar_TablaF9(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, _
                            ByVal Titulo_Buscador As String, ByVal sentencia_where As String, ByVal group_by As String, ByVal having As String, _
                            ByVal opCampo1 As String, ByVal opCampo1Text As String, ByVal opCampo2 As String, ByVal opCampo2Text As String, ByVal opCampo3 As String, ByVal opCampo3Text As String, _
                            ByVal opCampo4 As String, ByVal opCampo4Text As String, ByVal PrimerasPalabras As String, ByVal opcion As Integer, Optional ByVal servidor As Object = Nothing)
        ' No top is passed, so top keeps its default of "" and the dialog's own limit applies.
        ' opcion and servidor go no further than this call.
        Buscar_Tabla(nombre_tabla, nombre_campo_descripcion, nombre_campo_codigo, nombre_campo_numcodigo, Titulo_Buscador, sentencia_where, group_by, having, _
                     opCampo1, opCampo1Text, opCampo2, opCampo2Text, opCampo3, opCampo3Text, opCampo4, opCampo4Text, PrimerasPalabras)
    End Sub
    ''' <summary>
    ''' The search of the mobile sellers' report screens: Buscar_Tabla with the same arguments.
    ''' </summary>
    Public Sub Buscar_Tabla_Nuevo(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, _
                            Optional ByVal Titulo_Buscador As String = "", Optional ByVal sentencia_where As String = "", Optional ByVal group_by As String = "", Optional ByVal having As String = "", _
                            Optional ByVal opCampo1 As String = "", Optional ByVal opCampo1Text As String = "", Optional ByVal opCampo2 As String = "", Optional ByVal opCampo2Text As String = "", Optional ByVal opCampo3 As String = "", Optional ByVal opCampo3Text As String = "", _
                            Optional ByVal opCampo4 As String = "", Optional ByVal opCampo4Text As String = "", Optional ByVal PrimerasPalabras As String = "")
        ' The arguments pass straight through without a top, so the default row limit applies.
        Buscar_Tabla(nombre_tabla, nombre_campo_descripcion, nombre_campo_codigo, nombre_campo_numcodigo, Titulo_Buscador, sentencia_where, group_by, having, _
                     opCampo1, opCampo1Text, opCampo2, opCampo2Text, opCampo3, opCampo3Text, opCampo4, opCampo4Text, PrimerasPalabras)
    End Sub
End Module
End Namespace
