' Drives a report filter form. The user picks a range of branches, a range of dates and a range of
' doctor codes; the form checks them, turns them into SQL condition text and opens the report in a
' new viewer. Load runs AsignarEventos, limpiar, Texto and Configuraciones in that order, so the
' defaults are set before the saved window state and gradient colours from ElriVo.xml are applied,
' and closing writes both back. cmdMostrar runs Validaciones, then ArmarCondicion, which refills
' the condiciones field, then infRop, which reads that field, so the three must stay in that
' order. Key handlers filter typed characters, open lookup dialogs and move focus along branch
' from, branch to, Fecha1, Fecha2, TextBox2, TextBox1 and cmdMostrar.
Imports Funcion.Sistema
Imports System.Data.SqlClient
Imports System
Imports System.Xml
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

Namespace Stock
Partial Public Class InfRop
   ''' <summary>
   ''' Report data source: infRop passes it the filter texts, condiciones and orden, and binds the
   ''' result to the report.
   ''' </summary>
   Private SentInformes As New SentInformes.Informes
   Private ann As New Funcion.Sistema
   ''' <summary>
   ''' Colour names captured by ColorChanged from the two pickers; _Closing writes them to the keys
   ''' Name &amp; "Color1" and Name &amp; "Color2".
   ''' </summary>
   Private Color1 As String
   Private Color2 As String
   ''' <summary>
   ''' Rebuilt from scratch by each ArmarCondicion call. Every clause starts with " AND ", so the
   ''' text is meant to follow an existing condition, and it stays empty when no filter is filled.
   ''' </summary>
   Private condiciones As String
   Dim EmpDescripcion = "EMPRESA DE PRUEBA"
   ''' <summary>
   ''' Holds the same date clauses as condiciones but none of the branch or doctor ones; it is reset
   ''' together with condiciones.
   ''' </summary>
   Private condicionesDevolucion As String = ""
   Private canDecimales As Integer
   ''' <summary>
   ''' Sort key set by infRop from the radio buttons; infRop overwrites it on every report, so a
   ''' value set from outside does not survive.
   ''' </summary>
   Public orden As String = ""
   Private ordenforma As String
   Private SimbolosMoneda As String
   ''' <summary>
   ''' Used by limpiar to read the fixed branch's number and description.
   ''' </summary>
   Private sentFuncion As New Funcion.Funcion
   Dim tipo As Integer

#Region "COLORES"


   ''' <summary>
   ''' Repaints so the gradient follows the new picker colours at once, then stores both colour
   ''' names for saving on close, even when only one picker changed.
   ''' </summary>
   Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
       TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

      Me.Refresh()
      Color1 = Me.TopLeftColor.Color.Name.ToString
      Color2 = Me.BottomRightColor.Color.Name.ToString

   End Sub

   ''' <summary>
   ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
   ''' The empty Catch drops any painting error; for example, a zero-size client area makes the
   ''' brush constructor throw and leaves PaintBrush as Nothing, which the Finally check allows for.
   ''' The brush is disposed whether or not painting succeeded.
   ''' </summary>
   Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
      Dim PaintBrush As Brush
      Try
         PaintBrush = New System.Drawing.Drawing2D. _
       LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, _
       Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
         e.Graphics.FillRectangle(PaintBrush, Me.ClientRectangle)
      Catch
      Finally
         If Not PaintBrush Is Nothing Then PaintBrush.Dispose()
      End Try

   End Sub

   ''' <summary>
   ''' Forces a full repaint on every resize, because the gradient is computed from the whole
   ''' ClientRectangle and must be redrawn at the new size.
   ''' </summary>
   Private Sub RangoDocIngresadosProv_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
      Refresh()
   End Sub

#End Region

#Region "Inicializar"

   ''' <summary>
   ''' Reads ElriVo.xml from the executable's folder. Under configuration/Usuario, the add node
   ''' keyed by the form name holds "1" for maximised; anything else means normal. Keys Name &amp;
   ''' "Color1" and Name &amp; "Color2" hold colour names for Color.FromName. A missing file, or an
   ''' add node without a key or value attribute, throws here during Load.
   ''' </summary>
   Sub Configuraciones()

      Dim principalAssembly As [Assembly] = [Assembly].GetExecutingAssembly()
      Dim rutaEjec As String = System.Reflection.Assembly.GetExecutingAssembly().Location
      Dim RutaExec As String = rutaEjec
      RutaExec = IO.Path.GetDirectoryName(rutaEjec)


      Dim f As New FileInfo(RutaExec & "\ElriVo.xml")
      Dim doc As New XmlDocument
      doc.Load(f.FullName)

      Dim node As XmlNode
      ' Only the add children of configuration/Usuario are read. If either element is missing, the
      ' indexer gives Nothing and the loop throws. A later node with the same key overrides what
      ' an earlier one set.
      For Each node In doc("configuration")("Usuario")
         If node.Name = "add" Then
            If node.Attributes.GetNamedItem("key").Value = Me.Name Then
               If node.Attributes.GetNamedItem("value").Value = "1" Then
                  Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
               Else
                  Me.WindowState = System.Windows.Forms.FormWindowState.Normal
               End If
            End If
            If node.Attributes.GetNamedItem("key").Value = Me.Name & "Color1" Then
               ' Color.FromName does not throw on an unknown name, so a bad value in the file only
               ' produces an unexpected colour.
               TopLeftColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
            End If
            If node.Attributes.GetNamedItem("key").Value = Me.Name & "Color2" Then
               BottomRightColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
            End If
         End If
      Next
   End Sub

   ''' <summary>
   ''' Rewrites only add nodes that already exist in ElriVo.xml and never creates missing keys, so
   ''' a setting without a node is not saved. Window state is stored as "1" for maximised and "0"
   ''' otherwise.
   ''' </summary>
   Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
      Dim principalAssembly As [Assembly] = [Assembly].GetExecutingAssembly()
      Dim rutaEjec As String = System.Reflection.Assembly.GetExecutingAssembly().Location
      Dim RutaExec As String = rutaEjec
      RutaExec = IO.Path.GetDirectoryName(rutaEjec)


      Dim f As New FileInfo(RutaExec & "\ElriVo.xml")
      Dim doc As New XmlDocument
      doc.Load(f.FullName)

      Dim node As XmlNode
      ' Uses the same walk as Configuraciones but writes instead: the window state comes from the
      ' current WindowState, and the colours come from Color1 and Color2 as ColorChanged last left
      ' them.
      For Each node In doc("configuration")("Usuario")
         If node.Name = "add" Then
            If node.Attributes.GetNamedItem("key").Value = Me.Name Then
               If Me.WindowState = FormWindowState.Maximized Then
                  node.Attributes.GetNamedItem("value").Value = "1"
               Else
                  node.Attributes.GetNamedItem("value").Value = "0"
               End If
            End If
            If node.Attributes.GetNamedItem("key").Value = Me.Name & "Color1" Then
               node.Attributes.GetNamedItem("value").Value = Color1
            End If
            If node.Attributes.GetNamedItem("key").Value = Me.Name & "Color2" Then
               node.Attributes.GetNamedItem("value").Value = Color2
            End If

         End If
      Next
      ' Saves the whole document, so entries under other keys are written back exactly as they
      ' were loaded.
      doc.Save(f.FullName)

   End Sub
   ''' <summary>
   ''' Closes the form on Escape. It is attached to the form's KeyPress by Texto, not by a Handles
   ''' clause.
   ''' </summary>
   Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
      Dim Kc As Short = Asc(e.KeyChar)
      If Kc = Windows.Forms.Keys.Escape Then Me.Close()
   End Sub

   ''' <summary>
   ''' Sets fixed captions, checks FlatRadioButton4 so the report sorts by C.NUMCLIENTE by default,
   ''' adds tooltips and hooks Salir. It should run once per form, because each call adds another
   ''' Salir handler.
   ''' </summary>
   Sub Texto()
      Label2.Text = "Desde Sucursal"
      Label1.Text = "Hasta Sucursal"
      Label16.Text = "Desde Fecha"
      Label14.Text = "Hasta Fecha "
      Me.FlatRadioButton4.Checked = True


      Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
      Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")

      AddHandler KeyPress, AddressOf Salir
   End Sub

#End Region

#Region "Limpiar"

   ''' <summary>
   ''' Resets the filters. When SucCodigoPertenece is the text "NULL", both branch boxes are emptied
   ''' and the sort option returns to FlatRadioButton4. Otherwise both boxes are fixed to that
   ''' branch and made read-only, which also blocks the lookup in their KeyPress handlers. Both
   ''' dates go back to today and the doctor range is emptied.
   ''' </summary>
   Sub limpiar()
      If SucCodigoPertenece = "NULL" Then
         Me.txtNumSucursalDesde.Text = ""
         Me.txtNumSucursalHasta.Text = ""
         Me.lblDescripSucursalDesde.Text = ""
         lblDescripSucursalHasta.Text = ""
         Me.FlatRadioButton4.Checked = True
         Me.FlatRadioButton6.Checked = False

      Else

         ' Tag keeps the branch key and Text shows its NUMSUCURSAL; desde and hasta are set equal,
         ' so the report covers that single branch.
         Me.txtNumSucursalDesde.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigoPertenece, EmpCodigo)
         Me.txtNumSucursalDesde.Tag = SucCodigoPertenece


         Me.txtNumSucursalHasta.Text = Me.txtNumSucursalDesde.Text
         Me.txtNumSucursalHasta.Tag = Me.txtNumSucursalDesde.Tag


         ' The description is looked up by the NUMSUCURSAL just fetched, not by the key.
         Me.lblDescripSucursalDesde.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Me.txtNumSucursalDesde.Text, EmpCodigo)
         lblDescripSucursalHasta.Text = Me.lblDescripSucursalDesde.Text

         Me.txtNumSucursalDesde.ReadOnly = True
         Me.txtNumSucursalHasta.ReadOnly = True

      End If

      TextBox4.Text = ""
      Fecha1.Text = Now.ToShortDateString
      Fecha2.Text = Now.ToShortDateString

      Me.TextBox2.Text = ""
      Me.TextBox1.Text = ""
      Me.Label6.Text = ""
      Me.Label5.Text = ""
   End Sub


   Private Sub SeleccionaTexto(ByRef textbox As System.Windows.Forms.TextBox)
      textbox.SelectionStart = 0
      textbox.SelectionLength = Len(textbox.Text)
      textbox.Focus()
   End Sub
#End Region


   Private Sub RangoDocIngresadosProv_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
      Call AsignarEventos(Me)
      Me.limpiar()
      Texto()
      Me.Configuraciones()

      txtNumSucursalDesde.Focus()

   End Sub


   ''' <summary>
   ''' When Validaciones fails, nothing is built or shown; it has already shown a message and moved
   ''' focus.
   ''' </summary>
   Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
      If Validaciones() Then
         ArmarCondicion()
         infRop()
      End If
   End Sub

   Private Sub cmdlimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
      limpiar()
   End Sub

   ''' <summary>
   ''' Opens the BuscarCodigo lookup on nombre_tabla, handing it the table and column names through
   ''' CodigoBus, NumCodigoBus, DescripcionBus and NombretablaBus before ShowDialog.
   ''' MdBuscador.Campo_clave_tablas is reset to 0 first, so a cancelled dialog leaves 0, which the
   ''' branch handlers treat as nothing chosen; on OK it takes the dialog's CodBuscar.
   ''' </summary>
   Public Sub Buscar(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, _
                 ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
      Dim Buscador As New BuscarCodigo
      Dim f As New Funcion.Funcion


      MdBuscador.Campo_clave_tablas = 0

      CodigoBus = nombre_campo_codigo
      NumCodigoBus = nombre_campo_numcodigo
      DescripcionBus = nombre_campo_descripcion
      NombretablaBus = nombre_tabla

      Buscador.Text = nombre_tabla
      Buscador.ShowDialog()
      If Buscador.DialogResult = System.Windows.Forms.DialogResult.OK Then
         With Buscador.ResultadoBusqueda
            MdBuscador.Campo_clave_tablas = .CodBuscar
         End With
      End If
      Buscador.Dispose()

   End Sub

   ''' <summary>
   ''' Enter moves on to Fecha2; the key with code 42 shows the date box's own Mensaje text.
   ''' </summary>
   Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
      Dim Kc As Short = Asc(e.KeyChar)
      If Kc = Windows.Forms.Keys.Enter Then Me.Fecha2.Focus()
      If Kc = 42 Then
         Mensaje(Fecha1.Mensaje)
      End If
   End Sub
   Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
      Dim Kc As Short = Asc(e.KeyChar)
      If Kc = Windows.Forms.Keys.Enter Then Me.TextBox2.Focus()
      If Kc = 42 Then
         Mensaje(Fecha2.Mensaje)
      End If
   End Sub

   Private Sub TxtMoneda1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
      Dim Kc As Short = Asc(e.KeyChar)
      If Kc = Windows.Forms.Keys.Enter Then Me.cmdMostrar.Focus()
      If Kc = Windows.Forms.Keys.None Then e.Handled = True
   End Sub

   ''' <summary>
   ''' Up and Down walk the field chain: Up goes to the previous field and Down to the next, the
   ''' same order that Enter follows in the KeyPress handlers.
   ''' </summary>
   Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
      Select Case e.KeyCode
         Case Windows.Forms.Keys.Up
            Me.txtNumSucursalHasta.Focus()
         Case Windows.Forms.Keys.Down
            Me.Fecha2.Focus()
      End Select

   End Sub

   Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
      Select Case e.KeyCode
         Case Windows.Forms.Keys.Up
            Me.Fecha1.Focus()
         Case Windows.Forms.Keys.Down
            Me.TextBox2.Focus()
      End Select
   End Sub

   Private Sub TEXTBOX10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)


   End Sub

   Private Sub TEXTBOX11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)


   End Sub

   ''' <summary>
   ''' Shows Fecha1.Mensaje each time the box passes validation on leaving, just as the code-42 key
   ''' does on demand.
   ''' </summary>
   Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
      Mensaje(Fecha1.Mensaje)
   End Sub

   Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
      Mensaje(Fecha2.Mensaje)
   End Sub

   ''' <summary>
   ''' Checks the doctor, branch and date ranges in that order and stops at the first bad one with a
   ''' message and focus on a field to correct. It returns True when every pair is ordered or has a
   ''' blank side. Codes are compared as strings, character by character: hasta "003" with desde
   ''' "005" is rejected because "003" &lt; "005".
   ''' </summary>
   Function Validaciones() As Boolean
      ' TextBox2 is the lower doctor bound and TextBox1 the upper, as ArmarCondicion uses them, so
      ' TextBox1 < TextBox2 is the reversed case.
      If Me.TextBox1.Text.Length <> 0 And Me.TextBox2.Text.Length <> 0 Then
         If Me.TextBox1.Text < Me.TextBox2.Text Then
            Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
            Me.TextBox2.Focus()
            Return False
         End If
      End If
      If Me.txtNumSucursalDesde.Text.Length <> 0 And Me.txtNumSucursalHasta.Text.Length <> 0 Then
         If Me.txtNumSucursalHasta.Text < Me.txtNumSucursalDesde.Text Then
            Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
            Me.txtNumSucursalHasta.Focus()
            Return False
         End If
      End If
      ' Dates are compared only when both are filled, and the comparison uses the parsed FechaDate
      ' values rather than the text.
      If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
         If Me.Fecha2.FechaDate < Me.Fecha1.FechaDate Then
            Mensaje("La fecha debe ser mayor")
            Me.Fecha2.Focus()
            Return False
         End If
      End If
      Return True
   End Function

   ''' <summary>
   ''' Doubles each single quote so a typed value stays inside its SQL string literal; for example,
   ''' a'b becomes a''b.
   ''' </summary>
   Private Function TextoSql(ByVal valor As String) As String
      Return Replace(valor, "'", "''")
   End Function

   ''' <summary>
   ''' For each of branch (S.NUMSUCURSAL), date (C.FECHAINGRESO) and doctor (M.NUMMEDICO), adds a
   ''' two-sided, lower-only or upper-only clause depending on which boxes are filled, and nothing
   ''' when both are blank. Values are trimmed and passed through TextoSql. Example: branch desde
   ''' "01" with hasta blank and no dates or doctors gives " AND S.NUMSUCURSAL &gt;= '01' ".
   ''' </summary>
   Sub ArmarCondicion()

      ' Both strings are cleared first, so filters from a previous report never carry over.
      condiciones = ""
      condicionesDevolucion = ""

      If txtNumSucursalDesde.Text.Trim.Length <> 0 And txtNumSucursalHasta.Text.Trim.Length <> 0 Then
         condiciones = condiciones & " AND S.NUMSUCURSAL >= '" & TextoSql(Me.txtNumSucursalDesde.Text.Trim) & "' AND S.NUMSUCURSAL  <= '" & TextoSql(Me.txtNumSucursalHasta.Text.Trim) & "' "
      End If
      If txtNumSucursalDesde.Text.Trim.Length <> 0 And txtNumSucursalHasta.Text.Trim.Length = 0 Then
         condiciones = condiciones & " AND S.NUMSUCURSAL >= '" & TextoSql(Me.txtNumSucursalDesde.Text.Trim) & "' "
      End If

      If Me.txtNumSucursalDesde.Text.Trim.Length = 0 And Me.txtNumSucursalHasta.Text.Trim.Length <> 0 Then
         condiciones = condiciones & " AND  S.NUMSUCURSAL  <= '" & TextoSql(Me.txtNumSucursalHasta.Text.Trim) & "' "
      End If
      ' Each date bound is cast from the FechaCadena text to DATETIME by the server, so that text
      ' must be in a form the server can convert.
      If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena = "" Then
         condiciones = condiciones & " AND C.FECHAINGRESO >= CAST('" & TextoSql(Me.Fecha1.FechaCadena) & "' AS DATETIME) "
         condicionesDevolucion = condicionesDevolucion & " AND C.FECHAINGRESO >= CAST('" & TextoSql(Me.Fecha1.FechaCadena) & "' AS DATETIME) "

      End If
      If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
         condiciones = condiciones & " AND C.FECHAINGRESO >= CAST('" & TextoSql(Me.Fecha1.FechaCadena) & "' AS DATETIME) AND C.FECHAINGRESO <= CAST('" & TextoSql(Me.Fecha2.FechaCadena) & "' AS DATETIME) "
         condicionesDevolucion = condicionesDevolucion & " AND C.FECHAINGRESO >= CAST('" & TextoSql(Me.Fecha1.FechaCadena) & "' AS DATETIME) AND C.FECHAINGRESO <= CAST('" & TextoSql(Me.Fecha2.FechaCadena) & "' AS DATETIME) "

      End If
      If Me.Fecha1.FechaCadena = "" And Me.Fecha2.FechaCadena <> "" Then
         condiciones = condiciones & " AND C.FECHAINGRESO <= CAST('" & TextoSql(Me.Fecha2.FechaCadena) & "' AS DATETIME) "
         condicionesDevolucion = condicionesDevolucion & " AND C.FECHAINGRESO <= CAST('" & TextoSql(Me.Fecha2.FechaCadena) & "' AS DATETIME) "


      End If

      ' TextBox2 supplies the lower doctor bound and TextBox1 the upper.
      If Me.TextBox2.Text.Trim.Length <> 0 And Me.TextBox1.Text.Trim.Length <> 0 Then
         condiciones = condiciones & " AND M.NUMMEDICO >= '" & TextoSql(Me.TextBox2.Text.Trim) & "' AND M.NUMMEDICO <= '" & TextoSql(Me.TextBox1.Text.Trim) & "' "
      End If
      If Me.TextBox2.Text.Trim.Length <> 0 And Me.TextBox1.Text.Trim.Length = 0 Then
         condiciones = condiciones & " AND M.NUMMEDICO >= '" & TextoSql(Me.TextBox2.Text.Trim) & "' "
      End If
      If Me.TextBox2.Text.Trim.Length = 0 And Me.TextBox1.Text.Trim.Length <> 0 Then
         condiciones = condiciones & " AND M.NUMMEDICO <= '" & TextoSql(Me.TextBox1.Text.Trim) & "' "
      End If
   End Sub

   ''' <summary>
   ''' Keeps only characters found in Letras: any other character sets Kc to 0, and the last line
   ''' then marks the key handled so it never reaches the box. Enter, which is in Letras, moves
   ''' focus to the hasta box. The code-42 key opens the branch lookup unless the box is read-only,
   ''' and that key is always swallowed.
   ''' </summary>
   Private Sub txtNumSucursalDesde_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursalDesde.KeyPress
      Dim Kc As Short = Asc(e.KeyChar)
      Dim Letras As Object
      Letras = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Windows.Forms.Keys.Back) & Chr(Windows.Forms.Keys.Return) & " *"
      If InStr(Letras, Chr(Kc)) = 0 Then Kc = 0 Else If Kc = Windows.Forms.Keys.Enter Then Me.txtNumSucursalHasta.Focus()
      If Kc = 42 And Me.txtNumSucursalDesde.ReadOnly = False Then
         MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
         ' A 0 from the lookup means nothing was chosen and clears the box, its Tag and its
         ' description. Otherwise the key goes to Tag, and the number and description are read
         ' back from SUCURSAL.
         If MdBuscador.Campo_clave_tablas = 0 Then
            Me.txtNumSucursalDesde.Tag = 0
            Me.txtNumSucursalDesde.Text = ""
            Me.lblDescripSucursalDesde.Text = ""
         Else
            Me.txtNumSucursalDesde.Tag = MdBuscador.Campo_clave_tablas
            Me.txtNumSucursalDesde.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", MdBuscador.Campo_clave_tablas, EmpCodigo)
            Me.lblDescripSucursalDesde.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", MdBuscador.Campo_clave_tablas, EmpCodigo)
         End If
         Kc = 0
      End If
      If Kc = 0 Then e.Handled = True


   End Sub

   ''' <summary>
   ''' Filters and looks up like the desde box, but Enter moves on to Fecha1.
   ''' </summary>
   Private Sub txtNumSucursalHasta_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursalHasta.KeyPress
      Dim Kc As Short = Asc(e.KeyChar)
      Dim Letras As Object
      Letras = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Windows.Forms.Keys.Back) & Chr(Windows.Forms.Keys.Return) & " *"
      If InStr(Letras, Chr(Kc)) = 0 Then Kc = 0 Else If Kc = Windows.Forms.Keys.Enter Then Me.Fecha1.Focus()
      If Kc = 42 And Me.txtNumSucursalHasta.ReadOnly = False Then
         MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
         If MdBuscador.Campo_clave_tablas = 0 Then
            Me.txtNumSucursalHasta.Tag = 0
            Me.txtNumSucursalHasta.Text = ""
            Me.lblDescripSucursalHasta.Text = ""
         Else
            Me.txtNumSucursalHasta.Tag = MdBuscador.Campo_clave_tablas
            Me.txtNumSucursalHasta.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", MdBuscador.Campo_clave_tablas, EmpCodigo)
            Me.lblDescripSucursalHasta.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", MdBuscador.Campo_clave_tablas, EmpCodigo)
         End If
         Kc = 0
      End If
      If Kc = 0 Then e.Handled = True

   End Sub

   ''' <summary>
   ''' Up does nothing here because this is the first field in the chain.
   ''' </summary>
   Private Sub txtNumSucursalDesde_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursalDesde.KeyDown
      Select Case e.KeyCode

         Case Keys.Up

         Case Keys.Down
            Me.txtNumSucursalHasta.Focus()
      End Select
   End Sub

   Private Sub txtNumSucursalHasta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursalHasta.KeyDown
      Select Case e.KeyCode
         Case Keys.Up
            Me.txtNumSucursalDesde.Focus()
         Case Keys.Down
            Me.Fecha1.Focus()
      End Select
   End Sub

   ''' <summary>
   ''' When the box is left, a non-empty number is checked against SUCURSAL for the company. An
   ''' unknown number is cleared with a message; a known one shows its trimmed description. The Tag
   ''' is not changed here.
   ''' </summary>
   Private Sub txtNumSucursalDesde_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursalDesde.Validated
      If Me.txtNumSucursalDesde.Text.Trim.Length > 0 Then
         If funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Me.txtNumSucursalDesde.Text, EmpCodigo) = 0 Then
            Me.lblDescripSucursalDesde.Text = ""
            Mensaje("Sucursal no esta definido")
            Me.txtNumSucursalDesde.Text = ""
         Else
            Me.lblDescripSucursalDesde.Text = funcion.Descripcion_Tabla("RTRIM(DESSUCURSAL)", "SUCURSAL", "NUMSUCURSAL", Me.txtNumSucursalDesde.Text, EmpCodigo)
         End If
      Else
         Me.lblDescripSucursalDesde.Text = ""
      End If
   End Sub

   Private Sub txtNumSucursalHasta_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursalHasta.Validated
      If Me.txtNumSucursalHasta.Text.Trim.Length > 0 Then
         If funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Me.txtNumSucursalHasta.Text, EmpCodigo) = 0 Then
            Me.lblDescripSucursalHasta.Text = ""
            Mensaje("Sucursal no esta definido")
            Me.txtNumSucursalHasta.Text = ""
         Else
            Me.lblDescripSucursalHasta.Text = funcion.Descripcion_Tabla("RTRIM(DESSUCURSAL)", "SUCURSAL", "NUMSUCURSAL", Me.txtNumSucursalHasta.Text, EmpCodigo)
         End If
      Else
         Me.lblDescripSucursalHasta.Text = ""
      End If
   End Sub

   Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click

   End Sub

   Private Sub textbox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

   End Sub

   Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

   End Sub

   ''' <summary>
   ''' Validates the lower doctor code through validacion_codigo_tabla_dependiente and shows
   ''' whatever message it returns. The MEDICOTECNICO check runs only if cmdMostrar is still enabled
   ''' after that call and the box's Tag holds a nonzero key. A result above 0 from Validar_Tabla
   ''' rejects the code as not a doctor and returns focus to the box.
   ''' </summary>
   Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
      Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox2, Label6, "CODMEDICO", "MEDICO", "DESMEDICO", "NUMMEDICO", EmpCodigo))

      If cmdMostrar.Enabled Then
         If Not TextBox2.Tag = 0 Then
            If Principal.funcion.Validar_Tabla("MEDICOTECNICO", "MEDICO", "CODMEDICO", TextBox2.Tag, EmpCodigo) > 0 Then
               Mensaje("El codigo ingresado" & TextBox2.Text.Trim & " no pertenece a un médico.")
               TextBox2.Focus()
            End If
         End If
      End If
   End Sub

   Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

   End Sub

   ''' <summary>
   ''' Runs the same check for the upper doctor code, with Label5 as its description.
   ''' </summary>
   Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
      Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox1, Label5, "CODMEDICO", "MEDICO", "DESMEDICO", "NUMMEDICO", EmpCodigo))

      If cmdMostrar.Enabled Then
         If Not TextBox1.Tag = 0 Then
            If Principal.funcion.Validar_Tabla("MEDICOTECNICO", "MEDICO", "CODMEDICO", TextBox1.Tag, EmpCodigo) > 0 Then
               Mensaje("El codigo ingresado" & TextBox1.Text.Trim & " no pertenece a un médico.")
               TextBox1.Focus()
            End If
         End If
      End If
   End Sub

   Private Sub txtNumSucursalDesde_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumSucursalDesde.TextChanged

   End Sub

   Private Sub textbox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

   End Sub

   Private Sub FlatRadioButton6_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatRadioButton6.CheckedChanged

   End Sub

   ''' <summary>
   ''' Uses the same character filter as the branch boxes; Enter moves to TextBox1. The code-42 key
   ''' opens the MEDICO lookup with a filter that leaves out rows whose MEDICOTECNICO is 1. Unlike
   ''' the branch lookup, a "0" result leaves the box untouched, so cancelling keeps the previous
   ''' doctor.
   ''' </summary>
   Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
      Dim Kc As Short = Asc(e.KeyChar)
      Dim Letras As Object
      Letras = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Windows.Forms.Keys.Back) & Chr(Windows.Forms.Keys.Return) & " *"
      If InStr(Letras, Chr(Kc)) = 0 Then Kc = 0 Else If Kc = Windows.Forms.Keys.Return Then Me.TextBox1.Focus()
      If Kc = 42 Then
         MdBuscador.Buscar_Tabla("MEDICO", "DESMEDICO", "CODMEDICO", "NUMMEDICO", "Médicos", "ISNULL(MEDICOTECNICO, 0) <> 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
         If MdBuscador.Campo_clave_tablas <> "0" Then
            Me.TextBox2.Tag = MdBuscador.Campo_clave_tablas
            Me.TextBox2.Text = MdBuscador.Campo_numero_tablas
            Me.Label6.Text = MdBuscador.Campo_descripcion_tablas
         End If
         e.Handled = True
      End If
      If Kc = 0 Then e.Handled = True
   End Sub

   Private Sub Fecha1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

   End Sub

   ''' <summary>
   ''' Works like TextBox2_KeyPress for the upper bound: it fills TextBox1 and Label5, and Enter
   ''' moves to cmdMostrar.
   ''' </summary>
   Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
      Dim Kc As Short = Asc(e.KeyChar)
      Dim Letras As Object
      Letras = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(Windows.Forms.Keys.Back) & Chr(Windows.Forms.Keys.Return) & " *"
      If InStr(Letras, Chr(Kc)) = 0 Then Kc = 0 Else If Kc = Windows.Forms.Keys.Return Then Me.cmdMostrar.Focus()
      If Kc = 42 Then
         MdBuscador.Buscar_Tabla("MEDICO", "DESMEDICO", "CODMEDICO", "NUMMEDICO", "Médicos", "ISNULL(MEDICOTECNICO, 0) <> 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
         If MdBuscador.Campo_clave_tablas <> "0" Then
            Me.TextBox1.Tag = MdBuscador.Campo_clave_tablas
            Me.TextBox1.Text = MdBuscador.Campo_numero_tablas
            Me.Label5.Text = MdBuscador.Campo_descripcion_tablas
         End If
         e.Handled = True
      End If
      If Kc = 0 Then e.Handled = True
   End Sub

   Private Sub Fecha2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

   End Sub

   Private Sub txtNumSucursalHasta_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumSucursalHasta.TextChanged

   End Sub

   Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
      Select Case e.KeyCode
         Case Keys.Up
            Me.TextBox2.Focus()
         Case Keys.Down
            Me.cmdMostrar.Focus()
      End Select
   End Sub

   Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
      Select Case e.KeyCode
         Case Keys.Up
            Me.Fecha2.Focus()
         Case Keys.Down
            Me.TextBox1.Focus()
      End Select
   End Sub
   ''' <summary>
   ''' Shows the report of the ranges (condiciones, built by ArmarCondicion) in a new viewer, the
   ''' patients ordered by code or by name as the option chosen.
   ''' </summary>
   Private Sub infRop()
      ' FlatRadioButton6 sorts by PACIENTE; any other choice, including FlatRadioButton4 checked
      ' by Texto, sorts by C.NUMCLIENTE.
      orden = If(FlatRadioButton6.Checked, "PACIENTE", "C.NUMCLIENTE")
      ' A new viewer and report are created on every call, so earlier report windows stay open
      ' beside the new one.
      Ver = New VerInformes
      reporte = New Reportes.infRop
      ' The branch and doctor texts passed here are the description labels, and the dates are
      ' their FechaCadena text.
      reporte.SetDataSource(SentInformes.InfRop(lblDescripSucursalDesde.Text, lblDescripSucursalHasta.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, Label6.Text, Label5.Text, condiciones, orden))
      Ver.MyCrystalReportViewer1.DisplayGroupTree = False
      Ver.MyCrystalReportViewer1.ReportSource = reporte
      Ver.WindowState = FormWindowState.Maximized
      Ver.Show()
   End Sub
End Class
End Namespace
