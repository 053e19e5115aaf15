' Backs the stock-transfer edit form: it looks up transfers and products through the shared
' MdBuscador search, checks and records card-number ranges for a product, and keeps the form's
' window state and gradient colours in an XML file. BuscarXNumero puts the chosen transfer key in
' TextBox8, and buscar puts the chosen product key in TextBox6.Tag; the card procedures and the
' print query read these. The card panel's accept button checks the range typed in
' TextBox9/TextBox20 against detTarjeta and CantidadAux. It then calls CargarTarjetas and
' GenerarTarjetas, which writes or updates one detTarjeta row and rebinds dgTarjeta.
' Configuraciones and the Closing handler read and write the same keys in ElriVo.xml.
Imports System.Data.SqlClient
Imports System.Xml
Imports System.IO
Namespace Stock
Partial Public Class TransferenciasModificacion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replaces Principal.Ver with a new VerInformes, then returns the remission-note DataSet for
    ''' the transfer code held in TextBox8, passing four Principal flags unchanged. Val turns empty
    ''' or non-numeric text into 0.
    ''' </summary>
    Public Function Impcomprobante1() As DataSet
        Principal.Ver = New VerInformes
        Return Principal.informe.ImpNotaRemisión(Val(TextBox8.Text), Principal.TARJETAS, Principal.ESN, Principal.SIMCARD, Principal.CARGAEXPRES)
    End Function
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub
    ''' <summary>
    ''' Opens the generic search over active products joined to their line and rubro, with Código
    ''' Original and Rubro as extra columns, pre-filled with the product text typed in TextBox6. The
    ''' filter text ends with an open company comparison.
    ''' </summary>
    Public Sub buscar()
        Call MdBuscador.Buscar_Tabla("PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA " & _
                                     "INNER JOIN RUBRO R ON P.CODRUBRO = R.CODRUBRO", "P.DESPRODUCTO", _
                                     "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA = ", _
                                     "", "", "CODIGOORIGINAL", "Código Original", "RTRIM(R.DESRUBRO)", "Rubro", "", "", "", "", _
                                     TextBox6.Text.Trim)
        ' A key of 0 means nothing was picked, and the product fields keep their values. Otherwise
        ' Tag receives the product key, which the card procedures compare with each row's
        ' CodProducto; Text and TextBox7 receive the number and description.
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox6.Tag = MdBuscador.Campo_clave_tablas
            TextBox6.Text = MdBuscador.Campo_numero_tablas
            TextBox7.Text = MdBuscador.Campo_descripcion_tablas
        End If
        ' Focus returns to the product box whether or not a product was chosen.
        TextBox6.Focus()
    End Sub
    ''' <summary>
    ''' UsuNivel 1 is treated as administrator and 2 as supervisor; any other value, including 0,
    ''' falls to operator. The two searches differ only in their filter.
    ''' </summary>
    Public Sub BuscarXNumero()
        Dim nivel As String
        If Principal.UsuNivel = 1 Then
            nivel = "Administrador"
        ElseIf Principal.UsuNivel = 2 Then
            nivel = "Supervisor"
        Else
            nivel = "Operador"
        End If

        If nivel = "Administrador" Then
            Call MdBuscador.Buscar_Tabla("TRANFERENCIA TR INNER JOIN TIPOCOMPROBANTE T ON TR.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
                                     "INNER JOIN SUCURSAL S ON TR.CODSUCURSAL = S.CODSUCURSAL " & _
                                     "INNER JOIN SUCURSAL SU ON TR.SUCURSALDESTINO = SU.CODSUCURSAL", _
                                         "RTRIM(T.DESCOMPROBANTE)", "TR.CODTRANSFERENCIA", "TR.NUMTRANSFERENCIA", "Buscar Transferencias", _
                                         "TR.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10),TR.FECHATRANSFERENCIA,103)", "Fecha", "S.DESSUCURSAL", "Origen", "SU.DESSUCURSAL", "Destino", "", "", "")
        ElseIf nivel = "Supervisor" Or nivel = "Operador" Then
            ' Non-administrators see only transfers whose origin branch (TR.CODSUCURSAL) is the
            ' current Principal.SucCodigo. Administrators see every transfer of the company.
            Call MdBuscador.Buscar_Tabla("TRANFERENCIA TR INNER JOIN TIPOCOMPROBANTE T ON TR.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
                                     "INNER JOIN SUCURSAL S ON TR.CODSUCURSAL = S.CODSUCURSAL " & _
                                     "INNER JOIN SUCURSAL SU ON TR.SUCURSALDESTINO = SU.CODSUCURSAL", _
                                          "RTRIM(T.DESCOMPROBANTE)", "TR.CODTRANSFERENCIA", "TR.NUMTRANSFERENCIA", "Buscar Transferencias", _
                                          "TR.CODSUCURSAL = " & Principal.SucCodigo & "  AND TR.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10),TR.FECHATRANSFERENCIA,103)", "Fecha", "S.DESSUCURSAL", "Origen", "SU.DESSUCURSAL", "Destino", "", "", "")
        End If
        ' On a selection, the transfer key goes into TextBox8, where Impcomprobante1 and the card
        ' lookups read it. It is then bound to the form, and CargarDatos is raised.
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox8.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(Val(TextBox8.Text))
            CargarDatos = True
        End If
    End Sub
    ''' <summary>
    ''' Only "add" nodes under configuration/Usuario are read. Keys are compared case-sensitively,
    ''' and a node without a key or value attribute fails on GetNamedItem(...).Value.
    ''' </summary>
    Private Sub Configuraciones()
        Dim miAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim rutaElriVo As String
        rutaElriVo = miAssembly.Location
        ' ElriVo.xml is expected beside the executing assembly. A missing file, or a missing
        ' configuration or Usuario element, makes loading or the loop fail.
        Dim archivo As System.IO.FileInfo = New System.IO.FileInfo(System.IO.Path.GetDirectoryName(rutaElriVo) + "\ElriVo.xml")
        Dim configXml As System.Xml.XmlDocument = New System.Xml.XmlDocument
        configXml.Load(archivo.FullName)
        Dim nodoXml As System.Xml.XmlNode
        For Each nodoXml In configXml("configuration")("Usuario")
            If nodoXml.Name = "add" Then
                ' The form is maximized when a key equal to its Name is present and its
                ' stored value is 1.
                If nodoXml.Attributes.GetNamedItem("key").Value = Me.Name.ToString AndAlso Val(nodoXml.Attributes.GetNamedItem("value").Value) = 1 Then
                    Me.WindowState = FormWindowState.Maximized
                End If
                ' The two colour keys set the form's gradient ends by name through Color.FromName.
                ' Each key is checked independently, so the last matching node in file order wins.
                If nodoXml.Attributes.GetNamedItem("key").Value = "TransferenciasColor1" Then
                    Me.TopLeftColor.Color = Color.FromName(nodoXml.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodoXml.Attributes.GetNamedItem("key").Value = "TransferenciasColor2" Then
                    Me.BottomRightColor.Color = Color.FromName(nodoXml.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Rewrites the same ElriVo.xml when the form closes. Only nodes whose key already exists are
    ''' updated; no node is added, so a key missing from the file stays missing. Save then writes
    ''' the whole document back to the same path.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim miAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim rutaElriVo As String
        rutaElriVo = miAssembly.Location
        Dim archivo As System.IO.FileInfo = New System.IO.FileInfo(System.IO.Path.GetDirectoryName(rutaElriVo) + "\ElriVo.xml")
        Dim configXml As System.Xml.XmlDocument = New System.Xml.XmlDocument
        configXml.Load(archivo.FullName)
        Dim nodoXml As System.Xml.XmlNode


        For Each nodoXml In configXml("configuration")("Usuario")
            If nodoXml.Name = "add" Then
                ' The window state is saved under Me.Name, the key the load reads.
                If nodoXml.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Stores 1 for maximized and 0 for any other state, minimized included. This
                    ' matches the Val(...) = 1 test used when loading.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodoXml.Attributes.GetNamedItem("value").Value = 1
                    Else
                        nodoXml.Attributes.GetNamedItem("value").Value = 0
                    End If
                End If
                ' Color1 and Color2 are written as they stand. Configuraciones reads them back
                ' with Color.FromName, so the round trip keeps a colour only when these hold a
                ' colour name.
                If nodoXml.Attributes.GetNamedItem("key").Value = "TransferenciasColor1" Then
                    nodoXml.Attributes.GetNamedItem("value").Value = Color1
                End If

                If nodoXml.Attributes.GetNamedItem("key").Value = "TransferenciasColor2" Then
                    nodoXml.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        ' graba
        configXml.Save(archivo.FullName)
    End Sub

    ''' <summary>
    ''' Scrolling the detail grid moves focus off it: to the product box while recording is enabled,
    ''' otherwise to the New button.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled Then
            TextBox6.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Empty TxtMoneda3 is normalised to 0 first. If both range boxes are empty, the card panel is
    ''' closed and CapturarRangos runs. Otherwise the checks run in order, stopping at the first
    ''' failure: both numbers present, each at least 11 characters, equal lengths, numeric last four
    ''' characters, first not above last.
    ''' </summary>
    Private Sub cmdAceptarTarjeta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptarTarjeta.Click
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If
        If TextBox9.Text.Trim.Length = 0 And TextBox20.Text.Trim.Length = 0 Then
            HabilitarPaneles()
            Panel1.Visible = False
            TextBox6.Focus()
            CapturarRangos()
        Else
            If TextBox9.Text.Trim.Length = 0 Then
                Mensajes("Ingrese el Primer Número")
                TextBox9.Focus()
            ElseIf TextBox20.Text.Trim.Length = 0 Then
                Mensajes("Ingrese el Último Número")
                TextBox20.Focus()
            ElseIf TextBox9.Text.Trim.Length < 11 Then
                Mensajes("El Primer Número debe tener al menos 11 Digitos")
                TextBox9.Focus()
            ElseIf TextBox20.Text.Trim.Length < 11 Then
                Mensajes("El Último Número debe tener al menos 11 Digitos")
                TextBox20.Focus()
            ElseIf Not (TextBox9.Text.Trim.Length = TextBox20.Text.Trim.Length) Then
                Mensajes("Los Numeros deben tener la misma Longitud")
                TextBox9.Focus()
            Else
                Try
                    ' The length checks above guarantee at least 11 characters, so taking the last
                    ' four is in range. For example, "12345678901" gives "8901".
                    CuatroPrimero = TextBox9.Text.Trim.Substring(TextBox9.Text.Trim.Length - 4)
                    CuatroUltimo = TextBox20.Text.Trim.Substring(TextBox20.Text.Trim.Length - 4)
                Catch EX As Exception
                    MsgBox(EX.ToString)
                End Try
                If Not IsNumeric(CuatroPrimero) Then
                    Mensajes("Los Cuatro Últimos digitos del Primer Número no es válido")
                    TextBox9.Focus()
                ElseIf Not IsNumeric(CuatroUltimo) Then
                    Mensajes("Los Cuatro Últimos digitos del Último Número no es válido")
                    TextBox20.Focus()
                ElseIf Val(TextBox9.Text.Trim) > Val(TextBox20.Text.Trim) Then
                    Mensajes("El Primer Número debe ser menor al Último Número")
                    TextBox9.Focus()
                Else
                    Dim cantidadtotal As Decimal = CDec(Val(CuatroUltimo.Trim) - Val(CuatroPrimero.Trim)) + 1
                    Dim cantidadTpy As Decimal
                    Dim detalle As Long
                    ' Example: with 10000000100–10000000199 stored for the same product,
                    ' 10000000150–10000000250 is refused because its start lies inside.
                    ' 10000000050–10000000300 is also refused because it contains the stored
                    ' range. A match stops the handler before any quantity check.
                    For detalle = 0 To detTarjeta.Rows.Count - 1
                        ' A range is refused when either of its ends falls inside an existing
                        ' range of the same product, or when it contains such a range. The check
                        ' runs only while EstadoDetalle2 is 0.
                        If ((CDbl(TextBox9.Text.Trim) >= CDbl(detTarjeta.Rows(detalle)("DesdeCodigo")) And CDbl(TextBox9.Text.Trim) <= CDbl(detTarjeta.Rows(detalle)("HastaCodigo")) Or CDbl(TextBox20.Text.Trim) >= CDbl(detTarjeta.Rows(detalle)("DesdeCodigo")) And CDbl(TextBox20.Text.Trim) <= CDbl(detTarjeta.Rows(detalle)("HastaCodigo")) Or CDbl(TextBox9.Text.Trim) <= CDbl(detTarjeta.Rows(detalle)("DesdeCodigo")) And CDbl(TextBox20.Text.Trim) >= CDbl(detTarjeta.Rows(detalle)("HastaCodigo"))) And EstadoDetalle2 = 0) And detTarjeta.Rows(detalle)("CodProducto") = TextBox6.Tag Then
                            Mensajes("El Rango ingresado no es válido...")
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    Next
                    ' cantidadTpy totals the Cantidad of every detTarjeta row for the current
                    ' product, from all ranges already entered.
                    For detalle = 0 To detTarjeta.Rows.Count - 1
                        If detTarjeta.Rows(detalle)("CodProducto") = TextBox6.Tag Then
                            cantidadTpy += detTarjeta.Rows(detalle)("Cantidad")
                        End If
                    Next
                    If IsDBNull(cantidadTpy) Then cantidadTpy = 0
                    Dim SumCantidad As Decimal = cantidadTpy + (CDec(Val(TextBox20.Text.Trim) - Val(TextBox9.Text.Trim)) + 1)
                    ' The new range covers last − first + 1 numbers. Example: CantidadAux 100, 60
                    ' already entered, and range 10000000001–10000000050 (50 numbers) gives 110 >
                    ' 100. That is refused, and both boxes are cleared. When EstadoDetalle2 is not
                    ' 0, this limit is not applied.
                    If cantidadTpy + (CDec(Val(TextBox20.Text.Trim) - Val(TextBox9.Text.Trim)) + 1) > CantidadAux And EstadoDetalle2 = 0 Then
                        Mensajes("El rango no corresponde a la cantidad ingresada...Verifique!!!")
                        TextBox9.Text = ""
                        TextBox20.Text = ""
                        TextBox9.Focus()
                    Else
                        Dim dtDetalleTarjeta As New DataTable
                        If detTarjeta.Rows.Count > 0 Then dtDetalleTarjeta = detTarjeta.Copy
                        Dim cantidadUsada As Decimal = 0

                        Dim Suctransferencia As Long
                        ' Reads the quantity already saved for this product in this transfer's
                        ' stored detail. When no such detail row exists, the used quantity is 0.
                        If Principal.funcion.Validar_Tabla("CODPRODUCTO", "TRANSFERENCIASDETALLE", "CODPRODUCTO = " & Val(TextBox6.Tag) & " AND CODTRANSFERENCIA", Val(TextBox8.Text) & "'---", Principal.EmpCodigo) > 0 Then
                            cantidadUsada = Principal.funcion.Descripcion_Tabla("'') AS NADA,ISNULL(CANTIDADTRANFERENCIA,0", "TRANSFERENCIASDETALLE", "CODPRODUCTO = " & Val(TextBox6.Tag) & " " & _
                                                                                "AND CODTRANSFERENCIA = " & Val(TextBox8.Text) & " ---", "", Principal.EmpCodigo)
                        Else
                            cantidadUsada = 0
                        End If
                        ' Chooses the branch passed on. With nothing used, it takes TextBox1.Tag
                        ' when the destination equals TextBox2.Tag, else the destination. Used at
                        ' or above CantidadAux selects the destination; below it selects
                        ' TextBox1.Tag. Example: CantidadAux 100 and 40 used selects TextBox1.Tag.
                        ' GenerarTarjetas repeats this choice.
                        Select Case cantidadUsada
                            Case 0
                                If CodSucursalDestino = Val(TextBox2.Tag) Then
                                    Suctransferencia = Val(TextBox1.Tag)
                                Else
                                    Suctransferencia = Val(CodSucursalDestino)
                                End If
                            Case Is >= CantidadAux
                                Suctransferencia = Val(CodSucursalDestino)
                            Case Is < CantidadAux
                                Suctransferencia = Val(TextBox1.Tag)
                        End Select
                        ' CargarTarjetas signals success with the string "0". Any other returned
                        ' text is shown as a critical message, and no row is written.
                        If Not CargarTarjetas(TextBox6.Tag, TextBox9.Text.Trim, TextBox20.Text.Trim, CDec(Val(TextBox20.Text.Trim) - Val(TextBox9.Text.Trim)) + 1, Val(Suctransferencia)) = "0" Then
                            MsgBox(CargarTarjetas(TextBox6.Tag, TextBox9.Text.Trim, TextBox20.Text.Trim, CDec(Val(TextBox20.Text.Trim) - Val(TextBox9.Text.Trim)) + 1, Val(Suctransferencia)), MsgBoxStyle.Critical, "Tarjetas")
                        Else
                            ' On success, both boxes are cleared so the next range can be typed at
                            ' once.
                            If GenerarTarjetas() Then
                                MsgBox("Generación de Códigos de Tarjetas Finalizada Exitosamente....", MsgBoxStyle.Information, "Tarjetas")
                                TextBox9.Text = ""
                                TextBox20.Text = ""
                                TextBox9.Focus()
                            Else
                                MsgBox("Ha ocurrido un error durante la generación...", MsgBoxStyle.Exclamation, "Tarjetas")
                            End If
                        End If
                    End If

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True once a detTarjeta row has been written or updated. It returns False when
    ''' CargarTarjetasValidadas returns anything but "0" (after showing its text) or when any
    ''' exception occurs, and an exception shows no message here.
    ''' </summary>
    Private Function GenerarTarjetas() As Boolean
        Try
            ' When detTarjeta has no rows, MakeTableTarjeta runs before any row is written.
            If detTarjeta.Rows.Count = 0 Then
                MakeTableTarjeta()
            End If

            Dim contador_lenght As Integer
            Dim contador_cont As Long
            Dim code As String = ""
            Dim desde, hasta As Long
            desde = Val(TextBox9.Text.Trim)
            ' The last number is recomputed from the first number and contador, replacing what was
            ' typed. Example: first 10000000100 and contador 50 give 10000000149. From here on,
            ' the range size follows contador.
            TextBox20.Text = (CDec(TextBox9.Text) + contador) - 1
            hasta = Val(TextBox20.Text.Trim)
            Dim cantidadUsada As Decimal = 0
            Dim suctransferencia As Long
            Dim cantidad As Integer
            ' Same stored-quantity lookup and branch choice as in the accept handler, so both
            ' validations receive the same branch for the same state.
            If Principal.funcion.Validar_Tabla("CODPRODUCTO", "TRANSFERENCIASDETALLE", "CODPRODUCTO = " & Val(TextBox6.Tag) & " AND CODTRANSFERENCIA", Val(TextBox8.Text) & "'---", Principal.EmpCodigo) > 0 Then
                cantidadUsada = Principal.funcion.Descripcion_Tabla("'') AS NADA,ISNULL(CANTIDADTRANFERENCIA,0", "TRANSFERENCIASDETALLE", "CODPRODUCTO = " & Val(TextBox6.Tag) & " " & _
                                                                  "AND CODTRANSFERENCIA = " & Val(TextBox8.Text) & " ---", "", Principal.EmpCodigo)
            Else
                cantidadUsada = 0
            End If
            Select Case cantidadUsada
                Case 0
                    If CodSucursalDestino = Val(TextBox2.Tag) Then
                        suctransferencia = Val(TextBox1.Tag)
                    Else
                        suctransferencia = Val(CodSucursalDestino)
                    End If
                    cantidad = 0
                Case Is >= CantidadAux
                    suctransferencia = Val(CodSucursalDestino)
                Case Is < CantidadAux
                    suctransferencia = Val(TextBox1.Tag)
            End Select
            ' Only a "0" result lets the row be written. Any other text is shown and the function
            ' returns False with detTarjeta unchanged.
            If Not CargarTarjetasValidadas(TextBox6.Tag, TextBox9.Text.Trim, TextBox20.Text.Trim, CDec(Val(TextBox20.Text.Trim) - Val(TextBox9.Text.Trim)) + 1, Val(suctransferencia)) = "0" Then
                MsgBox(CargarTarjetasValidadas(TextBox6.Tag, TextBox9.Text.Trim, TextBox20.Text.Trim, CDec(Val(TextBox20.Text.Trim) - Val(TextBox9.Text.Trim)) + 1, Val(suctransferencia)), MsgBoxStyle.Critical, "Tarjetas")
                Return False
            End If
            ' EstadoDetalle2 = 2 edits the existing row at 1-based position Linea_2 instead of
            ' appending. Both values are reset to 0 afterwards, so the next call appends.
            If EstadoDetalle2 = 2 Then
                code = ""
                ' desde is a Long, so leading zeros of the typed number are lost. Zeros are
                ' prepended up to TextBox9's length. Example: "00012345678" becomes 12345678 (8
                ' digits), then gains 3 zeros and is stored as "00012345678" again.
                If Not CStr(desde).Trim.Length = TextBox9.Text.Trim.Length Then
                    contador_lenght = TextBox9.Text.Trim.Length - CStr(desde).Trim.Length
                    For contador_cont = 1 To contador_lenght
                        code = code + "0"
                    Next
                End If
                code = code.Trim + CStr(desde).Trim
                detTarjeta.Rows(Linea_2 - 1)("CodProducto") = TextBox9.Tag
                detTarjeta.Rows(Linea_2 - 1)("NumTpy") = TextBox9.Text
                detTarjeta.Rows(Linea_2 - 1)("Cantidad") = contador
                detTarjeta.Rows(Linea_2 - 1)("CantidadTotal") = CantidadAux
                detTarjeta.Rows(Linea_2 - 1)("DesdeCodigo") = code.Trim
                code = ""
                ' The last code is padded to the first number's length, which the accept handler
                ' required to equal the last number's length.
                If Not CStr(hasta).Trim.Length = TextBox9.Text.Trim.Length Then
                    contador_lenght = TextBox9.Text.Trim.Length - CStr(hasta).Trim.Length
                    For contador_cont = 1 To contador_lenght
                        code = code + "0"
                    Next
                End If
                code = code.Trim + CStr(hasta).Trim
                detTarjeta.Rows(Linea_2 - 1)("HastaCodigo") = code.Trim
                ' These columns receive the full first and last numbers, not only their last four
                ' digits.
                detTarjeta.Rows(Linea_2 - 1)("CuatroPrimero") = TextBox9.Text.Trim
                detTarjeta.Rows(Linea_2 - 1)("CuatroUltimo") = TextBox20.Text.Trim
                detTarjeta.Rows(Linea_2 - 1)("Anteriores") = 1
                detTarjeta.Rows(Linea_2 - 1)("Despues") = 1
                detTarjeta.Rows(Linea_2 - 1)("Estado") = 0
                Linea_2 = 0
                EstadoDetalle2 = 0
            Else
                ' New rows get Lin = row count + 1. They are filled through index lin − 1, which
                ' is the row just added, because Rows.Add appends at the end.
                Dim dtr_tarjeta As DataRow
                Dim lin As Integer = detTarjeta.Rows.Count + 1
                code = ""
                dtr_tarjeta = detTarjeta.NewRow
                dtr_tarjeta("Lin") = lin
                detTarjeta.Rows.Add(dtr_tarjeta)
                detTarjeta.Rows(lin - 1)("CodProducto") = TextBox6.Tag
                If Not CStr(desde).Trim.Length = TextBox9.Text.Trim.Length Then
                    contador_lenght = TextBox9.Text.Trim.Length - CStr(desde).Trim.Length
                    For contador_cont = 1 To contador_lenght
                        code = code + "0"
                    Next
                End If
                code = code.Trim + CStr(desde).Trim
                detTarjeta.Rows(lin - 1)("NumTpy") = TextBox9.Text.Trim
                detTarjeta.Rows(lin - 1)("Cantidad") = contador
                detTarjeta.Rows(lin - 1)("CantidadTotal") = CantidadAux
                detTarjeta.Rows(lin - 1)("DesdeCodigo") = code.Trim

                code = ""
                If Not CStr(hasta).Trim.Length = TextBox9.Text.Trim.Length Then
                    contador_lenght = TextBox9.Text.Trim.Length - CStr(hasta).Trim.Length
                    For contador_cont = 1 To contador_lenght
                        code = code + "0"
                    Next
                End If
                code = code.Trim + CStr(hasta).Trim
                detTarjeta.Rows(lin - 1)("HastaCodigo") = code.Trim
                detTarjeta.Rows(lin - 1)("CuatroPrimero") = TextBox9.Text.Trim
                detTarjeta.Rows(lin - 1)("CuatroUltimo") = TextBox20.Text.Trim
                detTarjeta.Rows(lin - 1)("Anteriores") = 1
                detTarjeta.Rows(lin - 1)("Despues") = 1
                detTarjeta.Rows(lin - 1)("Estado") = 0
            End If
            ' Rebinds and restyles the card grid, then puts the current cell on the first column
            ' of the last row. After an append, that row is the new one.
            Me.dgTarjeta.DataSource = detTarjeta
            MakeStyleTarjeta()
            Dim row As Integer = detTarjeta.Rows.Count - 1
            Dim column As Integer = 0
            Dim cell As New DataGridCell(row, column)
            dgTarjeta.CurrentCell = cell
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
End Namespace
