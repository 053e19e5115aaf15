' Drives a goods-receipt form: it restores and saves window state and gradient colours in an XML
' file beside the executing assembly, opens lookup dialogs whose picks land in shared class
' fields, and uses the text of txtFocus to chain detail-entry steps. For the deliveries report,
' validaciones checks the from/to ranges, ArmarConsulta turns the filter boxes into an SQL
' fragment in condiciones, and InformeEntregas follows. Calculos checks a typed receipt quantity
' against the purchased quantity before writing it into the current row of detRecepcion. CheckBox1
' fills in every row as fully received at once.
Imports System.Data.SqlClient
Imports Funcion
Imports SentRecepcionMercaderias
Imports TxtMoneda
Imports System.IO
Imports System.Xml
Imports System.Reflection
Imports WinPopup
Imports CrystalDecisions.CrystalReports.Engine

Namespace Stock
Partial Public Class ReciboMercaderiaRemisionCompras
    Inherits System.Windows.Forms.Form

    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Written into the colour entries of the settings file when the form closes.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Resets every shared result field to 0 before the dialog opens, so a cancelled search leaves
    ''' 0 rather than the previous pick. Table and field names go through Principal's shared
    ''' members, while the optional filters, grouping and extra columns are set on the dialog
    ''' itself. Results are copied only on OK, and the dialog is disposed afterwards.
    ''' </summary>
    Public Sub Buscar_Tabla2(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal Titulo_Buscador As String = "", Optional ByVal sentencia_where As String = "", Optional ByVal group_by As String = "", Optional ByVal having As String = "", Optional ByVal opCampo1 As String = "", Optional ByVal opCampo1Text As String = "", Optional ByVal opCampo2 As String = "", Optional ByVal opCampo2Text As String = "", Optional ByVal opCampo3 As String = "", Optional ByVal opCampo3Text As String = "", Optional ByVal opCampo4 As String = "", Optional ByVal opCampo4Text As String = "", Optional ByVal PrimerasPalabras As String = "")

        Dim BuscaCod As New BuscadoresGrilla

        Campo_clave_tablas = 0
        Campo_numero_tablas = 0
        Campo_descripcion_tablas = 0
        Campo1_clave = 0
        Campo2_clave = 0
        Campo3_clave = 0
        Campo4_clave = 0

        Principal.CodigoBus = nombre_campo_codigo
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.DescripcionBus = nombre_campo_descripcion
        Principal.NombretablaBus = nombre_tabla

        BuscaCod.Titulo_Buscador = Titulo_Buscador
        BuscaCod.sentencia_where = sentencia_where
        BuscaCod.group_by = group_by
        BuscaCod.having = having
        BuscaCod.opCampo1 = opCampo1
        BuscaCod.opCampo2 = opCampo2
        BuscaCod.opCampo3 = opCampo3
        BuscaCod.opCampo4 = opCampo4
        BuscaCod.opCampo1Text = opCampo1Text
        BuscaCod.opCampo2Text = opCampo2Text
        BuscaCod.opCampo3Text = opCampo3Text
        BuscaCod.opCampo4Text = opCampo4Text
        BuscaCod.PrimerasPalabras = PrimerasPalabras

        BuscaCod.ShowDialog()
        If BuscaCod.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim RetParam As parametros
            RetParam = BuscaCod.ResultadoBusqueda
            Campo_clave_tablas = RetParam.CodigoBuscar
            Campo_numero_tablas = RetParam.NumeroBuscar
            Campo_descripcion_tablas = RetParam.DescripcionBuscar
            Campo1_clave = RetParam.Campo1
            Campo2_clave = RetParam.Campo2
            Campo3_clave = RetParam.Campo3
            Campo4_clave = RetParam.Campo4
        End If
        BuscaCod.Dispose()
    End Sub
    ''' <summary>
    ''' A simpler lookup that returns only the code. Campo_clave_tablas is 0 unless the user
    ''' confirms with OK, and the dialog caption shows the table name.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal campo_para_busqueda As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String)
        Dim BuscaCod As New BuscarCodigo
        Dim f As New Funcion.Funcion
        Campo_clave_tablas = 0
        Principal.CodigoBus = nombre_campo_codigo
        Principal.DescripcionBus = campo_para_busqueda
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.NombretablaBus = nombre_tabla
        Campo_clave_tablas = "0"
        BuscaCod.Text = nombre_tabla
        BuscaCod.ShowDialog()
        If BuscaCod.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim RetParam As parametros
            RetParam = BuscaCod.ResultadoBusqueda
            Campo_clave_tablas = RetParam.CodBuscar
        End If
        BuscaCod.Dispose()
    End Sub
    ''' <summary>
    ''' Reads the "add" entries under configuration/Usuario. A value of "1" for the window key
    ''' maximizes the form and any other value restores it. Each colour key is turned into a colour
    ''' by name. Every "add" node must have a key attribute, because GetNamedItem returns Nothing
    ''' when it is absent and the .Value access would then throw.
    ''' </summary>
    Public Sub Configuraciones()
        Dim archivoActual As Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim path1 As String = archivoActual.Location
        Dim ruta As String = path1
        ruta = Path.GetDirectoryName(path1)
        Dim archivoXML As New FileInfo(ruta + "\ElriVo.xml")
        Dim archivoDoc As New XmlDocument
        archivoDoc.Load(archivoXML.FullName)
        Dim nodo1 As XmlNode
        For Each nodo1 In archivoDoc.Item("configuration").Item("Usuario")
            If nodo1.Name = "add" Then
                If nodo1.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemision" Then
                    If nodo1.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo1.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemisionColor1" Then
                    TopLeftColor.Color = Drawing.Color.FromName(nodo1.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo1.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemisionColor2" Then
                    BottomRightColor.Color = Drawing.Color.FromName(nodo1.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes the current state back into the same XML entries: "1" when maximized, "0" otherwise,
    ''' plus the Color1 and Color2 fields. Only existing "add" nodes are updated, so a key missing
    ''' from the file is never created.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim archivoActual As Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim path1 As String = archivoActual.Location
        Dim ruta As String = path1
        ruta = Path.GetDirectoryName(path1)
        Dim archivoXML As New FileInfo(ruta + "\ElriVo.xml")
        Dim archivoDoc As New XmlDocument
        archivoDoc.Load(archivoXML.FullName)
        Dim nodo1 As XmlNode
        For Each nodo1 In archivoDoc.Item("configuration").Item("Usuario")
            If nodo1.Name = "add" Then
                If nodo1.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemision" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo1.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo1.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo1.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemisionColor1" Then
                    nodo1.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo1.Attributes.GetNamedItem("key").Value = "EntregaMercaderiaRemisionColor2" Then
                    nodo1.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        archivoDoc.Save(archivoXML.FullName)
    End Sub
    ''' <summary>
    ''' While saving is enabled, scrolling the grid sends focus back to TextBox9, the entry field
    ''' for the next line.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled = True Then
            TextBox9.Focus()
        End If
    End Sub
    ''' <summary>
    ''' txtFocus text works as a small state machine. With "linea", the text is set to
    ''' "agregarNuevoDetalle()" before agregarDetalle runs, so agregarDetalle can replace it with
    ''' "nolimpia" to stop the chain. If the text is left unchanged, the second If also fires in the
    ''' same call and agregarNuevoDetalle runs. Trace: "linea" → agregarDetalle → TextBox9 focus →
    ''' agregarNuevoDetalle → TextBox9 focus.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Takes the application path and drops a trailing "bin" folder, so "C:\App\bin" becomes
    ''' "C:\App". A path shorter than three characters makes Substring throw, and with no Catch here
    ''' the exception reaches the caller.
    ''' </summary>
    Public Sub InformeEntregas()
        Dim direcc_informe As String
        Dim fun As New Sistema
        Dim sent As New SentInformes.Informes
        Dim visor As New VerInformes
        direcc_informe = fun.AppPath(False)
        Try
            Dim bin As String = direcc_informe.Substring(direcc_informe.Length - 3, 3)
            If bin = "bin" Then
                direcc_informe = direcc_informe.Substring(0, direcc_informe.Length - 4)
            End If
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Concatenating with "" turns Nothing into an empty string before single quotes are doubled,
    ''' so O'Brien becomes O''Brien inside an SQL literal.
    ''' </summary>
    Private Function EscaparComillas(ByVal valor As Object) As String
        Return Replace(CStr("" & valor), "'", "''")
    End Function
    ''' <summary>
    ''' Rebuilds condiciones from scratch. In each from/to pair, a Text of "0" means no bound, and
    ''' the compared value is taken from the box's Tag. Both bounds give a closed range, one bound
    ''' gives &gt;= or &lt;=, and "0" in both adds nothing. Every fragment starts with "AND " and
    ''' ends with a space so it can follow an existing WHERE. Example: TextBox14 shows "3" with Tag
    ''' 3 and TextBox15 shows "0", which gives "AND P.CODLINEA &gt;= '3' ".
    ''' </summary>
    Private Sub ArmarConsulta()
        condiciones = ""
        If TextBox14.Text <> "0" And TextBox15.Text <> "0" Then
            condiciones = condiciones & "AND P.CODLINEA >= '" & EscaparComillas(TextBox14.Tag) & "' AND P.CODLINEA <= '" & EscaparComillas(TextBox15.Tag) & "' "
        End If
        If TextBox14.Text <> "0" And TextBox15.Text = "0" Then
            condiciones = condiciones & "AND P.CODLINEA >= '" & EscaparComillas(TextBox14.Tag) & "' "
        End If
        If TextBox14.Text = "0" And TextBox15.Text <> "0" Then
            condiciones = condiciones & "AND P.CODLINEA <= '" & EscaparComillas(TextBox15.Tag) & "' "
        End If
        If TextBox16.Text <> "0" And TextBox18.Text <> "0" Then
            condiciones = condiciones & "AND P.CODRUBRO >= '" & EscaparComillas(TextBox16.Tag) & "' AND P.CODRUBRO <= '" & EscaparComillas(TextBox18.Tag) & "' "
        End If
        If TextBox16.Text <> "0" And TextBox18.Text = "0" Then
            condiciones = condiciones & "AND P.CODRUBRO >= '" & EscaparComillas(TextBox16.Tag) & "' "
        End If
        If TextBox16.Text = "0" And TextBox18.Text <> "0" Then
            condiciones = condiciones & "AND P.CODRUBRO <= '" & EscaparComillas(TextBox18.Tag) & "' "
        End If
        If TextBox20.Text <> "0" And TextBox22.Text <> "0" Then
            condiciones = condiciones & "AND C.CODCOMPRA >= '" & EscaparComillas(TextBox20.Tag) & "' AND C.CODCOMPRA <= '" & EscaparComillas(TextBox22.Tag) & "' "
        End If
        If TextBox20.Text <> "0" And TextBox22.Text = "0" Then
            condiciones = condiciones & "AND C.CODCOMPRA >= '" & EscaparComillas(TextBox20.Tag) & "' "
        End If
        If TextBox20.Text = "0" And TextBox22.Text <> "0" Then
            condiciones = condiciones & "AND C.CODCOMPRA <= '" & EscaparComillas(TextBox22.Tag) & "' "
        End If
    End Sub
    ''' <summary>
    ''' Checks only the line pair (14/15) and the rubro pair (16/18), and only when both boxes in a
    ''' pair are non-blank. Numeric pairs are compared with Val, so "9" to "10" passes. A plain text
    ''' comparison would reject it, because "9" sorts after "10". Non-numeric pairs use string
    ''' comparison. On failure the user is told, focus goes to the "from" box, and False is
    ''' returned.
    ''' </summary>
    Public Function validaciones() As Boolean
        If TextBox14.Text.Trim.Length <> 0 And TextBox15.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox14.Text) And IsNumeric(TextBox15.Text) Then
                If Val(TextBox14.Text) > Val(TextBox15.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox14.Focus()
                    Return False
                End If
            Else
                If TextBox14.Text > TextBox15.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox14.Focus()
                    Return False
                End If
            End If
        End If
        If TextBox16.Text.Trim.Length <> 0 And TextBox18.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox16.Text) And IsNumeric(TextBox18.Text) Then
                If Val(TextBox16.Text) > Val(TextBox18.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox16.Focus()
                    Return False
                End If
            Else
                If TextBox16.Text > TextBox18.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox16.Focus()
                    Return False
                End If
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' limpiar_informe runs even when validation fails, so the filter boxes are always cleared
    ''' after the attempt. Report errors, including one from InformeEntregas, are shown in a message
    ''' box instead of propagating.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If validaciones() Then
            ArmarConsulta()
            Try
                InformeEntregas()
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End If
        limpiar_informe()
    End Sub
    ''' <summary>
    ''' Shows the filter panel with empty fields and puts the cursor on the first "from" box.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GroupBox2.Visible = True
        limpiar_informe()
        TextBox14.Focus()
    End Sub
    ''' <summary>
    ''' Marks every row as fully received. CantidadARecibir must be computed before CantidadRecibida
    ''' is overwritten. Example: bought 10 and received 4 gives to-receive 6, received 10 and
    ''' pending 0. The box is then disabled so the rows cannot be filled twice, and an empty table
    ''' simply skips the loop.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If CheckBox1.Checked = True Then
            Dim i As Integer
            For i = 1 To detRecepcion.Rows.Count
                detRecepcion.Rows(i - 1)("CantidadARecibir") = detRecepcion.Rows(i - 1)("CantidadCompra") - detRecepcion.Rows(i - 1)("CantidadRecibida")
                detRecepcion.Rows(i - 1)("CantidadRecibida") = detRecepcion.Rows(i - 1)("CantidadCompra")
                detRecepcion.Rows(i - 1)("Pendientes") = 0
            Next
            CheckBox1.Enabled = False
        Else
            TextBox9.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Kept at class level so the values from the last Calculos run remain after it returns.
    ''' </summary>
    Dim cantRecibida As Decimal
    Dim cantPendiente As Decimal
    Dim cantRecepcion As Decimal
    Dim cantComprada As Decimal
    ''' <summary>
    ''' Reads the purchased quantity for the product in TextBox9.Tag on purchase TextBox1.Text. If
    ''' several rows come back, the last one wins, and CLng throws on a non-numeric purchase number.
    ''' When TxtMoneda3 is empty it is set to 0 and no check is made.
    ''' </summary>
    Private Sub Calculos()
        dr = sentRecepcionMercaderia.Producto_Compras(CLng(Val(TextBox9.Tag)), CLng(TextBox1.Text))
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = CDec(0)
        Else
            Do While dr.Read
                TxtMoneda3.Text = CStr(dr.Item("CANTIDADCOMPRA"))
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
            Loop
            If TxtMoneda13.Text = "" Then
                TxtMoneda13.Text = CDec(0)
            End If
            cantComprada = TxtMoneda3.Text
            cantRecibida = aux3.Text
            cantRecepcion = TxtMoneda13.Text
            ' The test below fails exactly when received plus this receipt exceed the purchase.
            ' Bought 10, received 4 and receiving 7 gives pending -1 and 4+1+7=12 > 10, so it is
            ' rejected. Receiving 6 gives pending 0 and a sum of 10, so it is accepted.
            cantPendiente = cantComprada - (cantRecepcion + cantRecibida)
            If cantComprada < (cantRecibida + Math.Abs(cantPendiente) + cantRecepcion) Then
                Mensaje("No puede recibbir mas de lo que compro...Verifique!!!")
                TxtMoneda2.Text = CDec(0)
                TxtMoneda4.Text = CDec(0)
                TxtMoneda3.Text = CDec(0)
                TextBox9.Text = ""
                TextBox10.Text = ""
                ' On rejection, the entry fields are cleared and the counters are restored from
                ' the current row, using Linea as a 1-based row number.
                cantPendiente = detRecepcion.Rows(Linea - 1).Item("Pendientes")
                cantRecepcion = 0
                cantRecibida = detRecepcion.Rows(Linea - 1).Item("CantidadRecibida")
                TxtMoneda13.Focus()
            Else
                If cantRecibida > 0 Then

                    ' The accepted quantity is written to the row only when something was already
                    ' received.
                    detRecepcion.Rows(Me.Linea - 1).Item("CantidadARecibir") = cantRecepcion
                End If
            End If
        End If
        ' Closed on every path through this method, because the reader opened above holds the
        ' connection.
        dr.Close()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox41_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated

    End Sub

    Private Sub TextBox37_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub Label59_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TxtMoneda13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox42_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Lets through only digits, comma, backspace (8), Enter (13) and space, and discards other
    ''' keys by marking them handled. Enter also moves focus to CheckBox1.
    ''' </summary>
    Private Sub TextBox42_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim nTecla As Short
        Dim cTeclaEspecial As String

        nTecla = Asc(e.KeyChar)
        cTeclaEspecial = "0123456789," & Chr(8) & Chr(13) & " "
        If InStr(cTeclaEspecial, Chr(nTecla)) = 0 Then
            nTecla = 0
        Else
            If nTecla = 13 Then
                CheckBox1.Focus()
            End If
        End If

        If nTecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox33_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox29_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label59_DockChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox39_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub
    ''' <summary>
    ''' Printing goes straight to MostrarReporte, with no validation or filter building.
    ''' </summary>
    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MostrarReporte()
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TxtMoneda4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    Private Sub Volcar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar1.Click

    End Sub

    Private Sub TxtMoneda2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox17_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox17.TextChanged

    End Sub
End Class
End Namespace
