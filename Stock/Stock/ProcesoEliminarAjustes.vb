' Deletes stock adjustment records chosen by branch, voucher type, adjustment number and date
' range, after the user confirms. Criteria are typed into text boxes or picked through '*' lookups
' in Buscar_Tabla, which returns its choice through the shared Campo_* variables. Enter and the
' Up/Down keys move focus through the fields in a fixed ring. Procesar runs Validaciones, then
' ArmarCondicion to build an SQL fragment in condiciones, then EliminarAjustes, which checks
' further rules and passes that fragment to SentAjustes.Ajustes. Window state and the two gradient
' colours are read from ElriVo.xml on load and written back on close.
Imports System.ComponentModel
Imports System.Xml
Imports System.IO
Imports System.Reflection

Namespace Stock
Partial Public Class ProcesoEliminarAjustes
    ''' <summary>
    ''' SQL filter fragment rebuilt by ArmarCondicion on each Procesar click and read by
    ''' EliminarAjustes. It holds only AND clauses, or is empty when no criterion is filled.
    ''' </summary>
    Private condiciones As String = ""
    Private canDecimales As Integer
    ''' <summary>
    ''' Data-access object whose EliminarAjustes method performs the delete and reports success as a
    ''' Boolean.
    ''' </summary>
    Dim SentAjustes As New SentAjustes.Ajustes
    ''' <summary>
    ''' Colour names kept in step with the two colour pickers, so _Closing can write them back as
    ''' "Color1" and "Color2" keys.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Handles both pickers. Refresh repaints the gradient with the new colour; the names are
    ''' cached for saving on close.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor to BottomRightColor over the whole client area
    ''' instead of a plain background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim LGB As Brush = Nothing
        Try
            ' LinearGradientBrush throws for an empty rectangle, for example when the client area
            ' is zero-sized while minimised. The empty Catch then skips painting, and Finally
            ' still disposes any brush that was created.
            Try
                LGB = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(LGB, Me.ClientRectangle)
            Catch
            End Try
        Finally
            If LGB IsNot Nothing Then LGB.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' The gradient depends on the client size, so a resize must repaint everything, not only the
    ''' newly exposed strip.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly. A missing file, a missing
    ''' configuration/Usuario element or an add element without key or value throws here and stops
    ''' Load. A value of "1" maximises the window; anything else means Normal.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Ensamblado As Assembly = Assembly.GetExecutingAssembly()
        Dim Ruta As String = Ensamblado.Location
        Dim Fichero As String = Ruta

        Fichero = Path.GetDirectoryName(Ruta)

        Dim Leer As New IO.FileInfo(Fichero & "\ElriVo.xml")
        Dim Documento As New XmlDocument()

        Documento.Load(Leer.FullName)
        Dim Nodo As XmlNode
        For Each Nodo In Documento("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color1" Then
                    Me.TopLeftColor.Color = Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Rewrites ElriVo.xml on every close. Only keys already in the file are updated; none are
    ''' ever added. The stored value is "1" for maximised and "0" otherwise.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

        Dim Ensamblado As Assembly = Assembly.GetExecutingAssembly()
        Dim Ruta As String = Ensamblado.Location
        Dim Fichero As String = Ruta

        Fichero = Path.GetDirectoryName(Ruta)

        Dim Leer As New IO.FileInfo(Fichero & "\ElriVo.xml")
        Dim Documento As New XmlDocument()
        Documento.Load(Leer.FullName)
        Dim Nodo As XmlNode
        For Each Nodo In Documento("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color1" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        Documento.Save(Leer.FullName)
    End Sub
    ''' <summary>
    ''' Closes the form on Esc. It is attached in texto by AddHandler rather than Handles, so it
    ''' runs once per call to texto.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Asc gives the character code, which for Esc matches Keys.Escape (27), so the Short
        ' compares directly with the enum.
        Dim intkey As Short = Asc(e.KeyChar)
        If intkey = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Resets every criterion to blank and both dates to today, then puts focus back on the first
    ''' field.
    ''' </summary>
    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        Label15.Text = ""
        Label16.Text = ""
        Label18.Text = ""
        Label20.Text = ""
        Label30.Text = ""
        Label32.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        ' Campo_clave_tablas is shared with Buscar_Tabla. Zeroing it means a later lookup that
        ' picks nothing reads as "no selection" rather than a stale key.
        Campo_clave_tablas = 0
        TextBox1.Focus()

    End Sub

    ''' <summary>
    ''' Sets captions, tooltips and the Label2 style, and wires the Escape handler. Call it only
    ''' once, because a second call would add Salir to KeyPress again.
    ''' </summary>
    Sub texto()
  
        Label1.Text = "Desde Sucursal"
        Label4.Text = "Hasta Sucursal"
        Label3.Text = "Desde Comprobante"
        Label10.Text = "Hasta Comprobante"
        Label17.Text = "Desde Número"
        Label14.Text = "Hasta Número"
        Label8.Text = "Desde Fecha"
        Label13.Text = "Hasta Fecha"


        cmdProcesar.Text = "&Procesar"
        Tool.SetToolTip(Me.cmdProcesar, "Elimina los registros")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")


        Label2.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        Label2.ForeColor = Color.IndianRed

        AddHandler KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Order matters: Limpiar blanks the fields, texto sets captions, and Configuraciones comes
    ''' last so stored window state and colours override the designer defaults.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Principal.AsignarEventos(Me)
        Call Limpiar()
        Call texto()
        Call Configuraciones()
        cmdProcesar.Focus()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub

    ''' <summary>
    ''' Validaciones checks the ranges and the closed period. ArmarCondicion must then refresh
    ''' condiciones before EliminarAjustes reads it.
    ''' </summary>
    Private Sub cmdProcesar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProcesar.Click
        If Validaciones() Then
            ArmarCondicion()
            EliminarAjustes()
        End If
    End Sub

    ''' <summary>
    ''' Shared pattern for the code fields: a character not in StringCadena is swallowed, Enter (13)
    ''' moves on to the next field, and '*' (42) opens a lookup. Because the filter runs first, the
    ''' lookup opens only when StringCadena contains '*'.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim intkey As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(intkey)) = 0 Then
            intkey = 0
        Else
            If intkey = 13 Then
                TextBox2.Focus()
            End If
        End If

        ' When a row is picked, the key goes to Tag, the visible number to Text and the
        ' description to the label beside the field. The '*' itself is never typed into the box.
        If intkey = 42 Then
            ' Lists branches (SUCURSAL) showing DESSUCURSAL with NUMSUCURSAL as the number and
            ' CODSUCURSAL as the key.
            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            intkey = 0
        End If

        If intkey = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim intkey As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(intkey)) = 0 Then
            intkey = 0
        Else
            If intkey = 13 Then
                TextBox5.Focus()
            End If
        End If

        If intkey = 42 Then
            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            intkey = 0
        End If

        If intkey = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim intkey As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(intkey)) = 0 Then
            intkey = 0
        Else
            If intkey = 13 Then
                TextBox6.Focus()
            End If
        End If

        If intkey = 42 Then
            ' Same lookup pattern over voucher types, keyed by CODCOMPROBANTE and shown by
            ' NUMTIPOCOMPRO.
            Call Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            intkey = 0
        End If

        If intkey = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim intkey As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(intkey)) = 0 Then
            intkey = 0
        Else
            If intkey = 13 Then
                TextBox7.Focus()
            End If
        End If

        If intkey = 42 Then
            Call Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label32.Text = Campo_descripcion_tablas
            End If
            intkey = 0
        End If

        If intkey = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim intkey As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(intkey)) = 0 Then
            intkey = 0
        Else
            If intkey = 13 Then
                TextBox8.Focus()
            End If
        End If

        If intkey = 42 Then
            ' Lists adjustments joined to their voucher type and concept. The number shown is the
            ' voucher type followed by NUMAJUSTE, for example "AJ 0001", the description is the
            ' trimmed concept, and an extra Fecha column shows FECHAAJUSTE in dd/mm/yyyy form (SQL
            ' Server style 103).
            Call Buscar_Tabla("AJUSTE A INNER JOIN TIPOCOMPROBANTE TC ON A.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CONCEPTO C ON A.CODCONCEPTO = C.CODCONCEPTO", "RTRIM(C.DESCONCEPTO)", "CODAJUSTE", "RTRIM(TC.NUMTIPOCOMPRO) + ' ' + RTRIM(NUMAJUSTE)", "Buscar Comprobante", "A.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10),FECHAAJUSTE,103)", "Fecha", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label16.Text = Campo_descripcion_tablas
            End If
            intkey = 0
        End If

        If intkey = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim intkey As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(intkey)) = 0 Then
            intkey = 0
        Else
            If intkey = 13 Then
                Fecha1.Focus()
            End If
        End If

        If intkey = 42 Then
            Call Buscar_Tabla("AJUSTE A INNER JOIN TIPOCOMPROBANTE TC ON A.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CONCEPTO C ON A.CODCONCEPTO = C.CODCONCEPTO", "RTRIM(C.DESCONCEPTO)", "CODAJUSTE", "RTRIM(TC.NUMTIPOCOMPRO) + ' ' + RTRIM(NUMAJUSTE)", "Buscar Comprobante", "A.CODEMPRESA = ", "", "", "CONVERT(VARCHAR(10),FECHAAJUSTE,103)", "Fecha", "", "", "", "", "", "", "", "", 0, "100")
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label15.Text = Campo_descripcion_tablas
            End If
            intkey = 0
        End If

        If intkey = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Date fields apply no character filter. Enter advances, and '*' shows the date control's own
    ''' message without swallowing the key.
    ''' </summary>
    Private Sub fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim intkey As Short = Asc(e.KeyChar)

        If intkey = 13 Then
            Fecha2.Focus()
        End If

        If intkey = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub

    Private Sub fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim intkey As Short = Asc(e.KeyChar)

        If intkey = 13 Then
            cmdProcesar.Focus()
        End If

        If intkey = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Same filter and Enter behaviour as the code fields, with Enter jumping straight to Procesar.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As System.Object, ByVal e As KeyPressEventArgs)
        Dim intkey As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(intkey)) = 0 Then
            intkey = 0
        Else
            If intkey = 13 Then
                cmdProcesar.Focus()
            End If
        End If

        If intkey = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up/Down navigation runs as a ring: TextBox1, 2, 5, 6, 7, 8, Fecha1, Fecha2, then back to
    ''' TextBox1. Up on TextBox1 wraps to Fecha2. Setting Handled stops the arrow from reaching the
    ''' control itself.
    ''' </summary>
    Private Sub TextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(sender As Object, e As KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(sender As Object, e As KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' descripcion_rango looks up the typed number, fills the description label and returns a
    ''' message that Mensaje shows.
    ''' </summary>
    Private Sub TextBox1_Validated(sender As Object, e As EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox2_Validated(sender As Object, e As EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        ' The "Hasta" branch must equal the "Desde" branch once filled. A mismatch warns and puts
        ' focus back, but it does not block leaving the field; EliminarAjustes checks the rule
        ' again.
        If TextBox2.Text.Trim <> "" Then
            If TextBox2.Text.Trim <> TextBox1.Text.Trim Then
                Mensaje("Las sucursales no pueden ser distintas, verifique!")
                TextBox2.Focus()
            Else
            End If
        Else
        End If
    End Sub
    Private Sub TextBox5_Validated(sender As Object, e As EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label20, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
    End Sub
    ''' <summary>
    ''' The voucher type range is also limited to a single value, enforced the same way as the
    ''' branches.
    ''' </summary>
    Private Sub TextBox6_Validated(sender As Object, e As EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label32, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
        If TextBox6.Text.Trim <> "" Then
            If TextBox6.Text.Trim <> TextBox5.Text.Trim Then
                Mensaje("Los comprobantes no pueden ser distintos, verifique!")
                TextBox6.Focus()
            Else
            End If
        Else
        End If
    End Sub
    ''' <summary>
    ''' For adjustment numbers, the label shows the adjustment date (style 103) instead of a text
    ''' description.
    ''' </summary>
    Private Sub TextBox7_Validated(sender As Object, e As EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.descripcion_rango(TextBox7, Label16, "NUMAJUSTE", "AJUSTE", "CONVERT(VARCHAR(10),FECHAAJUSTE,103)", EmpCodigo))
    End Sub
    Private Sub TextBox8_Validated(sender As Object, e As EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label15, "NUMAJUSTE", "AJUSTE", "CONVERT(VARCHAR(10),FECHAAJUSTE,103)", EmpCodigo))
    End Sub
    Private Sub Fecha1_Validated(sender As Object, e As EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub
    ''' <summary>
    ''' An empty "Hasta" date is replaced with today, so that bound is never left blank after
    ''' validation.
    ''' </summary>
    Private Sub Fecha2_Validated(sender As Object, e As EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
        If Me.Fecha2.FechaCadena = "" Then
            Me.Fecha2.Text = Now.ToShortDateString
        End If
    End Sub
    ''' <summary>
    ''' Returns False and moves focus at the first failed rule. Each range check runs only when both
    ''' ends are filled, and the branch and voucher ends are compared as text, not numbers.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            If TextBox5.Text > TextBox6.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Return False
            End If
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Return False
            End If
        End If

        ' Maximo returns the highest CODCIERRE among stock closures whose start-to-end period
        ' contains Fecha1. Any value above 0 means the start date falls in a closed period, so
        ' deletion is refused.
        If funcion.Maximo("CODCIERRE", "STOCKCIERRE WHERE FECHAINICIOCIERRE <= '" & Replace(Fecha1.FechaCadena, "'", "''") & "' AND FECHAFINCIERRE >= '" & Replace(Fecha1.FechaCadena, "'", "''") & "' ") > 0 Then
            Mensaje("No se puede modificar. La fecha de movimiento se encuentra dentro de un periodo cerrado de Stock")
            Fecha2.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Each filled bound adds one clause. Two bounds give a &gt;= and &lt;= pair, and one bound
    ''' gives a one-sided test. Example: branch "1" to "1" gives "AND S.NUMSUCURSAL &gt;= '1' AND
    ''' S.NUMSUCURSAL &lt;= '1' ". Every clause starts with AND, so the string only works appended
    ''' after an existing condition in the query that declares the aliases S, A and T.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        ' Unlike Validaciones, these tests use Length without Trim, so a field holding only spaces
        ' still adds a clause.
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            ' Quotes are doubled so a ' typed into a field stays inside the SQL string literal.
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & Replace(TextBox1.Text, "'", "''") & "' AND S.NUMSUCURSAL <= '" & Replace(TextBox2.Text, "'", "''") & "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & Replace(TextBox1.Text, "'", "''") & "'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & Replace(TextBox2.Text, "'", "''") & "' "
        End If

        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            condiciones = condiciones & "AND A.NUMAJUSTE >= '" & Replace(TextBox7.Text, "'", "''") & "' AND A.NUMAJUSTE <= '" & Replace(TextBox8.Text, "'", "''") & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then
            condiciones = condiciones & "AND A.NUMAJUSTE >= '" & Replace(TextBox7.Text, "'", "''") & "'"
        End If
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
            condiciones = condiciones & "AND A.NUMAJUSTE <= '" & Replace(TextBox8.Text, "'", "''") & "' "
        End If

        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            condiciones = condiciones & "AND T.NUMTIPOCOMPRO >= '" & Replace(TextBox5.Text, "'", "''") & "' AND T.NUMTIPOCOMPRO <= '" & Replace(TextBox6.Text, "'", "''") & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condiciones = condiciones & "AND T.NUMTIPOCOMPRO >= '" & Replace(TextBox5.Text, "'", "''") & "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condiciones = condiciones & "AND T.NUMTIPOCOMPRO <= '" & Replace(TextBox6.Text, "'", "''") & "' "
        End If

        ' BETWEEN is inclusive at both ends, and the dates are cast from the control's text form
        ' to DATETIME on the server.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condiciones = condiciones & " AND A.FECHAAJUSTE BETWEEN CAST('" & Replace(Fecha1.FechaCadena, "'", "''") & "' AS DATETIME ) AND CAST('" & Replace(Fecha2.FechaCadena, "'", "''") & "' AS DATETIME ) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condiciones = condiciones & " AND  A.FECHAAJUSTE  >= CAST('" & Replace(Fecha1.FechaCadena, "'", "''") & "' AS DATETIME ) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condiciones = condiciones & " AND A.FECHAAJUSTE   <= CAST('" & Replace(Fecha2.FechaCadena, "'", "''") & "' AS DATETIME ) "
        End If
    End Sub

    ''' <summary>
    ''' Public entry point that trusts condiciones as last built, so ArmarCondicion must run first.
    ''' It enforces stricter rules than Validaciones: branch and voucher fields are required and
    ''' must match, and both dates are required.
    ''' </summary>
    Public Sub EliminarAjustes()

        If TextBox1.Text.Trim = "" Then
            Mensaje("La sucursal no puede estar en blanco, verifique!")
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox2.Text.Trim = "" Then
            Mensaje("La sucursal no puede estar en blanco, verifique!")
            TextBox2.Focus()
            Exit Sub
        End If
        If TextBox5.Text.Trim = "" Then
            Mensaje("El comprobante no puede estar en blanco, verifique!")
            TextBox5.Focus()
            Exit Sub
        End If
        If TextBox6.Text.Trim = "" Then
            Mensaje("El comprobante no puede estar en blanco, verifique!")
            TextBox6.Focus()
            Exit Sub
        End If
        If TextBox1.Text.Trim <> "" And TextBox2.Text.Trim <> "" Then
            If TextBox2.Text.Trim <> TextBox1.Text.Trim Then
                Mensaje("Las sucursales no pueden ser distintas, verifique!")
                TextBox2.Focus()
                Exit Sub
            Else
            End If
        End If
        If TextBox5.Text.Trim <> "" And TextBox6.Text.Trim <> "" Then
            If TextBox6.Text.Trim <> TextBox5.Text.Trim Then
                Mensaje("Los comprobantes no pueden ser distintos, verifique!")
                TextBox6.Focus()
                Exit Sub
            Else
            End If
        End If
        If Fecha1.Text = "" Then
            Mensaje("La fecha no puede estar en blanco, verifique!")
            Fecha1.Focus()
            Exit Sub
        End If
        If Fecha2.Text = "" Then
            Mensaje("La fecha no puede estar en blanco, verifique!")
            Fecha2.Focus()
            Exit Sub
        End If
        ' Both dates must share month and year. For example, 05/03 to 28/03 passes, while 30/03 to
        ' 02/04 fails on the month. CDate parses Text using the current culture.
        If CDate(Fecha1.Text).Month <> CDate(Fecha2.Text).Month Or CDate(Fecha1.Text).Year <> CDate(Fecha2.Text).Year Then
            Mensaje("Solo se puede procesar rangos dentro del mismo mes, verifique!")
            Fecha1.Focus()
            Exit Sub
        End If


        ' Final confirmation. Only Yes reaches the delete, and any other answer reports the action
        ' as cancelled.
        If MsgBox("¿Esta seguro de Continuar?. Estos cambios no seran reversibles.", vbQuestion + vbYesNo, "Ajuste") = vbYes Then
            ' Passes the filter together with the current user and company codes. The Boolean
            ' result only chooses which message to show.
            If SentAjustes.EliminarAjustes(condiciones, UsuCodigo, EmpCodigo) Then
                Mensaje("Registros eliminados correctamente")
            Else
                Mensaje("Los registros no han eliminados")
            End If
        Else
            Mensaje("Acción Cancelada!")
        End If

    End Sub

    Private Sub TextBox8_TextChanged(sender As Object, e As EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub TextBox9_TextChanged(sender As Object, e As EventArgs)

    End Sub

   
    Private Sub TextBox6_TextChanged(sender As Object, e As EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox5_TextChanged(sender As Object, e As EventArgs) Handles TextBox5.TextChanged

    End Sub
End Class
End Namespace
