' Shows one finished hen production: header quantities and costs, a detail grid grouped by week,
' and actions to delete, restore or print it. The constructor builds the in-memory grid table
' before Limpiar clears it, then loads the gradient colours from ElriVo.xml. _Load sets the
' captions and calls CargarProduccionActual, which uses TxtMoneda5.Tag as the production key
' (Limpiar never clears it) and TextBox1.Tag and TextBox3.Tag as branch and lot. Delete and
' restore go through sentProduccionPollo and close the form on success. _Closing writes the
' colours cached by ColorChanged back to the same XML entries.
Imports System.Xml
Imports System.Drawing.Drawing2D
Imports BD.Gestion

Namespace Stock
Partial Public Class ProduccionFinalizadaGallina
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Single data-access object for this form; every load, delete, restore and return of the
    ''' production goes through it.
    ''' </summary>
    Dim sentProduccionPollo As New SentProduccionPollo.ProduccionPollo
    ''' <summary>
    ''' Colour names cached by ColorChanged for _Closing to save; they stay Nothing until a
    ''' ColorChanged event has run.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' String-typed table bound to dgProduccionActual. MakeTableProduccionActual creates it once
    ''' and CargarProduccionActual refills it. Week header rows carry Fecha = "", which the grid
    ''' handlers use to find and highlight them.
    ''' </summary>
    Dim dtProduccionActual As DataTable

    ''' <summary>
    ''' The order is required. The table must exist before Limpiar, because Limpiar clears its rows.
    ''' The colours are read before the form first paints.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'Llamada necesaria para el diseñador.
        InitializeComponent()
        ' Must come before Limpiar, which calls dtProduccionActual.Rows.Clear() and would fail on
        ' a Nothing table.
        MakeTableProduccionActual()
        Limpiar()
        Principal.AsignarEventos(Me)
        Configuraciones()
        Principal.ConfiguracionProduccion()
        ' Quantity and total fields show whole numbers. TxtMoneda6, 9, 11 and 12 hold unit costs
        ' and keep 5 decimals, the same precision CargarProduccionActual rounds unit costs to.
        TxtMoneda1.TxtMonedaDecimales = 0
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

    ''' <summary>
    ''' Repaints with the new colours, then caches both names for _Closing. The paint reads the
    ''' pickers directly, so refreshing before the fields update still shows the new gradient.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the plain background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim lgBrush As Brush = Nothing
        ' LinearGradientBrush throws on an empty rectangle, such as a minimized form's client
        ' area. The Catch drops the error, so that paint just leaves the background unfilled.
        Try
            lgBrush = New LinearGradientBrush(Me.ClientRectangle, _
                                               TopLeftColor.Color, _
                                               BottomRightColor.Color, _
                                               LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(lgBrush, Me.ClientRectangle)
        Catch
            'No hace falta generar excepciones  
        Finally
            ' Limpiar objetos grandes  
            If Not (lgBrush Is Nothing) Then
                ' The Finally disposes the brush whether or not FillRectangle succeeded.
                lgBrush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the table style on each resize because the Producto column width comes from the
    ''' form width. Errors from that rebuild are swallowed, so a failed rebuild keeps the old style.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            MakeDataStyle()
        Catch ex As Exception
        End Try

        ' Repaints so the gradient stretches over the new client rectangle.
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly. It walks the children of
    ''' configuration/Usuario and takes the add elements whose key is the form's Name followed by
    ''' "Color1" or "Color2". If configuration or Usuario is absent, the indexer yields Nothing and
    ''' the For Each throws. An add element without a key attribute also throws, on the Nothing that
    ''' GetNamedItem returns.
    ''' </summary>
    Private Sub Configuraciones()

        Dim Executing_Assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim AppName As String = Executing_Assembly.Location
        Dim filepath As String = AppName
        filepath = IO.Path.GetDirectoryName(AppName)

        'Referenciar al archivo .xml deseado 
        Dim fin As IO.FileInfo = New IO.FileInfo(filepath + "\ElriVo.xml")

        'Crear el xmldocument y cargar el archivo .xml 
        Dim doc As XmlDocument = New XmlDocument
        ' Load throws if ElriVo.xml is missing beside the executable, which makes the constructor
        ' fail.
        doc.Load(fin.FullName)

        'Recorrer los childnodes del documento .xml 
        For Each nodo As XmlNode In doc("configuration")("Usuario")
            ' Only add elements are considered; comments and other nodes under Usuario are
            ' skipped.
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color.FromName turns the stored name back into a colour. Setting the picker
                    ' here is what drives the gradient in OnPaintBackground.
                    Me.TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If

        Next 'nodo As XmlNode


    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones. It finds the same two keys and overwrites their value attributes
    ''' with the cached names. It only updates entries that already exist and never adds new ones,
    ''' so the XML must already contain both keys for the colours to persist.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim Executing_Assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim AppName As String = Executing_Assembly.Location
        Dim filepath As String = AppName
        filepath = IO.Path.GetDirectoryName(AppName)

        'Referenciar al archivo .xml deseado  
        Dim fin As IO.FileInfo = New IO.FileInfo(filepath + "\ElriVo.xml")

        'Crear el xmldocument y cargar el archivo .xml  
        Dim doc As XmlDocument = New XmlDocument
        ' Unlike Configuraciones, a failure to load here happens while the form is closing.
        doc.Load(fin.FullName)

        'Recorrer los childnodes del documento .xml  
        For Each nodo As XmlNode In doc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        Next 'nodo As XmlNode
        ' Saves over the same file that was read, so every other entry in it is kept as it was.
        doc.Save(fin.FullName)

    End Sub

    ''' <summary>
    ''' Attached to KeyPress in Texto; ASCII 27 is Escape, which closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Resets the header fields and empties the grid and its table. TxtMoneda5 is set to "" while
    ''' the other numeric fields get "0". Tags are left alone, so the production key survives.
    ''' TxtMoneda8 to 10 are reset separately by LimpiarProduccionActual.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        TxtMoneda1.Text = "0"
        TxtMoneda2.Text = "0"
        TxtMoneda3.Text = "0"
        TxtMoneda4.Text = "0"
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = "0"
        TxtMoneda7.Text = "0"
        TxtMoneda11.Text = "0"
        TxtMoneda12.Text = "0"
        TxtMoneda13.Text = "0"
        TxtMoneda14.Text = "0"
        TxtMoneda15.Text = "0"
        TxtMoneda16.Text = "0"
        TxtMoneda17.Text = "0"
        TxtMoneda18.Text = "0"
        TxtMoneda19.Text = "0"
        TxtMoneda20.Text = "0"
        Label2.Text = ""
        Label4.Text = ""
        Label15.Text = ""
        dgProduccionActual.TableStyles.Clear()
        dgProduccionActual.DataSource = Nothing
        ' Needs dtProduccionActual already created, which is why the constructor calls
        ' MakeTableProduccionActual first.
        dtProduccionActual.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Sets all captions, tooltips and highlight colours at load time. It hides TxtMoneda8 to 10,
    ''' which CargarProduccionActual uses only to format each detail row.
    ''' </summary>
    Private Sub Texto()
        Label11.Text = "Producción Nº"
        Label1.Text = "Sucursal"
        Label3.Text = "Producto"
        Label5.Text = "Inicio de Producción"
        Label6.Text = "Fin de Producción"
        Label19.Text = "Historial a partir de la Compra"
        Label7.Text = "Cantidad Comprada"
        Label8.Text = "Cantidad Muerta"
        Label9.Text = "Cantidad Transferida"
        Label18.Text = "Cantidad a Transferir"
        Label10.Text = "Cantidad en Producción"
        Label14.Text = "Moneda"
        Label16.Text = "Costo Inicial"
        Label17.Text = "Variación de Costo"
        Label12.Text = "Costo Final"
        Label13.Text = "Costo Total Actual"
        Label20.Text = "Costo por Compra"
        Label24.Text = "Costo por Gastos"
        Label21.Text = "Costo por Balanceados"
        Label22.Text = "Costo por Mortandad"
        Label23.Text = "Costo Total por Producción"
        LinkLabel3.Text = "Ficha de Producción Finalizada"
        TxtMoneda8.Visible = False
        TxtMoneda9.Visible = False
        TxtMoneda10.Visible = False

        Tool1.SetToolTip(cmdEliminar, "Elimina la Producción finalizada")
        Tool1.SetToolTip(cmdSalir, "Cierra la pantalla")

        Label10.ForeColor = Color.IndianRed
        Label23.ForeColor = Color.IndianRed
        Label13.ForeColor = Color.IndianRed
        Label19.ForeColor = Color.IndianRed

        ' Texto runs once per Load, so Salir is attached only once.
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Captions first, then data; CargarProduccionActual relies on the key tags already set on
    ''' TxtMoneda5, TextBox1 and TextBox3.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        CargarProduccionActual()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdReestablecerProduccion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReestablecerProduccion.Click
        ReestablecerProduccion()
    End Sub

    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Asks up to three warning questions before the final confirmation: production closed (end
    ''' date filled), transfers present (TxtMoneda3 &gt; 0), and mortality adjustments present
    ''' (TxtMoneda2 &gt; 0). Any No returns focus to the exit button and stops.
    ''' </summary>
    Private Sub Eliminar()

        ' verificar que la produccion no este cerrada
        If Not Fecha2.FechaCadena = "" Then
            If MsgBox("Esta Producción está cerrada. ¿Desea continuar?", _
                    MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Producción") = _
                    MsgBoxResult.No Then
                cmdSalir.Focus()
                Exit Sub
            End If
        End If

        ' verificar si existen transferencias
        If CDec(TxtMoneda3.Text) > 0 Then
            If MsgBox("Esta Producción tiene transferencias que serán eliminadas. ¿Desea continuar?", _
                    MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Producción") = _
                    MsgBoxResult.No Then
                cmdSalir.Focus()
                Exit Sub
            End If
        End If

        ' verificar si existen ajustes
        If CDec(TxtMoneda2.Text) > 0 Then
            If MsgBox("Esta Producción tiene ajustes por mortandad que serán eliminados. ¿Desea continuar?", _
                    MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Producción") = _
                    MsgBoxResult.No Then
                cmdSalir.Focus()
                Exit Sub
            End If
        End If

        If MsgBox("¿Está seguro de eliminar esta Producción?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + _
                MsgBoxStyle.DefaultButton1, "Producción finalizada de Gallinas") = MsgBoxResult.Yes Then
            ' TxtMoneda13 holds the birds still in branch stock, as computed in
            ' CargarProduccionActual. When it is non-zero they are returned first through
            ' DevolverProduccion. The deletion call then runs whatever that return reports.
            If Not CDec(TxtMoneda13.Text) = 0 Then
                DevolverProduccion()
            End If
            ' Deletes using the production key and number, branch and lot tags, Label2 text, and
            ' the user, company and the two product codes from Principal. Success shows a message
            ' and closes the form.
            If sentProduccionPollo.EliminarProduccionGallina(TxtMoneda5.Tag, TxtMoneda5.Text, TextBox1.Tag, TextBox3.Tag, Label2.Text, _
                        Principal.UsuCodigo, Principal.EmpCodigo, Principal.CODPOLLITO, Principal.CODPOLLO) = True Then
                Principal.Mensaje("Producción eliminada")
                Me.Close()
            Else
                Principal.Mensaje("Producción no fue eliminada", WinPopup1)
                cmdSalir.Focus()
            End If
        Else
            cmdSalir.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Single confirmation, then restores using TxtMoneda13.TxtMonedaBase as the quantity. It skips
    ''' the transfer and balance checks that ReestablecerProduccion makes.
    ''' </summary>
    Private Sub ReestablecerProduccional260821()

        If MsgBox("¿Está seguro de reestablecer esta Producción?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + _
                MsgBoxStyle.DefaultButton1, "") = MsgBoxResult.Yes Then
            If sentProduccionPollo.ReestablecerProduccionGallina(TxtMoneda5.Tag, TxtMoneda5.Text, TextBox1.Tag, TextBox3.Tag, Label2.Text, _
                        Principal.UsuCodigo, Principal.EmpCodigo, Principal.CODPOLLITO, Principal.CODPOLLO, TxtMoneda13.TxtMonedaBase) = True Then
                Principal.Mensaje("Producción reestablecida")
                Me.Close()
            Else
                Principal.Mensaje("Producción no fue reestablecida", WinPopup1)
                cmdSalir.Focus()
            End If
        Else
            cmdSalir.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Picks one of three paths from the stock on hand (TxtMoneda13), the transferred count
    ''' (TxtMoneda3) and a balance computed in the database. Nothing happens when TxtMoneda13 is
    ''' empty. Nothing happens either when transfers exist but the balance is negative, or when the
    ''' balance is zero with no transfers.
    ''' </summary>
    Private Sub ReestablecerProduccion()

        Dim nCodigo As Long
        Dim LineaNumero As Long
        Dim nCodigo1 As Long
        Dim prStock As Decimal

        ' verificar que existe cantidad a transferir
        If Not TxtMoneda13.Text.Equals("") Then
            ' Path 1: birds remain in stock and none were transferred, so the production is
            ' restored with the current stock quantity.
            If CDec(TxtMoneda13.Text) > 0 And CDec(TxtMoneda3.Text) = 0 Then
                If MsgBox("¿Está seguro de reestablecer esta Producción?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + _
                        MsgBoxStyle.DefaultButton1, "") = MsgBoxResult.Yes Then
                    If sentProduccionPollo.ReestablecerProduccionGallina(TxtMoneda5.Tag, TxtMoneda5.Text, TextBox1.Tag, TextBox3.Tag, Label2.Text, _
                                Principal.UsuCodigo, Principal.EmpCodigo, Principal.CODPOLLITO, Principal.CODPOLLO, TxtMoneda13.TxtMonedaBase) = True Then
                        Principal.Mensaje("Producción reestablecida")
                        Me.Close()
                    Else
                        Principal.Mensaje("Producción no fue reestablecida", WinPopup1)
                        cmdSalir.Focus()
                    End If
                Else
                    cmdSalir.Focus()
                End If
            Else
                ' Path 2 needs transfers and a balance of exactly zero: purchased − dead −
                ' transferred − stock on hand. Example: 1000 bought, 50 dead, 900 transferred, 50
                ' in stock gives 1000−50−900−50 = 0. Path 1 fails there because TxtMoneda3 is 900,
                ' so this path is taken. The stock text is pasted into the SQL expression, so it
                ' must be a plain number.
                If CDec(TxtMoneda3.Text) > 0 And CDec(Principal.funcion.Descripcion_Tabla_Decimal _
                      ("(P.CANTIDADCOMPRADA - P.CANTIDADMUERTA - P.CANTIDADTRANSFERIDA - " & TxtMoneda13.Text.Trim & ")", _
                      "PRODUCCIONGALLINA", "CODPRODUCCION", TxtMoneda5.Tag)) = Decimal.Zero Then

                    ' buscar el último envío.
                    LineaNumero = Principal.funcion.Validar_Tabla_Especial("LINEANUMERO", "PRODUCCIONGALLINADETALLE", _
                            "CODTRANSFERENCIA IS NOT NULL AND CODPRODUCCION = " & TxtMoneda5.Tag & " AND FECHA = " & _
                            "(SELECT MAX(FECHA) FROM PRODUCCIONGALLINADETALLE " & _
                            " WHERE CODPRODUCCION = " & TxtMoneda5.Tag & _
                            " AND CODTRANSFERENCIA IS NOT NULL AND CODPRODUCTO = " & Principal.CODPOLLO & " ) AND CODPRODUCTO ", _
                            Principal.CODPOLLO)

                    ' Fetches the transfer code of the last shipment line found just above. It
                    ' returns 0 when no shipped line exists, which leads to the "must exist a
                    ' quantity" message.
                    nCodigo1 = Principal.funcion.Validar_Tabla_Especial("CODTRANSFERENCIA", "PRODUCCIONGALLINADETALLE", _
                                                                       " LINEANUMERO = " & LineaNumero & " AND CODPRODUCCION = " & TxtMoneda5.Tag & " AND CODPRODUCTO ", _
                                                                       Principal.CODPOLLO)

                    If nCodigo1 > 0 Then ' Descargar los datos para recuperar la producción
                        If MsgBox("¿Está seguro de reestablecer esta Producción?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + _
                            MsgBoxStyle.DefaultButton1, "") = MsgBoxResult.Yes Then
                            If MsgBox("El Sistema eliminará el último envío al matadero. ¿Desea continuar?", MsgBoxStyle.YesNo + _
                                   MsgBoxStyle.Question + MsgBoxStyle.DefaultButton1, "Producción finalizada de Gallinas") = MsgBoxResult.Yes Then

                                ' Quantity of that last shipment. After the shipment is deleted,
                                ' this becomes the quantity the production is restored with.
                                prStock = Principal.funcion.Descripcion_Tabla_Decimal("CANTIDAD", "PRODUCCIONGALLINADETALLE", _
                                    "CODTRANSFERENCIA = " & nCodigo1 & " AND LINEANUMERO ", LineaNumero)

                                ' A positive result means the transfer was already taken into a
                                ' slaughterhouse production, so deleting it is refused and nothing
                                ' else runs.
                                If Principal.funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONMATADEROINGRESO", "CODTRANSFERENCIA = " & _
                                        nCodigo1 & " ---", "", Principal.EmpCodigo) > 0 Then
                                    MsgBox("La transferencia forma parte de una producción del Matadero, por lo tanto esta línea no puede ser eliminada.", MsgBoxStyle.Critical, "Producción actual de Pollos")
                                Else
                                    ' eliminar el último envío.
                                    If sentProduccionPollo.EliminarEnvioMataderoGallina _
                                        (TxtMoneda5.Tag, TextBox3.Tag, nCodigo1, prStock, TxtMoneda5.Text, _
                                         TextBox1.Tag, Label2.Text, Principal.UsuCodigo, Principal.EmpCodigo, Principal.CODPOLLITO, Principal.CODPOLLO) = True Then
                                        ' Passes prStock as text. CStr uses the current culture,
                                        ' so the dots are removed and a comma turned into a
                                        ' decimal point. Example: with a comma decimal culture,
                                        ' 1234,5 becomes "1234.5".
                                        If sentProduccionPollo.ReestablecerProduccionGallina(TxtMoneda5.Tag, TxtMoneda5.Text, TextBox1.Tag, TextBox3.Tag, Label2.Text, _
                                                    Principal.UsuCodigo, Principal.EmpCodigo, Principal.CODPOLLITO, Principal.CODPOLLO, CStr(prStock).Replace(".", "").Replace(",", ".")) = True Then
                                            Principal.Mensaje("Producción reestablecida")
                                            Me.Close()
                                        Else
                                            Principal.Mensaje("Producción no fue reestablecida", WinPopup1)
                                            cmdSalir.Focus()
                                        End If
                                    Else
                                        Principal.Mensaje("Línea no fue eliminada", WinPopup1)
                                        cmdSalir.Focus()
                                    End If
                                End If
                            Else
                                ' Reached when the user declines deleting the last shipment. After
                                ' the message, the production is still restored through the
                                ' no-transfer variant, which gets only the key, number, user and
                                ' company.
                                MsgBox("Para reestablecer una Producción debe existir una cantidad a transferir.", MsgBoxStyle.Information, "Producción finalizada de Pollos")
                                cmdSalir.Focus()

                                If sentProduccionPollo.ReestablecerProduccionSinTransferenciaGallina(TxtMoneda5.Tag, TxtMoneda5.Text, Principal.UsuCodigo, Principal.EmpCodigo) = True Then
                                    Principal.Mensaje("Producción reestablecida")
                                    Me.Close()
                                Else
                                    Principal.Mensaje("Producción no fue reestablecida", WinPopup1)
                                    cmdSalir.Focus()
                                End If
                            End If
                        Else
                            cmdSalir.Focus()
                        End If
                    Else
                        MsgBox("Para reestablecer una Producción debe existir una cantidad a transferir.", MsgBoxStyle.Information, "Producción finalizada de Pollos")
                        cmdSalir.Focus()
                    End If
                Else
                    ' Path 3: a positive balance means the card shows transfers not yet applied to
                    ' stock. The user is only told to check it; nothing is changed.
                    If CDec(Principal.funcion.Descripcion_Tabla_Decimal _
                            ("(P.CANTIDADCOMPRADA - P.CANTIDADMUERTA - P.CANTIDADTRANSFERIDA - " & TxtMoneda13.Text.Trim & ")", _
                            "PRODUCCIONGALLINA", "CODPRODUCCION", TxtMoneda5.Tag)) > Decimal.Zero Then
                        MsgBox("Existen transferencias no aplicadas en la ficha que estan afectando el STOCK. Favor verifique.", MsgBoxStyle.Information, "Producción finalizada de Pollos")
                        cmdSalir.Focus()
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the stock still on hand (TxtMoneda13) with the production, branch and lot data. Zero
    ''' stock stops early with a message.
    ''' </summary>
    Private Sub DevolverProduccion()

        If CDec(TxtMoneda13.Text) = 0 Then
            Principal.Mensaje("Esta Producción no tiene transferencias pendientes", WinPopup1)
            cmdSalir.Focus()
            Exit Sub
        End If

        If sentProduccionPollo.DevolverProduccionGallina(TxtMoneda5.Tag, TxtMoneda5.Text, Principal.CODPOLLO, Principal.CODPOLLITO, TxtMoneda13.Text, _
                                                    TextBox1.Tag, TextBox1.Text, TextBox3.Tag, _
                                                    Principal.UsuCodigo, Principal.EmpCodigo) = True Then
            ' Setting DialogResult closes the form only when it was opened with ShowDialog.
            ' Eliminar calls Close itself after deleting anyway.
            DialogResult = Windows.Forms.DialogResult.OK
            Principal.Mensaje("Proceso finalizado correctamente", WinPopup1)
        Else
            Principal.Mensaje("Proceso no finalizado", WinPopup1)
        End If


    End Sub

    ''' <summary>
    ''' Keeps focus off the read-only grid while scrolling.
    ''' </summary>
    Private Sub dgProductos_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgProduccionActual.Scroll
        cmdSalir.Focus()
    End Sub

    ''' <summary>
    ''' Rebinds the table and selects every week header row (Fecha = ""). It then moves the current
    ''' cell to the last row, restoring the highlight a click may change. With an empty table the
    ''' grid is unbound and its style dropped. Errors are ignored and focus always ends on the exit
    ''' button.
    ''' </summary>
    Private Sub dgProductos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgProduccionActual.Click

        ' Recorrer las filas del datagrig para ubicar los movimientos relacionado al pedido seleccionado
        Dim Linea As Integer
        Dim Index As Integer

        Try
            If dtProduccionActual.Rows.Count <> 0 Then
                dgProduccionActual.DataSource = dtProduccionActual

                For Linea = 0 To dtProduccionActual.Rows.Count - 1
                    ' Header rows are the only ones written with an empty Fecha; detail rows get
                    ' the date from the database.
                    If dtProduccionActual.Rows(Linea)("Fecha") = "" Then
                        dgProduccionActual.Select(Linea)
                    End If
                Next

                ' Always lands on the last row, whether that is a detail line or a header.
                Index = dtProduccionActual.Rows.Count - 1
                Dim yy As New DataGridCell(Index, 0)
                dgProduccionActual.CurrentCell = yy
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
    ''' Same restore as the Click handler, run again on MouseUp, so the week headers stay selected
    ''' after a mouse action on the grid.
    ''' </summary>
    Private Sub dgProductos_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgProduccionActual.MouseUp

        ' Recorrer las filas del datagrig para ubicar los movimientos relacionado al pedido seleccionado
        Dim Linea As Integer
        Dim Index As Integer

        Try
            If dtProduccionActual.Rows.Count <> 0 Then
                dgProduccionActual.DataSource = dtProduccionActual

                For Linea = 0 To dtProduccionActual.Rows.Count - 1
                    If dtProduccionActual.Rows(Linea)("Fecha") = "" Then
                        dgProduccionActual.Select(Linea)
                    End If
                Next

                Index = dtProduccionActual.Rows.Count - 1
                Dim yy As New DataGridCell(Index, 0)
                dgProduccionActual.CurrentCell = yy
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
    ''' Reads the header row, then rebuilds dtProduccionActual from the detail lines, inserting a
    ''' week header row whenever a line falls past the current 7-day limit. It totals COSTOTOTAL by
    ''' movement type into the cost fields. The Finally always applies the grid style and binds
    ''' whatever rows were built.
    ''' </summary>
    Public Sub CargarProduccionActual()

        Dim dtProduccion As DataTable
        Dim Fila As Integer
        Dim Semana As Integer
        Dim SaveFecha As Date
        Dim tCantidadCompra As Decimal = 0
        Dim tCantidadMovimiento As Decimal = 0
        Dim tCantidadGastos As Decimal = 0
        Dim tCantidadBalanceados As Decimal = 0
        Dim tCantidadMortandad As Decimal = 0
        Dim tCantidadDevolucion As Decimal = 0
        Dim tCantidadAjustePositivo As Decimal = 0

        ' Only the first returned row is used; when no row comes back the header fields keep their
        ' previous values.
        dtProduccion = sentProduccionPollo.DsProduccionActualGallina(TxtMoneda5.Tag)
        If dtProduccion.Rows.Count > 0 Then

            TxtMoneda1.TextoSQL(CDec(dtProduccion.Rows(0)("CANTIDADCOMPRADA")))
            TxtMoneda19.TextoSQL(CDec(dtProduccion.Rows(0)("CANTIDADDEVUELTA")))
            TxtMoneda2.TextoSQL(CDec(dtProduccion.Rows(0)("CANTIDADMUERTA")))
            TxtMoneda3.TextoSQL(CDec(dtProduccion.Rows(0)("CANTIDADTRANSFERIDA")))
            TxtMoneda11.TextoSQL(CDec(dtProduccion.Rows(0)("COSTOINICIAL")))
            ' Variation is TxtMoneda6 minus the initial cost just loaded, using TxtMoneda6 as it
            ' currently stands.
            TxtMoneda12.TextoSQL(CDec(TxtMoneda6.Text) - CDec(TxtMoneda11.Text))

            ' Stock on hand is the sum of CANTIDAD in PRODUCTOSUCURSAL for the CODPOLLO product in
            ' this branch and lot, with ISNULL making it 0 when there are no rows. Eliminar,
            ' ReestablecerProduccion and DevolverProduccion all decide on this value.
            TxtMoneda13.TextoSQL(CDec(Principal.funcion.Descripcion_Tabla("''), ISNULL(SUM(CANTIDAD), 0", _
                "PRODUCTOSUCURSAL", "CODPRODUCTO = " & Principal.CODPOLLO & " AND CODSUCLOTE = " & TextBox3.Tag & _
                " AND CODSUCURSAL = " & TextBox1.Tag & " ---", TextBox1.Tag, Principal.EmpCodigo)))
        End If
        dtProduccion.Clear()

        dtProduccion = sentProduccionPollo.DsProduccionActualDetalleGallina(TxtMoneda5.Tag, Principal.CODPOLLITO, Principal.CODPOLLO)

        ' Blanks the three formatting fields before the first row.
        LimpiarProduccionActual()
        Try

            For Fila = 0 To dtProduccion.Rows.Count - 1
                ' The first line opens week 1 and sets the limit to its date plus 7. Example:
                ' first line on day 0 gives a limit of day 7, so a line on day 7 is still week 1.
                If Fila = 0 Then
                    Semana = 1

                    SaveFecha = CDate(dtProduccion.Rows(Fila)("Fecha")).AddDays(7)

                    dtProduccionActual.Rows.Add(dtProduccionActual.NewRow)
                    dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("Lin") = ""
                    dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("Orden") = ""
                    dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("Fecha") = ""
                    dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("Tipo") = ""
                    dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("Comprobante") = ""
                    dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("Numero") = ""
                    dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("CodigoBarra") = ""
                    dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("Producto") = vbCrLf & "S E M A N A  Nº " & Semana
                    dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("Moneda") = ""
                    dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("Cantidad") = ""
                    dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("CostoUnitario") = ""
                    dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("CostoTotal") = ""
                Else
                    ' Adds a header for each 7-day step until the line fits, so empty weeks still
                    ' get a header. Example: limit day 7, line on day 16 adds week 2 (limit 14),
                    ' then week 3 (limit 21). Lines must arrive in date order; an earlier date
                    ' never goes back a week.
                    Do While CDate(dtProduccion.Rows(Fila)("Fecha")) > SaveFecha
                        Semana = Semana + 1

                        SaveFecha = SaveFecha.AddDays(7)

                        dtProduccionActual.Rows.Add(dtProduccionActual.NewRow)
                        dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("Lin") = ""
                        dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("Orden") = ""
                        dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("Fecha") = ""
                        dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("Tipo") = ""
                        dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("Comprobante") = ""
                        dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("Numero") = ""
                        dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("CodigoBarra") = ""
                        dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("Producto") = vbCrLf & "S E M A N A  Nº " & Semana
                        dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("Moneda") = ""
                        dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("Cantidad") = ""
                        dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("CostoUnitario") = ""
                        dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("CostoTotal") = ""
                    Loop
                End If

                ' Adds the detail row numbered from 1 in data order; header rows are not counted.
                dtProduccionActual.Rows.Add(dtProduccionActual.NewRow)
                dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("Lin") = Fila + 1
                dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("Orden") = dtProduccion.Rows(Fila)("LINEANUMERO")
                dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("Fecha") = dtProduccion.Rows(Fila)("FECHA")
                dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("Tipo") = dtProduccion.Rows(Fila)("TIPO")
                dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("Comprobante") = dtProduccion.Rows(Fila)("COMPROBANTE")
                dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("Numero") = dtProduccion.Rows(Fila)("NUMERO")
                dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("CodigoBarra") = dtProduccion.Rows(Fila)("CODIGOBARRA")
                dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("Producto") = dtProduccion.Rows(Fila)("PRODUCTO")
                dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("Moneda") = dtProduccion.Rows(Fila)("MONEDA")
                ' The hidden TxtMoneda8 to 10 format quantity (0 decimals), unit cost (5) and
                ' total (0). Their Text is copied into the string columns, so the grid and the
                ' report show the control's formatting.
                TxtMoneda8.TextoSQL(CStr(Math.Round(CDec(dtProduccion.Rows(Fila)("CANTIDAD")), 0)))
                TxtMoneda9.TextoSQL(CStr(Math.Round(CDec(dtProduccion.Rows(Fila)("COSTO")), 5)))
                TxtMoneda10.TextoSQL(CStr(Math.Round(CDec(dtProduccion.Rows(Fila)("COSTOTOTAL")), 0)))
                dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("Cantidad") = TxtMoneda8.Text
                dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("CostoUnitario") = TxtMoneda9.Text
                dtProduccionActual.Rows(dtProduccionActual.Rows.Count - 1)("CostoTotal") = TxtMoneda10.Text

                ' Only these seven TIPO values add to a total; lines of any other type appear in
                ' the grid but in no cost field.
                Select Case dtProduccion.Rows(Fila)("TIPO")
                    Case "COMPRA DE POLLITOS"
                        tCantidadCompra = tCantidadCompra + CDec(dtProduccion.Rows(Fila)("COSTOTOTAL"))
                    Case "TRANSFERENCIA INICIAL"
                        tCantidadMovimiento = tCantidadMovimiento + CDec(dtProduccion.Rows(Fila)("COSTOTOTAL"))
                    Case "DEVOLUCION DE POLLITOS"
                        tCantidadDevolucion = tCantidadDevolucion + CDec(dtProduccion.Rows(Fila)("COSTOTOTAL"))
                    Case "GASTOS VARIOS"
                        tCantidadGastos = tCantidadGastos + CDec(dtProduccion.Rows(Fila)("COSTOTOTAL"))
                    Case "ENVIO DE BALANCEADOS"
                        tCantidadBalanceados = tCantidadBalanceados + CDec(dtProduccion.Rows(Fila)("COSTOTOTAL"))
                    Case "AJUSTE POR MORTANDAD"
                        tCantidadMortandad = tCantidadMortandad + CDec(dtProduccion.Rows(Fila)("COSTOTOTAL"))
                    Case "AJUSTE POSITIVO DE AVES"
                        tCantidadAjustePositivo = tCantidadAjustePositivo + CDec(dtProduccion.Rows(Fila)("COSTOTOTAL"))
                End Select
                ' Blanks the formatting fields so the next row starts empty.
                LimpiarProduccionActual()
            Next

            ' Purchases and the initial transfer are shown together as the purchase cost.
            TxtMoneda14.TextoSQL(CStr(Math.Round(tCantidadCompra + tCantidadMovimiento, 0)))
            TxtMoneda20.TextoSQL(CStr(Math.Round(tCantidadDevolucion, 0)))
            TxtMoneda18.TextoSQL(CStr(Math.Round(tCantidadGastos, 0)))
            TxtMoneda15.TextoSQL(CStr(Math.Round(tCantidadBalanceados, 0)))
            TxtMoneda16.TextoSQL(CStr(Math.Round(tCantidadMortandad, 0)))
            ' Total = purchase + initial transfer − returns + expenses + feed + positive
            ' adjustments − mortality. Example: 1000 + 200 − 50 + 100 + 300 + 20 − 70 = 1500.
            ' Positive adjustments have no field of their own and appear only here.
            TxtMoneda17.TextoSQL(CStr(Math.Round(tCantidadCompra + tCantidadMovimiento - tCantidadDevolucion + tCantidadGastos + tCantidadBalanceados _
                               + tCantidadAjustePositivo - tCantidadMortandad, 0)))

        Catch ex As Exception
            ' A failing row stops the loop. Rows already added stay, and the totals keep their
            ' earlier values because they are set after the loop.
            MsgBox(ex.ToString)
        Finally
            ' Applies the style before binding so the grid uses the mapped columns. It then
            ' repeats the header-highlight logic of the grid handlers, selecting every week row
            ' and making the last row current.
            dtProduccion.Rows.Clear()
            MakeDataStyle()
            Try
                If dtProduccionActual.Rows.Count <> 0 Then
                    dgProduccionActual.DataSource = dtProduccionActual

                    For Fila = 0 To dtProduccionActual.Rows.Count - 1
                        If dtProduccionActual.Rows(Fila)("Fecha") = "" Then
                            dgProduccionActual.Select(Fila)
                        End If
                    Next

                    Dim Index As Integer = dtProduccionActual.Rows.Count - 1
                    Dim yy As New DataGridCell(Index, 0)
                    dgProduccionActual.CurrentCell = yy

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
    ''' Every column is String so header rows can hold "" in Fecha and the number columns. The
    ''' detail rows get preformatted text. The table name must equal the MappingName set in
    ''' MakeDataStyle.
    ''' </summary>
    Private Sub MakeTableProduccionActual()

        dtProduccionActual = New DataTable("dtProduccionActual")

        Dim ccLinea As New DataColumn("Lin", GetType(System.String))
        Dim c0 As New DataColumn("Orden", GetType(System.String))
        Dim c1 As New DataColumn("Fecha", GetType(System.String))
        Dim c2 As New DataColumn("Tipo", GetType(System.String))
        Dim c3 As New DataColumn("Comprobante", GetType(System.String))
        Dim c4 As New DataColumn("Numero", GetType(System.String))
        Dim c5 As New DataColumn("CodigoBarra", GetType(System.String))
        Dim c6 As New DataColumn("Producto", GetType(System.String))
        Dim c7 As New DataColumn("Moneda", GetType(System.String))
        Dim c8 As New DataColumn("Cantidad", GetType(System.String))
        Dim c9 As New DataColumn("CostoUnitario", GetType(System.String))
        Dim c10 As New DataColumn("CostoTotal", GetType(System.String))

        dtProduccionActual.Columns.Add(ccLinea)
        dtProduccionActual.Columns.Add(c0)
        dtProduccionActual.Columns.Add(c1)
        dtProduccionActual.Columns.Add(c2)
        dtProduccionActual.Columns.Add(c3)
        dtProduccionActual.Columns.Add(c4)
        dtProduccionActual.Columns.Add(c5)
        dtProduccionActual.Columns.Add(c6)
        dtProduccionActual.Columns.Add(c7)
        dtProduccionActual.Columns.Add(c8)
        dtProduccionActual.Columns.Add(c9)
        dtProduccionActual.Columns.Add(c10)

    End Sub

    ''' <summary>
    ''' Builds a fresh non-sortable style and replaces any existing one. Sorting is off so the week
    ''' headers stay above their lines.
    ''' </summary>
    Private Sub MakeDataStyle()

        Dim TableStyle As New DataGridTableStyle
        ' Must match the DataTable name given in MakeTableProduccionActual, or the grid falls back
        ' to default columns.
        TableStyle.MappingName = "dtProduccionActual"
        TableStyle.AllowSorting = False

        Dim myCol As DataGridTextBoxColumn
        myCol = New DataGridTextBoxColumn
        myCol.MappingName = "Lin"
        myCol.HeaderText = "Nº"
        myCol.Width = 30
        TableStyle.GridColumnStyles.Add(myCol)

        myCol = New DataGridTextBoxColumn
        myCol.MappingName = "Orden"
        myCol.HeaderText = "Orden"
        myCol.Width = 50
        TableStyle.GridColumnStyles.Add(myCol)

        myCol = New DataGridTextBoxColumn
        myCol.MappingName = "Fecha"
        myCol.HeaderText = "Fecha"
        myCol.Width = 80
        TableStyle.GridColumnStyles.Add(myCol)

        ' Declared as Object, so its properties are resolved at run time by late binding.
        Dim myColMT As Object = New DataGridTextMultiColumn
        myColMT.MappingName = "Tipo"
        myColMT.HeaderText = "Tipo"
        myColMT.Width = 110
        TableStyle.GridColumnStyles.Add(myColMT)

        myCol = New DataGridTextBoxColumn
        myCol.MappingName = "Comprobante"
        myCol.HeaderText = "Comp."
        myCol.Width = 50
        TableStyle.GridColumnStyles.Add(myCol)

        myCol = New DataGridTextBoxColumn
        myCol.MappingName = "Numero"
        myCol.HeaderText = "Número"
        myCol.Width = 80
        TableStyle.GridColumnStyles.Add(myCol)

        myCol = New DataGridTextBoxColumn
        myCol.MappingName = "CodigoBarra"
        myCol.HeaderText = "Producto"
        myCol.Width = 60
        TableStyle.GridColumnStyles.Add(myCol)

        myColMT = New DataGridTextMultiColumn
        myColMT.MappingName = "Producto"
        myColMT.HeaderText = ""
        ' The other columns add up to 810 px, so form width minus 880 leaves 70 px for the row
        ' header, borders and scrollbar. Example: a 1280 px form gives Producto 400 px.
        myColMT.Width = (Me.Width) - 880
        TableStyle.GridColumnStyles.Add(myColMT)

        myCol = New DataGridTextBoxColumn
        myCol.MappingName = "Cantidad"
        myCol.HeaderText = "Cantidad"
        myCol.Width = 80
        myCol.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        TableStyle.GridColumnStyles.Add(myCol)

        myCol = New DataGridTextBoxColumn
        myCol.MappingName = "Moneda"
        myCol.HeaderText = "Moneda"
        myCol.Width = 70
        TableStyle.GridColumnStyles.Add(myCol)

        myCol = New DataGridTextBoxColumn
        myCol.MappingName = "CostoUnitario"
        myCol.HeaderText = "Costo"
        myCol.Width = 100
        myCol.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        TableStyle.GridColumnStyles.Add(myCol)

        myCol = New DataGridTextBoxColumn
        myCol.MappingName = "CostoTotal"
        myCol.HeaderText = "Total"
        myCol.Width = 100
        myCol.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        TableStyle.GridColumnStyles.Add(myCol)

        ' 40 px leaves room for the line break that every week header text starts with.
        TableStyle.PreferredRowHeight = 40
        TableStyle.GridLineColor = System.Drawing.Color.Gray
        TableStyle.SelectionBackColor = System.Drawing.Color.Gray

        ' The grid only displays data.
        dgProduccionActual.ReadOnly = True

        dgProduccionActual.TableStyles.Clear()
        dgProduccionActual.TableStyles.Add(TableStyle)

    End Sub

    ''' <summary>
    ''' Clears the three hidden formatting fields used per detail row.
    ''' </summary>
    Private Sub LimpiarProduccionActual()
        TxtMoneda8.ResetText()
        TxtMoneda9.ResetText()
        TxtMoneda10.ResetText()
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        Imprimir()
    End Sub

    ''' <summary>
    ''' Opens a maximized report viewer kept in Principal.Ver. Its data comes from the header fields
    ''' and the current dtProduccionActual, week header rows included. Each print replaces the
    ''' viewer and report held in Principal.
    ''' </summary>
    Private Sub Imprimir()

        Principal.Ver = New VerInformes
        Principal.reporte = New Reportes.infProduccionFinalizadaPolloDetalle
        Principal.reporte.SetDataSource(Principal.informe.infProduccionFinalizadaPolloDetalle(TxtMoneda5.Text, Label2.Text, _
                    TextBox3.Text, Label4.Text, Fecha1.Text, Fecha2.Text, TxtMoneda1.Text, TxtMoneda2.Text, TxtMoneda3.Text, _
                    TxtMoneda13.Text, TxtMoneda4.Text, Label15.Text, TxtMoneda11.Text, TxtMoneda12.Text, TxtMoneda6.Text, _
                    TxtMoneda7.Text, TxtMoneda14.Text, TxtMoneda18.Text, TxtMoneda15.Text, TxtMoneda16.Text, _
                    TxtMoneda17.Text, dtProduccionActual))
        Principal.Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Principal.Ver.MyCrystalReportViewer1.ReportSource = Principal.reporte
        Principal.Ver.WindowState = FormWindowState.Maximized
        Principal.Ver.Show()

    End Sub

    Private Sub Label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.Click

    End Sub
End Class
End Namespace
