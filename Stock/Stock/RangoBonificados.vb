' Lets the user bound a report of discounted sale lines by branch, client, product barcode,
' supplier, seller, route and sale date, and choose a currency and rate, then turns those fields
' into SQL filter text. On load the form styles its direct child controls, fills defaults (the
' session branch at both ends of the branch range, today as the upper date, the priority currency
' and its rate for that date), sets captions and applies the saved window state and colours.
' Mostrar validates every from/to pair, rebuilds condiciones and runs ControlCargaVentas. Arrow
' keys, Enter and '*' drive navigation and lookups, and closing writes the window settings back.
Imports System.Reflection
Imports System.IO
Imports System.Xml
Imports SentInformes.Informes

Namespace stock
''' <summary>
''' Filter screen for the discounted products report. It checks the ranges, builds condiciones for
''' ControlCargaVentas and keeps window state and colours in ElriVo.xml.
''' </summary>
Partial Public Class RangoBonificados
    Dim SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Rebuilt from empty by ArmarCondicion on every Mostrar click. Each fragment starts with AND,
    ''' so the text is only valid SQL when placed after an earlier predicate.
    ''' </summary>
    Dim condiciones As String = ""
    Dim orden As String = ""
    Dim existencia As Long = 0, costo As Long = 0, moneda_informe As Long = 0
    Dim fecha_ingreso As Boolean
    Dim ann As New Funcion.Sistema
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    Dim Color1, Color2 As String
    ''' <summary>
    ''' Set by DecimalMoneda from the chosen currency's DECIMALES column: 0 when that column reads
    ''' "0", otherwise CANDECIMALESIMPORTE.
    ''' </summary>
    Dim canDecimales As Integer
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh makes OnPaintBackground repaint the gradient at once with the newly chosen
        ' colour.
        Me.Refresh()
        ' For a known colour, Name gives text such as SteelBlue, which Funcion.AColor reads back
        ' in Configuraciones.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area as a diagonal gradient from TopLeftColor to BottomRightColor in
    ''' place of a flat background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim b As Brush = Nothing
        Try
            ' A zero-sized client rectangle, as when the window is minimized, makes
            ' LinearGradientBrush throw. The empty Catch absorbs that, so nothing is painted on
            ' that pass.
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            ' Disposing in Finally releases the GDI+ brush even when FillRectangle failed. b is
            ' still Nothing when the constructor itself threw.
            If Not b Is Nothing Then b.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is computed from the client size, so every resize forces a full repaint.
    ''' Without it only newly exposed strips would be painted, using the old geometry.
    ''' </summary>
    Private Sub Linea_Resize(ByVal sender As Object, _
 ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Applies the stored window state and background colours from ElriVo.xml.
    ''' </summary>
    Sub Configuraciones()
        ' The file is looked for beside the running assembly, not in the working directory, so the
        ' form finds it whichever folder it was started from.
        Dim appActual As [Assembly] = _
                  [Assembly].GetExecutingAssembly()

        Dim rutaAppactual As String = appActual.Location
        Dim DirApp As String = rutaAppactual

        'Obtener solo la ruta de la aplicacion
        DirApp = Path.GetDirectoryName(rutaAppactual)

        Dim FileCfg As New FileInfo(DirApp & "\ElriVo.xml")

        Dim xmlDoc As New XmlDocument()
        ' Load throws if ElriVo.xml is missing or malformed. Nothing in this method catches it, so
        ' the exception reaches the Load handler.
        xmlDoc.Load(FileCfg.FullName)
        Dim nodo As XmlNode

        ' Walks the children of configuration/Usuario. If either element is absent, the indexer
        ' yields Nothing and the For Each fails with a NullReferenceException.
        For Each nodo In xmlDoc("configuration")("Usuario")
            ' Only add elements are read. Each must carry both key and value attributes, or
            ' GetNamedItem returns Nothing and .Value throws.
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "FacturaVenta" Then
                    ' Any value other than exactly "1", including "0" or blank, leaves the window
                    ' in Normal state.
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "FacturaVentaColor1" Then
                    ' AColor turns the stored text back into a Color. The text is whatever
                    ' Color.Name produced the last time the form was closed.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "FacturaVentaColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Writes the current window state and colours back to ElriVo.xml as the form closes.
    ''' </summary>
    Private Sub Linea_Closing( _
      ByVal sender As Object, _
      ByVal e As System.ComponentModel.CancelEventArgs) _
      Handles MyBase.Closing

        ' This is the same path lookup as in Configuraciones, so reading and writing touch the
        ' same file.
        Dim appActual As [Assembly] = _
        [Assembly].GetExecutingAssembly()

        Dim rutaAppactual As String = appActual.Location
        Dim DirApp As String = rutaAppactual

        'Obtener solo la ruta de la aplicacion
        DirApp = Path.GetDirectoryName(rutaAppactual)

        Dim FileCfg As New FileInfo(DirApp & "\ElriVo.xml")

        Dim xmlDoc As New XmlDocument()
        xmlDoc.Load(FileCfg.FullName)
        Dim nodo As XmlNode

        ' Entries are only updated in place. If a key is missing from the file nothing is added,
        ' so that setting is neither saved nor restored.
        For Each nodo In xmlDoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "FacturaVenta" Then
                    ' Minimized counts as not maximized, so a window closed while minimized
                    ' reopens Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "FacturaVentaColor1" Then
                    ' The names are read from the pickers, as ColorChanged does.
                    nodo.Attributes.GetNamedItem("value").Value = TopLeftColor.Color.Name.ToString
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "FacturaVentaColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = BottomRightColor.Color.Name.ToString
                End If

            End If
        Next

        ' Save rewrites the whole document and keeps every other entry as loaded. It runs on every
        ' close, even when nothing changed.
        xmlDoc.Save(FileCfg.FullName)

    End Sub
    ''' <summary>
    ''' Styles the direct children of elControl by their runtime type name and hooks Salir to each
    ''' of them. Only one level is visited, so controls inside a container such as GroupBox1 get
    ''' neither the font nor the Escape handler from this loop.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFunc As New Funcion.Funcion
        Dim TamanoFuente1 As Single
        Dim TamanoFuente2 As Single
        Dim TamanoFuente3 As Single
        Dim TamanoFuente4 As Single
        ' Each font size is the matching TAMANO value plus a quarter point.
        TamanoFuente1 = TAMANO1 + 0.25
        TamanoFuente2 = TAMANO2 + 0.25
        TamanoFuente3 = TAMANO3 + 0.25
        TamanoFuente4 = TAMANO4 + 0.25

        Dim SeleccionaControl As System.Windows.Forms.Control

        For Each SeleccionaControl In elControl.Controls
            ' Matching is on GetType.Name, so a subclass with a different type name is skipped
            ' unless it is listed. TxtConta and TxtMoneda are matched by their own names.
            If SeleccionaControl.GetType.Name = "TextBox" Or SeleccionaControl.GetType.Name = "RadioButton" Or SeleccionaControl.GetType.Name = "TxtConta" Or SeleccionaControl.GetType.Name = "ComboBox" Then
                SeleccionaControl.Font = New Font("Microsoft Sans Serif", TamanoFuente1, FontStyle.Regular, _
                                                  GraphicsUnit.Point, CType(0, Byte))
                SeleccionaControl.ForeColor = Color.FromArgb(sentFunc.ColorRed(CONCOLOR1), sentFunc.ColorGreen(CONCOLOR1), sentFunc.ColorBlue(CONCOLOR1))
            End If

            If SeleccionaControl.GetType.Name = "Label" Or SeleccionaControl.GetType.Name = "GroupBox" Then
                SeleccionaControl.Font = New Font("Microsoft Sans Serif", TamanoFuente2, FontStyle.Regular, _
                                                  GraphicsUnit.Point, CType(0, Byte))
                SeleccionaControl.ForeColor = Color.FromArgb(sentFunc.ColorRed(CONCOLOR2), sentFunc.ColorGreen(CONCOLOR2), sentFunc.ColorBlue(CONCOLOR2))
            End If

            If SeleccionaControl.GetType.Name = "CheckBox" Then
                SeleccionaControl.Font = New Font("Microsoft Sans Serif", TamanoFuente1, FontStyle.Regular, _
                                                  GraphicsUnit.Point, CType(0, Byte))
                SeleccionaControl.ForeColor = Color.FromArgb(sentFunc.ColorRed(CONCOLOR4), sentFunc.ColorGreen(CONCOLOR4), sentFunc.ColorBlue(CONCOLOR4))
            End If

            If SeleccionaControl.GetType.Name = "Button" Then
                SeleccionaControl.Font = New Font("Microsoft Sans Serif", TamanoFuente3, FontStyle.Regular, _
                                                 GraphicsUnit.Point, CType(0, Byte))
                SeleccionaControl.ForeColor = Color.FromArgb(sentFunc.ColorRed(CONCOLOR3), sentFunc.ColorGreen(CONCOLOR3), sentFunc.ColorBlue(CONCOLOR3))
            End If

            If SeleccionaControl.GetType.Name = "TxtMoneda" Then
                SeleccionaControl.Font = New Font("Microsoft Sans Serif", TamanoFuente3, FontStyle.Regular, _
                                                 GraphicsUnit.Point, CType(0, Byte))
                SeleccionaControl.ForeColor = Color.FromArgb(sentFunc.ColorRed(CONCOLOR3), sentFunc.ColorGreen(CONCOLOR3), sentFunc.ColorBlue(CONCOLOR3))
            End If

            If SeleccionaControl.GetType.Name = "Combobox" Then
                SeleccionaControl.Font = New Font("Microsoft Sans Serif", TamanoFuente3, FontStyle.Regular, _
                                                 GraphicsUnit.Point, CType(0, Byte))
                SeleccionaControl.ForeColor = Color.FromArgb(sentFunc.ColorRed(CONCOLOR3), sentFunc.ColorGreen(CONCOLOR3), sentFunc.ColorBlue(CONCOLOR3))
            End If

            ' Every direct child gets Salir, whether or not it matched a style branch, so Escape
            ' closes the form from any of them.
            AddHandler SeleccionaControl.KeyPress, AddressOf Salir
        Next
    End Sub

    ''' <summary>
    ''' Escape closes the form, which raises Closing and so saves the window settings. All other
    ''' keys pass through untouched.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim ascKey As Short
        ascKey = Asc(e.KeyChar)
        If ascKey = vbKeyEscape Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Shows mensaje_desplegar in the auto-hiding popup. The literal "0" means there is nothing to
    ''' report, which lets the Validated handlers pass lookup results straight in.
    ''' </summary>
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
    ''' <summary>
    ''' Clears every range box and description label, then restores the defaults the form opens
    ''' with.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        Fecha1.Clear()
        Fecha2.Clear()
        TextBox3.Text = ""
        TextBox5.Text = ""
        TextBox4.Text = ""
        TextBox7.Text = ""
        TextBox6.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox13.Text = ""
        TxtMoneda1.Text = ""
        Label7.Text = ""
        Label8.Text = ""
        Label9.Text = ""
        Label11.Text = ""
        Label12.Text = ""
        Label15.Text = ""
        Label14.Text = ""
        Label24.Text = ""
        Label25.Text = ""
        Label26.Text = ""
        Label27.Text = ""
        Label28.Text = ""
        Label29.Text = ""
        ' Bonificados is the default, so a cleared form filters on lines with DESC = 100.
        RadioButton1.Checked = True


        ' Both branch boxes receive the session branch, so by default the report covers only that
        ' branch.
        cargarsucursal()
        ' Fecha2 must be set before MonedaPredeterminada runs, because MonedaCotizacion asks for
        ' the rate on Fecha2.Text. Called earlier, it would ask for an empty date.
        Fecha2.Text = Now.ToShortDateString
        MonedaPredeterminada()
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Captions and tooltips are set in code here. DecimalMoneda reads TextBox3, which Limpiar has
    ''' already filled by the time Load calls this.
    ''' </summary>
    Public Sub texto()
        Me.Label13.Text = "Desde Sucursal"
        Me.Label12.Text = "Hasta Sucursal"
        Me.Label1.Text = "Desde Cliente"
        Me.Label2.Text = "Hasta Cliente"
        Me.Label17.Text = "Desde Producto"
        Me.Label16.Text = "Hasta Producto"
        Me.Label3.Text = "Desde Fecha"
        Me.Label4.Text = "Hasta Fecha"
        Me.Label18.Text = "Desde Proveedor"
        Me.Label19.Text = "Hasta Proveedor"
        Me.Label20.Text = "Desde Vendedor"
        Me.Label21.Text = "Hasta Vendedor"
        Me.Label22.Text = "Desde Ruta"
        Me.Label23.Text = "Hasta Ruta"
        Me.Label5.Text = "Moneda"
        Me.Label6.Text = "Cotización"
        Me.GroupBox1.Text = "Descuentos"
        Me.RadioButton1.Text = "Bonificados"
        Me.RadioButton2.Text = "Concedidos"
        DecimalMoneda()
        Me.cmdMostrar.Text = "&Mostrar"
        Me.cmdLimpiar.Text = "&Limpiar"
        Me.Tool.SetToolTip(Me.cmdMostrar, "Muestra el Informe")
        Me.Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub

    ''' <summary>
    ''' The order matters. Styling and handler hookup come first, then the defaults, which query
    ''' branch, currency and rate, then captions. The saved window state and colours come last so
    ''' they override designer values.
    ''' </summary>
    Private Sub InformeProductos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()

    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' ArmarCondicion runs only after every check passes, and ControlCargaVentas only after
        ' condiciones has been rebuilt for this click. A failed check leaves the previous
        ' condiciones in place but unused.
        If Validaciones() Then
            ArmarCondicion()
            ControlCargaVentas()
        End If
    End Sub

    ''' <summary>
    ''' Doubles every single quote so the value stays inside its quoted SQL literal: O'Neil becomes
    ''' O''Neil.
    ''' </summary>
    Private Function EscaparComillas(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Each pair follows the same pattern. Both bounds give a &gt;= and a &lt;= test, one bound
    ''' gives only that side, and none adds nothing. Example: TextBox5 = 3 with TextBox4 empty
    ''' yields "AND S.NUMSUCURSAL &gt;= '3' ". With TextBox4 = 7 as well, it yields "AND
    ''' S.NUMSUCURSAL &gt;= '3' AND S.NUMSUCURSAL &lt;= '7' ". Values are trimmed, escaped and
    ''' always written as quoted text.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        If TextBox5.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND S.NUMSUCURSAL >= '" & EscaparComillas(TextBox5.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & EscaparComillas(TextBox4.Text.Trim) & "' "
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
            condiciones = condiciones + "AND S.NUMSUCURSAL >= '" & EscaparComillas(TextBox5.Text.Trim) & "' "
        End If
        If TextBox5.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND S.NUMSUCURSAL <= '" & EscaparComillas(TextBox4.Text.Trim) & "' "
        End If
        '-------------------------------------------------------------------------------------------------------------------
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND CLI.NUMCLIENTE >= '" & EscaparComillas(TextBox1.Text.Trim) & "' AND CLI.NUMCLIENTE <= '" & EscaparComillas(TextBox2.Text.Trim) & "' "
        End If
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            condiciones = condiciones + "AND CLI.NUMCLIENTE >= '" & EscaparComillas(TextBox1.Text.Trim) & "' "
        End If
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND CLI.NUMCLIENTE <= '" & EscaparComillas(TextBox2.Text.Trim) & "' "
        End If
        '-------------------------------------------------------------------------------------------------------------------------------
        If TextBox7.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND PRO.CODIGOBARRA >= '" & EscaparComillas(TextBox7.Text.Trim) & "' AND PRO.CODIGOBARRA <= '" & EscaparComillas(TextBox6.Text.Trim) & "' "
        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length = 0 Then
            condiciones = condiciones + "AND PRO.CODIGOBARRA >= '" & EscaparComillas(TextBox7.Text.Trim) & "' "
        End If
        If TextBox7.Text.Trim.Length = 0 And TextBox6.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND PRO.CODIGOBARRA <= '" & EscaparComillas(TextBox6.Text.Trim) & "' "
        End If

        '-----------------------------------------------------------------------------------------------------------------------
        If TextBox8.Text.Trim.Length <> 0 And TextBox9.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND P.NUMPROVEEDOR >= '" & EscaparComillas(TextBox8.Text.Trim) & "' AND P.NUMPROVEEDOR <= '" & EscaparComillas(TextBox9.Text.Trim) & "' "
        End If
        If TextBox8.Text.Trim.Length <> 0 And TextBox9.Text.Trim.Length = 0 Then
            condiciones = condiciones + "AND P.NUMPROVEEDOR >= '" & EscaparComillas(TextBox8.Text.Trim) & "' "
        End If
        If TextBox8.Text.Trim.Length = 0 And TextBox9.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND P.NUMPROVEEDOR <= '" & EscaparComillas(TextBox9.Text.Trim) & "' "
        End If

        '-------------------------------------------------------------------------------------------------------------------
        If TextBox10.Text.Trim.Length <> 0 And TextBox11.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND VEN.NUMVENDEDOR >= '" & EscaparComillas(TextBox10.Text.Trim) & "' AND VEN.NUMVENDEDOR <= '" & EscaparComillas(TextBox11.Text.Trim) & "' "
        End If
        If TextBox10.Text.Trim.Length <> 0 And TextBox11.Text.Trim.Length = 0 Then
            condiciones = condiciones + "AND VEN.NUMVENDEDOR >= '" & EscaparComillas(TextBox10.Text.Trim) & "' "
        End If
        If TextBox10.Text.Trim.Length = 0 And TextBox11.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND VEN.NUMVENDEDOR <= '" & EscaparComillas(TextBox11.Text.Trim) & "' "
        End If
        '-------------------------------------------------------------------------------------------------------------------------------

        If TextBox12.Text.Trim.Length <> 0 And TextBox13.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND R.NUMRUTA >= '" & EscaparComillas(TextBox12.Text.Trim) & "' AND R.NUMRUTA <= '" & EscaparComillas(TextBox13.Text.Trim) & "' "
        End If
        If TextBox12.Text.Trim.Length <> 0 And TextBox13.Text.Trim.Length = 0 Then
            condiciones = condiciones + "AND R.NUMRUTA >= '" & EscaparComillas(TextBox12.Text.Trim) & "' "
        End If
        If TextBox12.Text.Trim.Length = 0 And TextBox13.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND R.NUMRUTA <= '" & EscaparComillas(TextBox13.Text.Trim) & "' "
        End If
        '---------------------------------------------------------------------------------------------------------------------
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condiciones = condiciones + "AND V.FECHAVENTA >= CAST('" & EscaparComillas(Fecha1.FechaCadena) & "' AS DATETIME) AND V.FECHAVENTA <= CAST('" & EscaparComillas(Fecha2.FechaCadena) & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condiciones = condiciones + "AND V.FECHAVENTA >= CAST('" & EscaparComillas(Fecha1.FechaCadena) & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condiciones = condiciones + "AND V.FECHAVENTA <= CAST('" & EscaparComillas(Fecha2.FechaCadena) & "' AS DATETIME) "
        End If

        ' RadioButton1 keeps only fully discounted lines, with DESC exactly 100. RadioButton2
        ' keeps partial discounts, 0 < DESC < 100. A line at DESC 0 matches neither option.
        If Me.RadioButton1.Checked = True Then
            condiciones += " AND VD.[DESC] = 100 "
        End If
        If Me.RadioButton2.Checked = True Then
            condiciones += " AND VD.[DESC] > 0 AND VD.[DESC] < 100 "
        End If
    End Sub

    ''' <summary>
    ''' Checks each from/to pair in turn and stops at the first failure, showing a popup and
    ''' focusing the upper box. A pair with one side empty is not checked. After the pairs, currency
    ''' and rate must be filled in, and the upper date may not fall before the lower one.
    ''' </summary>
    Public Function Validaciones() As Boolean

        If TextBox5.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            ' When both sides are numeric they are compared as numbers, because text comparison
            ' misorders them. From "10" to "9" is rejected as 10 > 9, while as text "10" sorts
            ' before "9" and would pass. Mixed input such as "5" and "A" falls through to text
            ' comparison.
            If IsNumeric(TextBox5.Text) And IsNumeric(TextBox4.Text) Then
                If Val(TextBox5.Text) > Val(TextBox4.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox4.Focus()
                    Return False
                End If
            Else
                ' Non-numeric codes are compared with VB's String > operator, so the result
                ' follows the project's Option Compare setting.
                If TextBox5.Text > TextBox4.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox4.Focus()
                    Return False
                End If
            End If
        End If


        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox1.Text) And IsNumeric(TextBox2.Text) Then
                If Val(TextBox1.Text) > Val(TextBox2.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Return False
                End If
            Else
                If TextBox1.Text > TextBox2.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox2.Focus()
                    Return False
                End If
            End If
        End If

        If TextBox7.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox7.Text) And IsNumeric(TextBox6.Text) Then
                If Val(TextBox7.Text) > Val(TextBox6.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox6.Focus()
                    Return False
                End If
            Else
                If TextBox7.Text > TextBox6.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox6.Focus()
                    Return False
                End If
            End If
        End If

        If TextBox8.Text.Trim.Length <> 0 And TextBox9.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox8.Text) And IsNumeric(TextBox9.Text) Then
                If Val(TextBox8.Text) > Val(TextBox9.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox9.Focus()
                    Return False
                End If
            Else
                If TextBox8.Text > TextBox9.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox9.Focus()
                    Return False
                End If
            End If
        End If

        If TextBox10.Text.Trim.Length <> 0 And TextBox11.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox10.Text) And IsNumeric(TextBox11.Text) Then
                If Val(TextBox10.Text) > Val(TextBox11.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox11.Focus()
                    Return False
                End If
            Else
                If TextBox10.Text > TextBox11.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox11.Focus()
                    Return False
                End If
            End If
        End If

        If TextBox12.Text.Trim.Length <> 0 And TextBox13.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox12.Text) And IsNumeric(TextBox13.Text) Then
                If Val(TextBox12.Text) > Val(TextBox13.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox13.Focus()
                    Return False
                End If
            Else
                If TextBox12.Text > TextBox13.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox13.Focus()
                    Return False
                End If
            End If
        End If

        ' Currency and rate are required even though ArmarCondicion adds no filter for either of
        ' them.
        If TextBox3.Text.Trim = "" Then
            Mensaje("Debe ingresar una moneda para el informe")
            TextBox3.Focus()
            Return False
        End If

        If TxtMoneda1.Text.Trim = "" Then
            Mensaje("Debe ingresar una cotizacion")
            TxtMoneda1.Focus()
            Return False
        End If

        'Fecha
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Equal dates pass. Only an upper date strictly earlier than the lower one is
            ' rejected.
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Return False
            End If
        End If

        Return True
    End Function


    ''' <summary>
    ''' Loads the company's priority currency and binds its number and code to TextBox3's Text and
    ''' Tag, and its description to Label9.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")

            ' Bindings are cleared first because adding a second binding for the same property
            ' throws, and Limpiar can run this many times.
            Me.TextBox3.DataBindings.Clear()
            Me.Label9.DataBindings.Clear()
            Me.Label9.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA")) 'descripcion de la tabla
            Me.TextBox3.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            Me.TextBox3.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            ' Both calls rely on the bindings having just filled TextBox3.Text and Tag.
            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            ' Any failure above is swallowed. The only sign of it is this warning when TextBox3
            ' stayed empty.
            If Me.TextBox3.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Fetches the selling rate for the currency code in TextBox3.Tag on the date in Fecha2.Text.
    ''' The binding is removed right after being added, so whatever it put into TxtMoneda1.Text
    ''' stays as plain text the user can edit.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim ds As New DataSet
            ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, Me.TextBox3.Tag, Me.Fecha2.Text)
            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda1.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
        Catch ex As Exception
            ' Unlike MonedaPredeterminada, errors here are shown in full to the user.
            MsgBox(ex.ToString)
        Finally
            ' An empty rate after the lookup, whatever the cause, prompts the user to type one.
            ' Validaciones refuses to continue while it is empty.
            If Me.TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Me.Fecha2.Text & " , por favor ingrese una")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Sets two separate precisions. TxtMoneda1 follows the company-wide DecimalPrincipal flag, and
    ''' canDecimales follows the chosen currency's DECIMALES column. Each ends up as either 0 or
    ''' CANDECIMALESIMPORTE: a DECIMALES of "2" still gives CANDECIMALESIMPORTE, not 2.
    ''' </summary>
    Private Sub DecimalMoneda()
        If sentFuncion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Me.TextBox3.Text, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to TextBox2. '*' opens the client search, and a non-zero Campo_clave_tablas
    ''' afterwards puts the key in Tag, the number in Text and the name in Label7. Zeroing ascKey
    ''' marks the '*' as handled so it is not typed into the box. Enter itself is left unhandled.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim ascKey As Long
        ascKey = Asc(e.KeyChar)
        If ascKey = vbKeyReturn Then TextBox2.Focus()

        If ascKey = Asc("*") Then

            Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(NOMBRE)+''+RTRIM(APELLIDO)", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "RUC", "RUC", "NUMCEDULA", "C.I.", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas

            End If

            ascKey = 0

        End If
        If ascKey = 0 Then

            e.Handled = True

        End If
    End Sub
    ''' <summary>
    ''' Same pattern as TextBox1, for the upper client bound. It writes to Label8, and Enter moves
    ''' to the product range.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim ascKey As Long
        ascKey = Asc(e.KeyChar)
        If ascKey = vbKeyReturn Then TextBox7.Focus()

        If ascKey = Asc("*") Then

            Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(NOMBRE)+''+RTRIM(APELLIDO)", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "RUC", "RUC", "NUMCEDULA", "C.I.", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas

            End If

            ascKey = 0

        End If
        If ascKey = 0 Then

            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' '*' fills in today's date and is kept out of the text by being marked handled. Enter moves
    ''' to Fecha2.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim ascKey As Long
        ascKey = Asc(e.KeyChar)
        If ascKey = vbKeyReturn Then Fecha2.Focus()

        If ascKey = Asc("*") Then
            Fecha1.Text = Today

            ascKey = 0

        End If
        If ascKey = 0 Then

            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' Same as Fecha1, for the upper date. Enter moves to the supplier range.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim ascKey As Long
        ascKey = Asc(e.KeyChar)
        If ascKey = vbKeyReturn Then TextBox8.Focus()

        If ascKey = Asc("*") Then
            Fecha2.Text = Today

            ascKey = 0

        End If
        If ascKey = 0 Then

            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' Characters not found in StringCadena are swallowed, including Enter and '*', so each of
    ''' those only takes effect if StringCadena contains it. A picked currency also refreshes the
    ''' decimals and the rate, since both depend on TextBox3.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim ascKey As Long
        ascKey = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(ascKey)) = 0 Then

            ascKey = 0

        Else
            If ascKey = vbKeyReturn Then
                TxtMoneda1.Focus()
            End If
        End If

        If ascKey = Asc("*") Then
            Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label9.Text = Campo_descripcion_tablas
                DecimalMoneda()
                MonedaCotizacion()
            End If
            ' '*' is marked handled here whether or not a currency was picked.
            e.Handled = True
        End If

        If ascKey = 0 Then

            e.Handled = True

        End If
    End Sub
    ''' <summary>
    ''' Uses the same character filter as TextBox3. '*' here still searches currencies and fills
    ''' TextBox3, then refetches the rate into this box.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim ascKey As Long
        ascKey = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(ascKey)) = 0 Then

            ascKey = 0

        Else
            If ascKey = vbKeyReturn Then
                cmdMostrar.Focus()
            End If
        End If

        If ascKey = Asc("*") Then
            Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label9.Text = Campo_descripcion_tablas
                DecimalMoneda()
                MonedaCotizacion()
            End If
            e.Handled = True
        End If

        If ascKey = 0 Then

            e.Handled = True

        End If
    End Sub
    ''' <summary>
    ''' Up and Down walk a closed loop: TextBox5, TextBox4, TextBox1, TextBox2, TextBox7, TextBox6,
    ''' Fecha1, Fecha2, TextBox8 to TextBox13, TextBox3, TxtMoneda1 and back to TextBox5. Each
    ''' KeyDown handler holds its own two neighbours, so inserting a field means changing both
    ''' adjoining handlers.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox2.Focus()

        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox7.Focus()

        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                Fecha2.Focus()

        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox8.Focus()

        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()

        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox5.Focus()

        End Select
    End Sub
    ''' <summary>
    ''' Looks up the number and name of the session branch (SucCodigo) and copies them to both ends
    ''' of the branch range, so the default filter is that single branch.
    ''' </summary>
    Private Sub cargarsucursal()
        TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Label11.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox4.Text = TextBox5.Text
        Label10.Text = Label11.Text
    End Sub
    ''' <summary>
    ''' Branch lookup for the lower bound. Enter continues to TextBox4, the upper branch.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim ascKey As Long
        ascKey = Asc(e.KeyChar)
        If ascKey = vbKeyReturn Then TextBox4.Focus()

        If ascKey = Asc("*") Then

            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label11.Text = Campo_descripcion_tablas

            End If

            ascKey = 0

        End If
        If ascKey = 0 Then

            e.Handled = True

        End If

    End Sub
    ''' <summary>
    ''' Upper branch lookup. Enter jumps to the client range, the next group in the Enter sequence.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim ascKey As Long
        ascKey = Asc(e.KeyChar)
        If ascKey = vbKeyReturn Then TextBox1.Focus()

        If ascKey = Asc("*") Then

            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas

            End If

            ascKey = 0

        End If
        If ascKey = 0 Then

            e.Handled = True

        End If
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox4.Focus()

        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox1.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Fills Label7 from the typed client number, then checks the pair's order. Each helper's
    ''' message goes through Mensaje, which stays silent on "0".
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label7, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label8, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox1, TextBox2))
    End Sub

    ''' <summary>
    ''' The currency code is looked up from the typed number and compared with Tag. Only a change
    ''' refreshes the decimals and refetches the rate, so leaving the box with the same currency
    ''' keeps a rate the user typed. A Tag of Nothing reads as "" through CStr.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox3, Label9, "NUMMONEDA", "MONEDA", "RTRIM(DESMONEDA)", EmpCodigo))
        Dim codMoneda As String = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox3.Text, EmpCodigo)
        If codMoneda <> CStr(TextBox3.Tag) Then
            TextBox3.Tag = codMoneda
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub

    ''' <summary>
    ''' Both branch handlers recheck the same pair, so the order is tested whichever end was edited
    ''' last.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox4, Label10, "NUMSUCURSAL", "SUCURSAL", "RTRIM(DESSUCURSAL)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox5, TextBox4))
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox5, Label11, "NUMSUCURSAL", "SUCURSAL", "RTRIM(DESSUCURSAL)", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox5, TextBox4))
    End Sub
    ''' <summary>
    ''' Product lookup keyed on CODIGOBARRA, the same column ArmarCondicion filters on. Enter moves
    ''' to TextBox6.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim ascKey As Short
        ascKey = Asc(e.KeyChar)
        If ascKey = vbKeyReturn Then TextBox6.Focus()

        If ascKey = Asc("*") Then

            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "CODIGOORIGINAL", "Código Original", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label15.Text = Campo_descripcion_tablas

            End If

            ascKey = 0

        End If
        If ascKey = 0 Then

            e.Handled = True

        End If
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox6.Focus()

        End Select
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox7, Label15, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox6))
    End Sub
    ''' <summary>
    ''' Upper product bound. Enter moves to Fecha1.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim ascKey As Short
        ascKey = Asc(e.KeyChar)
        If ascKey = vbKeyReturn Then Fecha1.Focus()

        If ascKey = Asc("*") Then

            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "CODIGOORIGINAL", "Código Original", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas

            End If

            ascKey = 0

        End If
        If ascKey = 0 Then

            e.Handled = True

        End If
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                Fecha1.Focus()

        End Select
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox6, Label14, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox6))
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox9.Focus()

        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox10.Focus()

        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox11.Focus()

        End Select
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox12.Focus()

        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                TextBox13.Focus()

        End Select
    End Sub
    Private Sub TextBox13_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down
                TextBox3.Focus()

        End Select
    End Sub
    ''' <summary>
    ''' Supplier lookup for the lower bound. Enter goes to TextBox9, and the picked name lands in
    ''' Label24.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim ascKey As Long
        ascKey = Asc(e.KeyChar)
        If ascKey = vbKeyReturn Then TextBox9.Focus()

        If ascKey = Asc("*") Then

            Buscar_Tabla_Ultimo("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> "0" Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label24.Text = Campo_descripcion_tablas

            End If

            ascKey = 0

        End If
        If ascKey = 0 Then

            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' Upper supplier bound. Enter continues to the seller range.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim ascKey As Long
        ascKey = Asc(e.KeyChar)
        If ascKey = vbKeyReturn Then TextBox10.Focus()

        If ascKey = Asc("*") Then

            Buscar_Tabla_Ultimo("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> "0" Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label25.Text = Campo_descripcion_tablas

            End If

            ascKey = 0

        End If
        If ascKey = 0 Then

            e.Handled = True

        End If
    End Sub
    ''' <summary>
    ''' Seller lookup. The Enter sequence continues to TextBox11 and then the route pair.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim ascKey As Long
        ascKey = Asc(e.KeyChar)
        If ascKey = vbKeyReturn Then TextBox11.Focus()

        If ascKey = Asc("*") Then

            Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedores", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> "0" Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label26.Text = Campo_descripcion_tablas

            End If

            ascKey = 0

        End If
        If ascKey = 0 Then

            e.Handled = True

        End If
    End Sub
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim ascKey As Long
        ascKey = Asc(e.KeyChar)
        If ascKey = vbKeyReturn Then TextBox12.Focus()

        If ascKey = Asc("*") Then

            Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedores", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> "0" Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label27.Text = Campo_descripcion_tablas

            End If

            ascKey = 0

        End If
        If ascKey = 0 Then

            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' Route lookup for the lower bound. Enter moves to TextBox13.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim ascKey As Long
        ascKey = Asc(e.KeyChar)
        If ascKey = vbKeyReturn Then TextBox13.Focus()

        If ascKey = Asc("*") Then

            Buscar_Tabla_Ultimo("RUTAS", "DESRUTA", "CODRUTA", "NUMRUTA", "Buscar Ruta", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> "0" Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label28.Text = Campo_descripcion_tablas

            End If

            ascKey = 0

        End If
        If ascKey = 0 Then

            e.Handled = True

        End If
    End Sub
    ''' <summary>
    ''' Last field of the Enter sequence: Enter goes to cmdMostrar, skipping the currency boxes.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim ascKey As Long
        ascKey = Asc(e.KeyChar)
        If ascKey = vbKeyReturn Then cmdMostrar.Focus()

        If ascKey = Asc("*") Then

            Buscar_Tabla_Ultimo("RUTAS", "DESRUTA", "CODRUTA", "NUMRUTA", "Buscar Ruta", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> "0" Then
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas

            End If

            ascKey = 0

        End If
        If ascKey = 0 Then

            e.Handled = True

        End If
    End Sub
    ''' <summary>
    ''' Refreshes only the supplier name. Unlike the client, branch and product boxes, supplier,
    ''' seller and route boxes get no order check on leaving. Validaciones still checks their order
    ''' when Mostrar is pressed.
    ''' </summary>
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox8, Label24, "NUMPROVEEDOR", "PROVEEDOR", "APELLIDO", EmpCodigo))
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox9, Label25, "NUMPROVEEDOR", "PROVEEDOR", "APELLIDO", EmpCodigo))
    End Sub
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox10, Label26, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox11, Label27, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox12, Label28, "NUMRUTA", "RUTAS", "DESRUTA", EmpCodigo))
    End Sub
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox13, Label29, "NUMRUTA", "RUTAS", "DESRUTA", EmpCodigo))
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub
End Class
End Namespace
