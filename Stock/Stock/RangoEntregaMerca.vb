' Collects from/to ranges for branch, seller, client, product line, category, voucher type, sale
' number and sale date, turns the filled boxes into a SQL filter string, and then asks for the
' report to be shown. Each range box has a KeyPress handler where Enter moves to the next box and
' '*' opens a lookup dialog through buscar_tabla. The dialog's choice comes back in the shared
' field campo_clave_tablas and is then turned into a number and a description. Validated handlers
' pass typed values to helper functions and show any text they return in a popup through Mensaje.
' On Load the form styles its controls, clears the boxes, sets captions and then reads window
' state and gradient colours from ElriVo.xml beside the assembly; Closing writes the same keys
' back.
Imports System
Imports System.Data.SqlClient
Imports System.IO
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.ComponentModel


Namespace stock
Partial Public Class RangoEntregaMerca
    Inherits System.Windows.Forms.Form
    Private SentInformes As New SentInformes.Informes
    ''' <summary>
    ''' Helper instance used for the lookups, descriptions and range checks throughout the form.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion()
    ''' <summary>
    ''' Filter text rebuilt by ArmarCondicion on every report request. Each clause starts with "AND
    ''' " and ends with a space, so clauses chain one after another. It stays empty when CheckBox3
    ''' is checked or no range box holds text.
    ''' </summary>
    Private condiciones As String = ""
    Private recalcostopromedio As Boolean
    ''' <summary>
    ''' Key chosen in the last lookup dialog. buscar_tabla sets it to "0" before showing the dialog
    ''' and to the selected code on OK. The KeyPress handlers read it right after that call,
    ''' comparing it with 0 to tell a cancelled search from a choice.
    ''' </summary>
    Dim campo_clave_tablas As String
    Private decimales As Integer
    Private canDecimales As Integer
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet()
    Dim DsMover As New DataSet()
    Dim dr As SqlDataReader
    ''' <summary>
    ''' Colour names captured in ColorChanged and written to the RangoEntregaMercaderiaColor1 and
    ''' Color2 keys when the form closes; they are assigned nowhere else in this class.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Dim mostrar As Boolean = True

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Repaints first so the new gradient shows at once, then records both colour names in the form
    ''' that Color.FromName reads back in Configuraciones. Both pickers share this handler, so a
    ''' change to either one refreshes both stored names.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient running from the top-left colour to the
    ''' bottom-right colour, in place of a flat background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim Brush As Brush
        Try
            ' LinearGradientBrush throws for a rectangle with zero width or height, as when the
            ' form is minimized. The empty Catch then leaves the background unpainted for that
            ' pass instead of letting the paint fail.
            Brush = New LinearGradientBrush(ClientRectangle, _
               TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(Brush, ClientRectangle)
        Catch
        Finally
            ' Brush stays Nothing when the constructor threw, so it is checked before disposing.
            ' The brush holds a GDI+ handle and is released on every paint.
            If Not Brush Is Nothing Then Brush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Forces a full repaint on every size change because the gradient is stretched over the whole
    ''' ClientRectangle. Repainting only the newly exposed strip would leave the old gradient
    ''' visible across the rest of the form.
    ''' </summary>
    Private Sub RangoClientes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads this form's saved state from ElriVo.xml in the folder of the running assembly. Only
    ''' the "add" children of configuration/Usuario are examined, and keys for other forms are
    ''' passed over.
    ''' </summary>
    Public Sub Configuraciones()
        ' Only the folder part of the running assembly's location is kept, and the file name is
        ' appended to it with a backslash.
        Dim assem As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim assemlyInfo As String = assem.Location
        Dim Path As String = assemlyInfo
        Path = System.IO.Path.GetDirectoryName(assemlyInfo)
        Dim fi As New IO.FileInfo(Path & "\ElriVo.xml")

        Dim xmldoc As New Xml.XmlDocument

        ' Load throws if the file is missing or is not well-formed XML. Nothing here catches it,
        ' so the exception leaves Configuraciones and the Load handler that calls it.
        xmldoc.Load(fi.FullName)

        Dim nodo As System.Xml.XmlNode

        ' The indexers return the first child element with each name. Both configuration and its
        ' Usuario child must exist, or the loop runs on Nothing and fails.
        For Each nodo In xmldoc("configuration")("Usuario")

            '   ataja los nodos de comentarios
            If nodo.Name = "add" Then

                ' Every add element is read as if it carries key and value attributes;
                ' GetNamedItem returns Nothing for a missing one, and reading Value from it fails.
                ' Three If blocks test each node, but a key can match only one of them.
                If nodo.Attributes.GetNamedItem("key").Value = "RangoEntregaMercaderia" Then
                    ' Any stored value other than "1", including "0", restores the normal window
                    ' state.
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoEntregaMercaderiaColor1" Then
                    ' The stored text is parsed back with Color.FromName, the reverse of the
                    ' Color.Name value saved on close.
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoEntregaMercaderiaColor2" Then
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next


    End Sub

    ''' <summary>
    ''' Saves the form's settings back into ElriVo.xml when it closes, updating only the three keys
    ''' that Configuraciones reads. Keys absent from the file are not created, so those settings are
    ''' simply not stored.
    ''' </summary>
    Private Sub RangoAcumuladosPorVendedor_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        '    guarda la configuracion del usuario
        Dim assem As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim assemlyInfo As String = assem.Location
        Dim Path As String = assemlyInfo
        Path = System.IO.Path.GetDirectoryName(assemlyInfo)
        Dim fi As New IO.FileInfo(Path & "\ElriVo.xml")

        Dim xmldoc As New Xml.XmlDocument

        ' The file is read again instead of reusing the document from Configuraciones, so the save
        ' keeps whatever other entries the file holds at closing time.
        xmldoc.Load(fi.FullName)

        Dim nodo As System.Xml.XmlNode

        For Each nodo In xmldoc("configuration")("Usuario")

            '   ataja los nodos de comentarios
            If nodo.Name = "add" Then

                If nodo.Attributes.GetNamedItem("key").Value = "RangoEntregaMercaderia" Then
                    ' Stores "1" for maximized and "0" otherwise. A minimized form is therefore
                    ' saved as "0" and reopens in the normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoEntregaMercaderiaColor1" Then
                    ' Color1 and Color2 hold whatever ColorChanged last recorded.
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoEntregaMercaderiaColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        ' Save overwrites the whole file with the edited document. A failure here is not caught
        ' and surfaces while the form is closing.
        xmldoc.Save(fi.FullName)
    End Sub
    ''' <summary>
    ''' Styles the direct children of elControl from shared settings and hooks each child's KeyPress
    ''' to Salir, so Esc closes the form. The loop does not recurse, so controls nested inside a
    ''' GroupBox or panel keep their designer font and colour and get no Esc handler.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Windows.Forms.Control)

        ' This local instance shadows the sentFuncion field for the rest of the method.
        Dim sentFuncion As New Funcion.Funcion

        Dim tamaño1 As Single
        Dim tamaño2 As Single
        Dim tamaño3 As Single
        Dim tamaño4 As Single
        Dim Control As Windows.Forms.Control

        ' Sizes come from Principal and each gains a quarter point, so a stored 8 gives an 8.25 pt
        ' font.
        tamaño1 = CDbl(Principal.TAMANO1) + 0.25
        tamaño2 = CDbl(Principal.TAMANO2) + 0.25
        tamaño3 = CDbl(Principal.TAMANO3) + 0.25
        tamaño4 = CDbl(Principal.TAMANO4) + 0.25

        For Each Control In elControl.Controls

            ' Types are matched by their runtime type name string, so a class derived from one of
            ' these under another name is skipped; TxtConta is matched by name the same way.
            ' Text-entry controls get size 1 and colour 1.
            If Control.GetType.Name = "TextBox" Or Control.GetType.Name = "RadioButton" Or Control.GetType.Name = "TxtConta" Or Control.GetType.Name = "ComboBox" Then
                Control.Font = New System.Drawing.Font("Microsoft Sans Serif", tamaño1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' Each colour is rebuilt from red, green and blue parts computed from the stored
                ' value. The CType to Byte fails with an overflow if a part falls outside 0 to
                ' 255.
                Control.ForeColor = Color.FromArgb(CType(sentFuncion.ColorRed(Principal.CONCOLOR1), Byte), CType(sentFuncion.ColorGreen(Principal.CONCOLOR1), Byte), CType(sentFuncion.ColorBlue(Principal.CONCOLOR1), Byte))
            End If

            ' Labels and group boxes use size 2 and colour 2.
            If Control.GetType.Name = "Label" Or Control.GetType.Name = "GroupBox" Then
                Control.Font = New System.Drawing.Font("Microsoft Sans Serif", tamaño2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Control.ForeColor = Color.FromArgb(CType(sentFuncion.ColorRed(Principal.CONCOLOR2), Byte), CType(sentFuncion.ColorGreen(Principal.CONCOLOR2), Byte), CType(sentFuncion.ColorBlue(Principal.CONCOLOR2), Byte))
            End If
            ' Check boxes share size 1 with the text boxes but use colour 4.
            If Control.GetType.Name = "CheckBox" Then
                Control.Font = New System.Drawing.Font("Microsoft Sans Serif", tamaño1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Control.ForeColor = Color.FromArgb(CType(sentFuncion.ColorRed(Principal.CONCOLOR4), Byte), CType(sentFuncion.ColorGreen(Principal.CONCOLOR4), Byte), CType(sentFuncion.ColorBlue(Principal.CONCOLOR4), Byte))
            End If
            ' Buttons use size 3 and colour 3.
            If Control.GetType.Name = "Button" Then
                Control.Font = New System.Drawing.Font("Microsoft Sans Serif", tamaño3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Control.ForeColor = Color.FromArgb(CType(sentFuncion.ColorRed(Principal.CONCOLOR3), Byte), CType(sentFuncion.ColorGreen(Principal.CONCOLOR3), Byte), CType(sentFuncion.ColorBlue(Principal.CONCOLOR3), Byte))
            End If
            ' Added for every direct child whatever its type, so Esc closes the form from any of
            ' them. Calling this method twice would attach Salir twice.
            AddHandler Control.KeyPress, AddressOf Salir
        Next

    End Sub

    ''' <summary>
    ''' Closes the form when the typed character is Esc (27). Every other key passes through
    ''' untouched because e.Handled is never set here.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim key As Short = CShort(Asc(e.KeyChar))

        If key = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Shows the text in the WinPopup1 popup under the ElriVo title, fading out on its own. The
    ''' text "0" is skipped, which lets the Validated handlers pass every helper result straight in
    ''' and still show only real messages.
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
    ''' Resets the criteria: the listed Tag values return to "0", every range text and description
    ''' label is emptied, and the upper date box is then filled with today's date. A cleared form
    ''' therefore lists sales up to today unless that box is emptied.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox1.Tag = "0"
        TextBox14.Tag = "0"
        TextBox7.Tag = "0"
        TextBox10.Tag = "0"
        TextBox3.Tag = "0"
        TextBox12.Tag = "0"
        TextBox4.Tag = "0"
        TextBox11.Tag = "0"
        TextBox2.Tag = "0"
        TextBox13.Tag = "0"
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox6.Text = ""
        TextBox5.Text = ""
        TextBox9.Text = ""
        TextBox8.Text = ""
        TextBox16.Text = ""
        TextBox15.Text = ""
        TextBox4.Text = ""
        TextBox7.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""
        Label2.Text = ""
        Label4.Text = ""
        Label5.Text = ""
        Label6.Text = ""
        Label16.Text = ""
        Label18.Text = ""
        Label24.Text = ""
        Label28.Text = ""
        Label31.Text = ""
        Label32.Text = ""
        Label9.Text = ""
        Label12.Text = ""
        Label13.Text = ""
        Label5.Text = ""
        Label14.Text = ""

        ' Assigning the number 0 stores the string "0", the same value buscar_tabla uses to mean
        ' no selection.
        campo_clave_tablas = 0

        TextBox13.Text = funFecha()
        ' Focus goes to the first box of the Enter and arrow-key chain.
        TextBox1.Focus()

    End Sub

    ''' <summary>
    ''' Sets captions and tooltips at run time. It runs after AsignarEventos, so it changes only
    ''' text and not the fonts applied there.
    ''' </summary>
    Public Sub texto()

        Label7.Text = "Desde Fecha"
        Label10.Text = "Hasta Fecha"
        Label17.Text = "Desde Rubro"
        Label26.Text = "Hasta Rubro"
        Label19.Text = "Desde Sucursal"
        Label1.Text = "Hasta Sucursal"
        Label20.Text = "Desde Linea"
        Label25.Text = "Hasta Linea"
        Label21.Text = "Desde Vendedor"
        Label27.Text = "Hasta Vendedor"
        CheckBox3.Text = "Listar Todos"
        Tool.SetToolTip(cmdMostrar, "Visualizar Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")

    End Sub
    ''' <summary>
    ''' Returns today as day/month/year text, with a two-digit day and month and a four-digit year.
    ''' TextBox13 is filled with this form, and the '*' key puts it into TextBox2.
    ''' </summary>
    Private Function funFecha() As String
        Dim fec As String
        fec = Format(Now, "dd")
        fec = fec & "/" & Format(Now, "MM")
        fec = fec & "/" & Format(Now, "yyyy")

        Return fec
    End Function

    ''' <summary>
    ''' Order matters here. Styling runs first, then Limpiar fills the boxes, and Configuraciones
    ''' runs last so the saved window state and colours replace the designer values. If ElriVo.xml
    ''' cannot be read, its exception comes only after all the other steps are done.
    ''' </summary>
    Private Sub RangoAcumuladosPorVendedor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Opens the BuscarCodigo dialog for one table and leaves the chosen code in
    ''' campo_clave_tablas, or "0" when the dialog is not closed with OK. Table and column names
    ''' travel through shared Principal fields instead of parameters, so they must be set before
    ''' ShowDialog. Column arguments may be SQL expressions, as the client and sale lookups pass.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)

        Dim BuscarCodigo As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion()
        ' Reset first so that a cancelled search never returns the code from an earlier lookup.
        campo_clave_tablas = "0"

        Principal.CodigoBus = nombre_campo_codigo
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.DescripcionBus = nombre_campo_descripcion
        Principal.NombretablaBus = nombre_tabla
        BuscarCodigo.Text = nombre_tabla
        BuscarCodigo.ShowDialog()
        If BuscarCodigo.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim codigoseleccionado As parametros = BuscarCodigo.ResultadoBusqueda
            campo_clave_tablas = codigoseleccionado.CodBuscar
        End If
        ' ShowDialog does not dispose a modal form when it closes, so the dialog is disposed here
        ' after its result has been read.
        BuscarCodigo.Dispose()

    End Sub


    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' ArmarCondicion runs first so that condiciones reflects the boxes as they are at the
        ' click, not as they were for an earlier request.
        ArmarCondicion()
        VerInforme()
    End Sub

    ''' <summary>
    ''' Trims the value and doubles each single quote so that it stays inside one quoted SQL
    ''' literal. For example, ab'c becomes ab''c, which the server reads back as ab'c.
    ''' </summary>
    Private Function TextoSql(ByVal valor As String) As String
        Return valor.Trim.Replace("'", "''")
    End Function

    Private Sub ArmarCondicion()
        condiciones = ""
        ' With CheckBox3 checked, every box is ignored and condiciones stays empty.
        If CheckBox3.Checked = False Then
            ' Lengths are taken after Trim, so a box holding only spaces counts as empty. For
            ' example, TextBox1 "2" and TextBox14 "5" give AND S.NUMSUCURSAL >= '2' AND
            ' S.NUMSUCURSAL <= '5'. With TextBox14 empty, the next block adds only the >= part.
            If TextBox1.Text.Trim.Length <> 0 And TextBox14.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextoSql(TextBox1.Text) & "' AND S.NUMSUCURSAL <= '" & TextoSql(TextBox14.Text) & "' "
            End If
            If TextBox1.Text.Trim.Length <> 0 And TextBox14.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextoSql(TextBox1.Text) & "' "
            End If
            If TextBox1.Text.Trim.Length = 0 And TextBox14.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & TextoSql(TextBox14.Text) & "' "
            End If
            If TextBox7.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND VN.NUMVENDEDOR >= '" & TextoSql(TextBox7.Text) & "' AND VN.NUMVENDEDOR <= '" & TextoSql(TextBox10.Text) & "' "
            End If
            If TextBox7.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND VN.NUMVENDEDOR >= '" & TextoSql(TextBox7.Text) & "' "
            End If
            If TextBox7.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND VN.NUMVENDEDOR <= '" & TextoSql(TextBox10.Text) & "' "
            End If
            If TextBox6.Text.Trim.Length <> 0 And TextBox5.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND C.NUMCLIENTE >= '" & TextoSql(TextBox6.Text) & "' AND C.NUMCLIENTE <= '" & TextoSql(TextBox5.Text) & "' "
            End If
            If TextBox6.Text.Trim.Length <> 0 And TextBox5.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND C.NUMCLIENTE >= '" & TextoSql(TextBox6.Text) & "' "
            End If
            If TextBox6.Text.Trim.Length = 0 And TextBox5.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND C.NUMCLIENTE <= '" & TextoSql(TextBox5.Text) & "' "
            End If
            If TextBox3.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND L.NUMLINEA >= '" & TextoSql(TextBox3.Text) & "' AND L.NUMLINEA <= '" & TextoSql(TextBox12.Text) & "' "
            End If
            If TextBox3.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND L.NUMLINEA >= '" & TextoSql(TextBox3.Text) & "' "
            End If
            If TextBox3.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND L.NUMLINEA <= '" & TextoSql(TextBox12.Text) & "' "
            End If
            If TextBox4.Text.Trim.Length <> 0 And TextBox11.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND R.NUMRUBRO >= '" & TextoSql(TextBox4.Text) & "' AND R.NUMRUBRO <= '" & TextoSql(TextBox11.Text) & "' "
            End If
            If TextBox4.Text.Trim.Length <> 0 And TextBox11.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND R.NUMRUBRO >= '" & TextoSql(TextBox4.Text) & "' "
            End If
            If TextBox4.Text.Trim.Length = 0 And TextBox11.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND R.NUMRUBRO <= '" & TextoSql(TextBox11.Text) & "' "
            End If
            If TextBox9.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND TC.NUMTIPOCOMPRO >= '" & TextoSql(TextBox9.Text) & "' AND TC.NUMTIPOCOMPRO <= '" & TextoSql(TextBox8.Text) & "' "
            End If
            If TextBox9.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND TC.NUMTIPOCOMPRO >= '" & TextoSql(TextBox9.Text) & "' "
            End If
            If TextBox9.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND TC.NUMTIPOCOMPRO <= '" & TextoSql(TextBox8.Text) & "' "
            End If
            If TextBox16.Text.Trim.Length <> 0 And TextBox15.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND V.NUMVENTA >= '" & TextoSql(TextBox16.Text) & "' AND V.NUMVENTA <= '" & TextoSql(TextBox15.Text) & "' "
            End If
            If TextBox16.Text.Trim.Length <> 0 And TextBox15.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND V.NUMVENTA >= '" & TextoSql(TextBox16.Text) & "' "
            End If
            If TextBox16.Text.Trim.Length = 0 And TextBox15.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND V.NUMVENTA <= '" & TextoSql(TextBox15.Text) & "' "
            End If
            ' Dates go in as the text in the boxes, which the Validated handlers may already have
            ' rewritten through CDate. TextBox13 starts with today's date after Limpiar, so the
            ' upper bound is usually present.
            If TextBox2.Text.Trim.Length <> 0 And TextBox13.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND V.FECHAVENTA >= '" & TextoSql(TextBox2.Text) & "' AND V.FECHAVENTA <= '" & TextoSql(TextBox13.Text) & "' "
            End If
            If TextBox2.Text.Trim.Length <> 0 And TextBox13.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND V.FECHAVENTA >= '" & TextoSql(TextBox2.Text) & "' "
            End If
            If TextBox2.Text.Trim.Length = 0 And TextBox13.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND V.FECHAVENTA <= '" & TextoSql(TextBox13.Text) & "' "
            End If
        End If


    End Sub

    ''' <summary>
    ''' Enter moves to TextBox14. The '*' key (42) opens the branch lookup, and setting key to 0
    ''' makes the last check mark the event handled, so the asterisk is never typed into the box.
    ''' Any other key is left to the box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim key As Short = CShort(Asc(e.KeyChar))

        If key = 13 Then
            TextBox14.Focus()
        End If

        If key = 42 Then

            key = 0


            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 0)

            ' A result of "0" means no choice, so the box, its Tag and its label are cleared.
            If campo_clave_tablas = 0 Then

                TextBox1.Tag = 0
                TextBox1.Text = ""
                Label2.Text = ""
            Else

                ' Tag keeps the internal code while Text shows the branch number, which is what
                ' ArmarCondicion filters on. A description of "0" from Descripcion_Tabla is
                ' treated as none and blanked.
                TextBox1.Tag = campo_clave_tablas
                TextBox1.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, Principal.EmpCodigo)
                Label2.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, Principal.EmpCodigo)
                If Label2.Text = "0" Then
                    Label2.Text = ""
                End If

            End If

        End If

        If key = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Same scheme as TextBox1 for the upper branch bound: Enter moves on to the first seller box,
    ''' and '*' looks up a branch and fills Label9.
    ''' </summary>
    Private Sub TextBox14_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress

        Dim key As Short = CShort(Asc(e.KeyChar))

        If key = 13 Then
            TextBox7.Focus()
        End If

        If key = 42 Then

            key = 0


            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 0)

            If campo_clave_tablas = 0 Then

                TextBox14.Tag = 0
                TextBox14.Text = ""
                Label9.Text = ""
            Else

                TextBox14.Tag = campo_clave_tablas
                TextBox14.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, Principal.EmpCodigo)
                Label9.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, Principal.EmpCodigo)
                If Label9.Text = "0" Then
                    Label9.Text = ""
                End If

            End If

        End If

        If key = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Lower date box: only '/', digits, backspace, Enter, space and '*' are accepted, and any
    ''' other character is swallowed. The '*' key writes today's date, and Enter moves to the upper
    ''' date box.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim key As Short = CShort(Asc(e.KeyChar))
        Dim cad As Object = "/0123456789" + vbBack + vbCr + " " + ChrW(42)

        ' InStr returns 0 when the character is not in the allowed set, and key 0 marks the event
        ' handled at the end.
        If InStr(cad, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then TextBox13.Focus()
            If key = 42 Then

                TextBox2.Text = funFecha()
                key = 0

            End If
        End If

        If key = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' The upper date box accepts only '/', digits, backspace and Enter, so unlike TextBox2 it
    ''' takes neither a space nor the '*' shortcut. Enter moves focus to the show button.
    ''' </summary>
    Private Sub TextBox13_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress

        Dim key As Short = CShort(Asc(e.KeyChar))
        Dim cad As Object = "/0123456789" + vbBack + vbCr


        If InStr(cad, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then cmdMostrar.Focus()
        End If

        If key = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Arrow keys follow the same order as Enter: 1, 14, 7, 10, 6, 5, 3, 12, 4, 11, 9, 8, 16, 15,
    ''' 2, 13, with Up going back one box. TextBox1 has no Up target.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        Select Case e.KeyCode
            Case Keys.Down
                TextBox14.Focus()
        End Select

    End Sub
    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown

        Select Case e.KeyCode
            Case Keys.Down
                TextBox7.Focus()
        End Select
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
        End Select

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox13.Focus()
        End Select
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
        End Select

    End Sub
    ''' <summary>
    ''' TextBox13 is the end of the chain, so Down does nothing here.
    ''' </summary>
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown

        Select Case e.KeyCode
            Case Keys.Down
        End Select
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
        End Select

    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

        Select Case e.KeyCode
            Case Keys.Down
                TextBox12.Focus()
        End Select
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
        End Select

    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown

        Select Case e.KeyCode
            Case Keys.Down
                TextBox4.Focus()
        End Select
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
        End Select

    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown

        Select Case e.KeyCode
            Case Keys.Down
                TextBox11.Focus()
        End Select
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
        End Select

    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown

        Select Case e.KeyCode
            Case Keys.Down
                TextBox9.Focus()
        End Select
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
        End Select

    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown

        Select Case e.KeyCode
            Case Keys.Down
                TextBox10.Focus()
        End Select
        Select Case e.KeyCode
            Case Keys.Up
                TextBox14.Focus()
        End Select

    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown

        Select Case e.KeyCode
            Case Keys.Down
                TextBox6.Focus()
        End Select
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Runs after TextBox1 passes validation. The condition reads as (Length = 0) = False, so the
    ''' block runs for any non-empty text, even text of spaces only. Three helpers get the box, its
    ''' label and the branch table columns, and each returned string goes to Mensaje, which shows it
    ''' unless it is "0". An empty box only blanks Label2; its Tag is left as it was.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated

        If TextBox1.Text.Length = 0 = False Then
            Mensaje(sentFuncion.descripcion_rango(TextBox1, Label2, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", Principal.EmpCodigo))
            Mensaje(sentFuncion.codigo_rango(TextBox1, "CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Principal.EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe_por_COD(TextBox1, TextBox14))
        Else
            Label2.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Same checks for the upper branch bound. The pair check receives both boxes in lower, upper
    ''' order, as it does from TextBox1.
    ''' </summary>
    Private Sub TextBox14_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated

        If TextBox14.Text.Length = 0 = False Then
            Mensaje(sentFuncion.descripcion_rango(TextBox14, Label9, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", Principal.EmpCodigo))
            Mensaje(sentFuncion.codigo_rango(TextBox14, "CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Principal.EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe_por_COD(TextBox1, TextBox14))
        Else
            Label9.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Non-empty text is parsed with CDate under the current culture and written back as the
    ''' resulting Date converted to text, which puts the typed form into the culture's date format.
    ''' Text that cannot be parsed raises an exception, caught below, that shows a message and
    ''' returns focus to the box.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated

        If TextBox2.Text.Length = 0 = False Then
            Try
                TextBox2.Text = CDate(TextBox2.Text)
                If TextBox13.Text.Trim.Length <> 0 Then
                    ' The comparison runs only when TextBox13 has text. If that text is not a
                    ' date, its CDate also lands in the Catch and shows the same message.
                    If CDate(TextBox13.Text) < CDate(TextBox2.Text) Then
                        Mensaje("La Fecha Desde debe ser Menor que la Fecha Hasta..")
                        TextBox2.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("Por favor ingrese una fecha válida")
                TextBox2.Focus()
            Finally

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Mirror of TextBox2_Validated for the upper date, checking that the lower date is not later
    ''' than this one.
    ''' </summary>
    Private Sub TextBox13_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated

        If TextBox13.Text.Length = 0 = False Then
            Try
                TextBox13.Text = CDate(TextBox13.Text)
                If TextBox2.Text.Trim.Length <> 0 Then
                    If CDate(TextBox2.Text) > CDate(TextBox13.Text) Then
                        Mensaje("La Fecha Hasta debe ser Mayor que la Fecha Desde..")
                        TextBox13.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("Por favor ingrese una fecha válida")
                TextBox13.Focus()
            End Try

        End If

    End Sub
    ''' <summary>
    ''' Line range check: Label4 receives the line description for the lower bound, and the pair is
    ''' checked as TextBox3, TextBox12.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated

        If TextBox3.Text.Length = 0 = False Then
            Mensaje(sentFuncion.descripcion_rango(TextBox3, Label4, "NUMLINEA", "LINEA", "DESLINEA", Principal.EmpCodigo))
            Mensaje(sentFuncion.codigo_rango(TextBox3, "CODLINEA", "LINEA", "NUMLINEA", Principal.EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe_por_COD(TextBox3, TextBox12))
        Else
            Label4.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Upper line bound, described in Label12 and checked against TextBox3.
    ''' </summary>
    Private Sub TextBox12_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated

        If TextBox12.Text.Length = 0 = False Then
            Mensaje(sentFuncion.descripcion_rango(TextBox12, Label12, "NUMLINEA", "LINEA", "DESLINEA", Principal.EmpCodigo))
            Mensaje(sentFuncion.codigo_rango(TextBox12, "CODLINEA", "LINEA", "NUMLINEA", Principal.EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe_por_COD(TextBox3, TextBox12))
        Else
            Label12.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Lower category bound, described in Label5; the pair is TextBox4, TextBox11.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated

        If TextBox4.Text.Length = 0 = False Then
            Mensaje(sentFuncion.descripcion_rango(TextBox4, Label5, "NUMRUBRO", "RUBRO", "DESRUBRO", Principal.EmpCodigo))
            Mensaje(sentFuncion.codigo_rango(TextBox4, "CODRUBRO", "RUBRO", "NUMRUBRO", Principal.EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe_por_COD(TextBox4, TextBox11))
        Else
            Label5.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Upper category bound, described in Label13.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated

        If TextBox11.Text.Length = 0 = False Then
            Mensaje(sentFuncion.descripcion_rango(TextBox11, Label13, "NUMRUBRO", "RUBRO", "DESRUBRO", Principal.EmpCodigo))
            Mensaje(sentFuncion.codigo_rango(TextBox11, "CODRUBRO", "RUBRO", "NUMRUBRO", Principal.EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe_por_COD(TextBox4, TextBox11))
        Else
            Label13.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Lower seller bound, described in Label6; the pair is TextBox7, TextBox10.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated

        If TextBox7.Text.Length = 0 = False Then
            Mensaje(sentFuncion.descripcion_rango(TextBox7, Label6, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", Principal.EmpCodigo))
            Mensaje(sentFuncion.codigo_rango(TextBox7, "CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", Principal.EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe_por_COD(TextBox7, TextBox10))
        Else
            Label6.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Upper seller bound, described in Label14.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated

        If TextBox10.Text.Length = 0 = False Then
            Mensaje(sentFuncion.descripcion_rango(TextBox10, Label14, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", Principal.EmpCodigo))
            Mensaje(sentFuncion.codigo_rango(TextBox10, "CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", Principal.EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe_por_COD(TextBox7, TextBox10))
        Else
            Label14.Text = ""
        End If

    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
        End Select
        Select Case e.KeyCode
            Case Keys.Down
        End Select

    End Sub
    ''' <summary>
    ''' Enter moves to TextBox12. The '*' key opens the line lookup and fills the number and Label4,
    ''' as in TextBox1_KeyPress.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim key As Short = CShort(Asc(e.KeyChar))

        If key = 13 Then
            TextBox12.Focus()
        End If

        If key = 42 Then

            key = 0


            buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", 0)

            If campo_clave_tablas = 0 Then

                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label4.Text = ""
            Else

                TextBox3.Tag = campo_clave_tablas
                TextBox3.Text = sentFuncion.Descripcion_Tabla("NUMLINEA", "LINEA", "CODLINEA", campo_clave_tablas, Principal.EmpCodigo)
                Label4.Text = sentFuncion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", campo_clave_tablas, Principal.EmpCodigo)
                If Label4.Text = "0" Then
                    Label4.Text = ""
                End If

            End If

        End If

        If key = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Upper line bound: Enter moves to the first category box, and '*' searches LINEA and fills
    ''' Label12.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress

        Dim key As Short = CShort(Asc(e.KeyChar))

        If key = 13 Then
            TextBox4.Focus()
        End If

        If key = 42 Then

            key = 0


            buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", 0)

            If campo_clave_tablas = 0 Then

                TextBox12.Tag = 0
                TextBox12.Text = ""
                Label12.Text = ""
            Else

                TextBox12.Tag = campo_clave_tablas
                TextBox12.Text = sentFuncion.Descripcion_Tabla("NUMLINEA", "LINEA", "CODLINEA", campo_clave_tablas, Principal.EmpCodigo)
                Label12.Text = sentFuncion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", campo_clave_tablas, Principal.EmpCodigo)
                If Label12.Text = "0" Then
                    Label12.Text = ""
                End If

            End If

        End If

        If key = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Lower category bound: '*' searches RUBRO and fills Label5, and Enter moves to TextBox11.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress

        Dim key As Short = CShort(Asc(e.KeyChar))

        If key = 13 Then
            TextBox11.Focus()
        End If

        If key = 42 Then

            key = 0


            buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", 0)

            If campo_clave_tablas = 0 Then

                TextBox4.Tag = 0
                TextBox4.Text = ""
                Label5.Text = ""
            Else

                TextBox4.Tag = campo_clave_tablas
                TextBox4.Text = sentFuncion.Descripcion_Tabla("NUMRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, Principal.EmpCodigo)
                Label5.Text = sentFuncion.Descripcion_Tabla("DESRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, Principal.EmpCodigo)
                If Label5.Text = "0" Then
                    Label5.Text = ""
                End If

            End If

        End If

        If key = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Upper category bound: Enter moves on to the voucher type boxes, and '*' searches RUBRO and
    ''' fills Label13.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress

        Dim key As Short = CShort(Asc(e.KeyChar))

        If key = 13 Then
            TextBox9.Focus()
        End If

        If key = 42 Then

            key = 0


            buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", 0)

            If campo_clave_tablas = 0 Then

                TextBox11.Tag = 0
                TextBox11.Text = ""
                Label13.Text = ""
            Else

                TextBox11.Text = sentFuncion.Descripcion_Tabla("NUMRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, Principal.EmpCodigo)
                Label13.Text = sentFuncion.Descripcion_Tabla("DESRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, Principal.EmpCodigo)
                If Label13.Text = "0" Then
                    Label13.Text = ""
                End If

            End If

        End If

        If key = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Lower seller bound: '*' searches VENDEDOR and fills Label6, and Enter moves to TextBox10.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress

        Dim key As Short = CShort(Asc(e.KeyChar))

        If key = 13 Then
            TextBox10.Focus()
        End If

        If key = 42 Then

            key = 0


            buscar_tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", 0)

            If campo_clave_tablas = 0 Then

                TextBox7.Tag = 0
                TextBox7.Text = ""
                Label6.Text = ""
            Else

                TextBox7.Tag = campo_clave_tablas
                TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", campo_clave_tablas, Principal.EmpCodigo)
                Label6.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", campo_clave_tablas, Principal.EmpCodigo)
                If Label6.Text = "0" Then
                    Label6.Text = ""
                End If

            End If

            e.Handled = True

        End If

        If key = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Upper seller bound: Enter moves to the client boxes, and '*' fills Label14 with the chosen
    ''' seller's description.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress

        Dim key As Short = CShort(Asc(e.KeyChar))

        If key = 13 Then
            TextBox6.Focus()
        End If

        If key = 42 Then

            key = 0


            buscar_tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", 0)

            If campo_clave_tablas = 0 Then

                TextBox10.Tag = 0
                TextBox10.Text = ""
                Label14.Text = ""
            Else

                TextBox10.Tag = campo_clave_tablas
                TextBox10.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", campo_clave_tablas, Principal.EmpCodigo)
                Label14.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", campo_clave_tablas, Principal.EmpCodigo)
                If Label14.Text = "0" Then
                    Label14.Text = ""
                End If

            End If

            e.Handled = True

        End If

        If key = 0 Then
            e.Handled = True
        End If


    End Sub
    ''' <summary>
    ''' The client boxes continue the arrow chain between the seller boxes and the line boxes.
    ''' </summary>
    Private Sub TextBox6_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
        End Select
        Select Case e.KeyCode
            Case Keys.Down
                TextBox5.Focus()
        End Select

    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
        End Select
        Select Case e.KeyCode
            Case Keys.Down
                TextBox3.Focus()
        End Select

    End Sub
    ''' <summary>
    ''' The voucher type boxes sit between the category boxes and the sale number boxes in the arrow
    ''' chain.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
        End Select
        Select Case e.KeyCode
            Case Keys.Down
                TextBox8.Focus()
        End Select

    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
        End Select
        Select Case e.KeyCode
            Case Keys.Down
                TextBox16.Focus()
        End Select

    End Sub
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
        End Select
        Select Case e.KeyCode
            Case Keys.Down
                TextBox15.Focus()
        End Select

    End Sub
    ''' <summary>
    ''' Down from the upper sale number jumps to the lower date box, leading into the date pair at
    ''' the end of the chain.
    ''' </summary>
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
        End Select
        Select Case e.KeyCode
            Case Keys.Down
                TextBox2.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Lower client bound. The description column passed is a SQL expression joining the trimmed
    ''' surname and name with a comma, so Label16 shows text in "surname, name" form.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress

        Dim key As Short = CShort(Asc(e.KeyChar))
        If key = 13 Then
            TextBox5.Focus()
        End If
        If key = 42 Then
            key = 0
            buscar_tabla("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", 0)

            If campo_clave_tablas = 0 Then

                TextBox6.Tag = 0
                TextBox6.Text = ""
                Label16.Text = ""
            Else

                TextBox6.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", campo_clave_tablas, Principal.EmpCodigo)
                Label16.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", campo_clave_tablas, Principal.EmpCodigo)
                If Label16.Text = "0" Then
                    Label16.Text = ""
                End If

            End If
            e.Handled = True
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper client bound, using the same surname, name expression for Label18; Enter moves to the
    ''' line boxes.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        Dim key As Short = CShort(Asc(e.KeyChar))
        If key = 13 Then
            TextBox3.Focus()
        End If
        If key = 42 Then
            key = 0
            buscar_tabla("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", 0)

            If campo_clave_tablas = 0 Then

                TextBox5.Tag = 0
                TextBox5.Text = ""
                Label18.Text = ""
            Else

                TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", campo_clave_tablas, Principal.EmpCodigo)
                Label18.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", campo_clave_tablas, Principal.EmpCodigo)
                If Label18.Text = "0" Then
                    Label18.Text = ""
                End If

            End If
            e.Handled = True
        End If
        If key = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Lower voucher type bound: '*' searches TIPOCOMPROBANTE and puts its description in Label24.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress

        Dim key As Short = CShort(Asc(e.KeyChar))
        If key = 13 Then
            TextBox8.Focus()
        End If
        If key = 42 Then
            key = 0
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", 0)

            If campo_clave_tablas = 0 Then

                TextBox9.Tag = 0
                TextBox9.Text = ""
                Label24.Text = ""
            Else

                ' Text receives the voucher type number and Label24 its description, both read by
                ' the internal code the dialog returned.
                TextBox9.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, Principal.EmpCodigo)
                Label24.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, Principal.EmpCodigo)
                If Label24.Text = "0" Then
                    Label24.Text = ""
                End If

            End If
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper voucher type bound, described in Label28; Enter moves to the sale number boxes.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress

        Dim key As Short = CShort(Asc(e.KeyChar))

        If key = 13 Then
            TextBox16.Focus()
        End If
        If key = 42 Then
            key = 0
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", 0)

            If campo_clave_tablas = 0 Then

                TextBox8.Tag = 0
                TextBox8.Text = ""
                Label28.Text = ""
            Else

                TextBox8.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, Principal.EmpCodigo)
                Label28.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, Principal.EmpCodigo)
                If Label28.Text = "0" Then
                    Label28.Text = ""
                End If

            End If
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Lower sale number. The lookup shows the sale number as its description and the sale date,
    ''' formatted by SQL Server style 103 as dd/mm/yyyy, in place of a number column. After a
    ''' choice, only the box text is filled, with NUMVENTA.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress

        Dim key As Short = CShort(Asc(e.KeyChar))
        If key = 13 Then
            TextBox15.Focus()
        End If
        If key = 42 Then
            key = 0
            buscar_tabla("VENTAS", "RTRIM(NUMVENTA)", "CODVENTA", "CONVERT(VARCHAR(10), FECHAVENTA, 103)", 0)

            If campo_clave_tablas = 0 Then

                TextBox16.Tag = 0
                TextBox16.Text = ""
                Label31.Text = ""
            Else

                TextBox16.Text = sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", campo_clave_tablas, Principal.EmpCodigo)
                If Label31.Text = "0" Then
                    Label31.Text = ""
                End If

            End If
            e.Handled = True
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper sale number, looked up the same way; Enter moves on to the lower date box.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress

        Dim key As Short = CShort(Asc(e.KeyChar))
        If key = 13 Then
            TextBox2.Focus()
        End If
        If key = 42 Then
            key = 0
            buscar_tabla("VENTAS", "RTRIM(NUMVENTA)", "CODVENTA", "CONVERT(VARCHAR(10), FECHAVENTA, 103)", 0)

            If campo_clave_tablas = 0 Then

                TextBox15.Tag = 0
                TextBox15.Text = ""
                Label32.Text = ""
            Else

                TextBox15.Text = sentFuncion.Descripcion_Tabla("NUMVENTA", "VENTAS", "CODVENTA", campo_clave_tablas, Principal.EmpCodigo)
                If Label32.Text = "0" Then
                    Label32.Text = ""
                End If

            End If
            e.Handled = True
        End If
        If key = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Client range check. The description column is the same surname, name expression that the
    ''' lookup uses.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated

        If TextBox6.Text.Length = 0 = False Then
            Mensaje(sentFuncion.descripcion_rango(TextBox6, Label16, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", Principal.EmpCodigo))
            Mensaje(sentFuncion.codigo_rango(TextBox6, "CODCLIENTE", "CLIENTES", "NUMCLIENTE", Principal.EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe_por_COD(TextBox6, TextBox5))
        Else
            Label16.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Upper client bound, described in Label18 and checked against TextBox6 in lower, upper order.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated

        If TextBox5.Text.Length = 0 = False Then
            Mensaje(sentFuncion.descripcion_rango(TextBox5, Label18, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", Principal.EmpCodigo))
            Mensaje(sentFuncion.codigo_rango(TextBox5, "CODCLIENTE", "CLIENTES", "NUMCLIENTE", Principal.EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe_por_COD(TextBox6, TextBox5))
        Else
            Label18.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Voucher type range check for the pair TextBox9, TextBox8, with the description going to
    ''' Label24.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated

        If TextBox9.Text.Length = 0 = False Then
            Mensaje(sentFuncion.descripcion_rango(TextBox9, Label24, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", Principal.EmpCodigo))
            Mensaje(sentFuncion.codigo_rango(TextBox9, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe_por_COD(TextBox9, TextBox8))
        Else
            Label24.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Upper voucher type bound, described in Label28.
    ''' </summary>
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated

        If TextBox8.Text.Length = 0 = False Then
            Mensaje(sentFuncion.descripcion_rango(TextBox8, Label28, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", Principal.EmpCodigo))
            Mensaje(sentFuncion.codigo_rango(TextBox8, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe_por_COD(TextBox9, TextBox8))
        Else
            Label28.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Sale number range check. The label receives the sale date as dd/mm/yyyy text through style
    ''' 103, not a name.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated

        If TextBox16.Text.Length = 0 = False Then
            Mensaje(sentFuncion.descripcion_rango(TextBox16, Label31, "NUMVENTA", "VENTAS", "CONVERT(VARCHAR(10), FECHAVENTA, 103)", Principal.EmpCodigo))
            Mensaje(sentFuncion.codigo_rango(TextBox16, "CODVENTA", "VENTAS", "NUMVENTA", Principal.EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe_por_COD(TextBox16, TextBox15))
        Else
            Label31.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Upper sale number, checked against TextBox16 in lower, upper order.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated

        If TextBox15.Text.Length = 0 = False Then
            Mensaje(sentFuncion.descripcion_rango(TextBox15, Label32, "NUMVENTA", "VENTAS", "CONVERT(VARCHAR(10), FECHAVENTA, 103)", Principal.EmpCodigo))
            Mensaje(sentFuncion.codigo_rango(TextBox15, "CODVENTA", "VENTAS", "NUMVENTA", Principal.EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe_por_COD(TextBox16, TextBox15))
        Else
            Label32.Text = ""
        End If

    End Sub

End Class

End Namespace
