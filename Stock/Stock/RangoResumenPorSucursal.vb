' Collects the filters for a report: a date range, a range of cash registers (cajas), a currency
' and its exchange rate. On load it styles the child controls, resets the fields to today's date
' and the default currency, and then restores the window state and gradient colours from
' ElriVo.xml. On closing it writes those three settings back. Key handlers limit what can be
' typed, move focus around a fixed cycle, and open a lookup dialog when '*' is pressed. The Show
' button runs Validaciones, then ArmarCondicion to rebuild condiciones and condicionVenta, and
' only then calls infRangoDiarioCaja, so the report call always sees freshly built strings.
Option Explicit On 

Imports Funcion.Funcion
Imports SentInformes.Informes
Imports CrystalDecisions.CrystalReports.Engine
Imports System.IO
Imports System.Xml
Imports System.Configuration
Imports MetroFramework
Imports CrystalDecisions.Shared


Namespace stock
Partial Public Class RangoResumenPorSucursal
    Dim SentInformes As New Global.SentInformes.Informes()
    ''' <summary>
    ''' Most of the database lookups in this form go through this one instance: Predeterminado,
    ''' Moneda_Cotizacion, Descripcion_Tabla, Validar_Tabla and DecimalPrincipal.
    ''' </summary>
    Dim sentFuncion As New Global.Funcion.Funcion
    ''' <summary>
    ''' Only ColorChanged assigns these. The Closing handler writes them to ElriVo.xml as they are.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' ArmarCondicion clears and rebuilds this on every Show. Each clause it adds starts with AND
    ''' and filters on CI.FECINGRESO plus the caja and branch columns.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Built in parallel with condiciones from the same inputs, but the date clauses test
    ''' V.FECHAVENTA instead of CI.FECINGRESO.
    ''' </summary>
    Dim condicionVenta As String = ""
    Dim tipoFecha As String
    ''' <summary>
    ''' Set only by DecimalMoneda: 0 when the selected currency's DECIMALES column reads "0",
    ''' otherwise CANDECIMALESIMPORTE.
    ''' </summary>
    Dim canDecimales As Integer

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' The empty Catch swallows drawing errors; for example, LinearGradientBrush throws for a
    ''' zero-width or zero-height rectangle, such as a minimised form. Finally disposes the brush
    ''' whether or not painting succeeded.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush = Nothing
        Try
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            If Not b Is Nothing Then b.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Color.Name is stored so Configuraciones can read the colour back with AColor.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh repaints at once so the new gradient shows before the colour names are recorded.
        Me.Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' The gradient is stretched over the client rectangle, so it must be repainted at the new size
    ''' or the old fill would show.
    ''' </summary>
    Private Sub RangoDiarioCaja_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. A missing or malformed file
    ''' makes XmlDocument.Load throw out of Load. Every add element under configuration/Usuario
    ''' needs both a key and a value attribute. Keys that are not present leave the designer
    ''' defaults in place.
    ''' </summary>
    Public Sub Configuraciones()
        Dim ensamblado As Reflection.Assembly
        ensamblado = Reflection.Assembly.GetExecutingAssembly
        Dim rutaGenerador As String
        rutaGenerador = ensamblado.Location
        Dim ubicacion As String
        ubicacion = rutaGenerador
        ubicacion = System.IO.Path.GetDirectoryName(rutaGenerador)
        Dim archivo As New System.IO.FileInfo(ubicacion & "\" & "ElriVo.xml")
        Dim xDoc As New XmlDocument
        xDoc.Load(archivo.FullName)
        ' The configuration and Usuario elements must both exist; indexing a missing element
        ' returns Nothing and the loop then throws.
        For Each nodo As XmlNode In xDoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                ' Only the value "1" maximises the window; any other value, including an empty
                ' one, gives Normal.
                If nodo.Attributes.GetNamedItem("key").Value = "RangoResumenPorSucursal" Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "RangoResumenPorSucursalColor1" Then
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "RangoResumenPorSucursalColor2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If

        Next nodo
    End Sub
    ''' <summary>
    ''' Order matters. Controls are styled first, then Limpiar fills the dates before the currency
    ''' lookups that read TextBox2. Configuraciones runs last so the stored window state and colours
    ''' replace the designer values.
    ''' </summary>
    Private Sub RangoDiarioCaja_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
        cmdMostrar.Focus()
    End Sub
    ''' <summary>
    ''' Reloads ElriVo.xml from disk and changes only the three keys belonging to this form, so
    ''' every other entry is saved back untouched. Like Configuraciones, a missing file or missing
    ''' element throws here.
    ''' </summary>
    Private Sub RangoDiarioCaja_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ensamblado As Reflection.Assembly
        ensamblado = Reflection.Assembly.GetExecutingAssembly
        Dim rutaGenerador As String
        rutaGenerador = ensamblado.Location
        Dim ubicacion As String
        ubicacion = rutaGenerador
        ubicacion = System.IO.Path.GetDirectoryName(rutaGenerador)
        Dim archivo As New System.IO.FileInfo(ubicacion & "\" & "ElriVo.xml")
        Dim xDoc As New XmlDocument
        xDoc.Load(archivo.FullName)
        For Each nodo As XmlNode In xDoc("configuration")("Usuario")

            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "RangoResumenPorSucursal" Then
                    ' Every state other than Maximized, including Minimized, is stored as "0", so
                    ' a minimised form reopens Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "RangoResumenPorSucursalColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "RangoResumenPorSucursalColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next nodo
        ' Overwrites the same file it loaded.
        xDoc.Save(archivo.FullName)

    End Sub
    ''' <summary>
    ''' Walks only the direct children of elControl, with no recursion, so controls nested inside a
    ''' GroupBox or panel get neither the styling nor the Esc handler. Controls are matched by their
    ''' exact short type name, so a derived class with a different name is skipped.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim Funcion As New Global.Funcion.Funcion

        ' Each font size is the matching TAMANO value plus a quarter point; for example, a TAMANO1
        ' of 8 gives 8.25.
        Dim tempFuente1 As Single = CType(TAMANO1 + 0.25, Single)
        Dim tempFuente2 As Single = CType(TAMANO2 + 0.25, Single)
        Dim tempFuente3 As Single = CType(TAMANO3 + 0.25, Single)
        Dim tempFuente4 As Single = CType(TAMANO4 + 0.25, Single)

        Dim ctr As Control

        For Each ctr In elControl.Controls

            ' Every direct child gets Salir, whatever its type.
            AddHandler ctr.KeyPress, AddressOf Salir

            ' Input-type controls use size 1 and colour 1. CheckBox shares size 1 but uses colour
            ' 4, labels and group boxes use size 2 and colour 2, and buttons use size 3 and colour
            ' 3.
            If (ctr.GetType().Name = "TextBox" Or ctr.GetType().Name = "RadioButton" Or ctr.GetType().Name = "TxtConta" Or ctr.GetType().Name = "FlatComboBox" Or ctr.GetType().Name = "CheckedListBox" Or ctr.GetType().Name = "TxtMoneda") Then
                ctr.Font = New Font("Microsoft Sans Serif", tempFuente1, FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' Each component returned by ColorRed, ColorGreen and ColorBlue is converted to
                ' Byte, so a component outside 0–255 raises an overflow exception.
                ctr.ForeColor = Color.FromArgb(CType(Funcion.ColorRed(CONCOLOR1), Byte), CType(Funcion.ColorGreen(CONCOLOR1), Byte), CType(Funcion.ColorBlue(CONCOLOR1), Byte))
            End If

            If (ctr.GetType().Name = "Label" Or ctr.GetType().Name = "GroupBox") Then
                ctr.Font = New Font("Microsoft Sans Serif", tempFuente2, FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctr.ForeColor = Color.FromArgb(CType(Funcion.ColorRed(CONCOLOR2), Byte), CType(Funcion.ColorGreen(CONCOLOR2), Byte), CType(Funcion.ColorBlue(CONCOLOR2), Byte))
            End If

            If (ctr.GetType().Name = "CheckBox") Then
                ctr.Font = New Font("Microsoft Sans Serif", tempFuente1, FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctr.ForeColor = Color.FromArgb(CType(Funcion.ColorRed(CONCOLOR4), Byte), CType(Funcion.ColorGreen(CONCOLOR4), Byte), CType(Funcion.ColorBlue(CONCOLOR4), Byte))
            End If

            If (ctr.GetType().Name = "Button") Then
                ctr.Font = New Font("Microsoft Sans Serif", tempFuente3, FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctr.ForeColor = Color.FromArgb(CType(Funcion.ColorRed(CONCOLOR3), Byte), CType(Funcion.ColorGreen(CONCOLOR3), Byte), CType(Funcion.ColorBlue(CONCOLOR3), Byte))
            End If

        Next

    End Sub

    ''' <summary>
    ''' Key code 27 is Esc. Closing the form raises the Closing handler, which saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = 27 Then
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Sets up WinPopup2 with the fixed title "ElriVo" so that it shows the message on its own and
    ''' fades out automatically.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)
        WinPopup2.WinPopupTitulo = "ElriVo"
        WinPopup2.WinPopupMensaje = mensaje_desplegar
        WinPopup2.WinPopupAutoHide = True
        WinPopup2.WinPopupGosthSpeed = 25
        WinPopup2.WinPopupAutoShow = True
        WinPopup2.WinPopupGosth = True
    End Sub

    Private Sub Texto()

        Label1.Text = "Desde Fecha"
        Label2.Text = "Hasta Fecha"
        Label3.Text = "Desde Caja"
        Label4.Text = "Hasta Caja"
        label5.Text = "Moneda"
        Label6.Text = "Cotización"

        ToolTip1.SetToolTip(Me.cmdMostrar, "Muestra el Informe")
        ToolTip1.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")

    End Sub

    ''' <summary>
    ''' Resets both dates to today, clears the caja range, and reloads the default currency and its
    ''' rate. TextBox2 must be filled before MonedaPredeterminada because the rate lookup is keyed
    ''' on that date.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = funFecha()
        TextBox2.Text = funFecha()
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        Label7.Text = ""
        TxtMoneda1.Text = ""
        MonedaPredeterminada()
    End Sub

    Private Sub MonedaPredeterminada()
        Try
            Dim tabla As New DataSet
            ' The DataSet's first table is named "Table", which is why the binding paths are
            ' written as "Table.COLUMN". The bound controls show that table's first row.
            tabla = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            ' Bindings are cleared before they are added, because adding a second binding to the
            ' same property throws, and this method runs again on every Limpiar and every time the
            ' currency box is left empty.
            TextBox5.DataBindings.Clear()
            Label7.DataBindings.Clear()
            Label7.DataBindings.Add(New Binding("Text", tabla, "Table.DESMONEDA"))
            TextBox5.DataBindings.Add(New Binding("Text", tabla, "Table.NUMMONEDA"))
            ' Tag holds CODMONEDA, the internal code that MonedaCotizacion needs, while Text shows
            ' the visible NUMMONEDA.
            TextBox5.DataBindings.Add(New Binding("Tag", tabla, "Table.CODMONEDA"))
            ' DecimalMoneda must run after the bindings so that TextBox5.Text already holds
            ' NUMMONEDA for its DECIMALES lookup.
            DecimalMoneda()
            MonedaCotizacion()
        Catch

        Finally
            ' The empty Catch hides any failure, such as a missing row. This check, which runs
            ' whether or not an error occurred, is the only sign the user gets.
            If TextBox5.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub MonedaCotizacion()
        Try
            Dim tabla As New DataSet
            ' The rate is looked up by currency code (TextBox5.Tag) and by the Hasta date, not the
            ' Desde date.
            tabla = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox5.Tag, TextBox2.Text)
            TxtMoneda1.DataBindings.Clear()
            ' Adding the binding copies Cotizacion1Compra into Text. Clearing it straight away
            ' keeps that value but detaches the box, so later typing does not write back into the
            ' DataSet.
            TxtMoneda1.DataBindings.Add(New Binding("Text", tabla, "Table.Cotizacion1Compra"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception
            ' The full exception text is shown, and Finally then still runs, so an empty rate gets
            ' a second message as well.
            MsgBox(ex.ToString)
        Finally
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & (TextBox2.Text) & " , por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets two independent values. The rate box's decimals follow the company flag from
    ''' DecimalPrincipal, while canDecimales follows the currency's DECIMALES column. For example,
    ''' if the flag is False and DECIMALES is "2", the box shows 0 decimals but canDecimales becomes
    ''' CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMoneda()
        If Not sentFuncion.DecimalPrincipal(EmpCodigo) Then
            Me.TxtMoneda1.TxtMonedaDecimales = 0
        Else
            Me.TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        Dim decimales As String
        ' This lookup uses the visible NUMMONEDA in TextBox5.Text, not the code kept in Tag.
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox5.Text, EmpCodigo)
        If decimales = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    ''' <summary>
    ''' Returns today's date as day, month and a four-digit year, separated by slashes, with
    ''' two-digit day and month. This is the format the date boxes and the '*' shortcut expect.
    ''' </summary>
    Private Function funFecha() As String
        Dim Fecha As String
        Fecha = Format(Now, "dd")
        Fecha = Fecha & "/" & Format(Now, "MM")
        Fecha = Fecha & "/" & Format(Now, "yyyy")
        Return Fecha
    End Function

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim tecla As Short = Asc(e.KeyChar)
        ' Accepts digits, slash, Backspace (Keys.Back is 8), Enter (13), space and '*'. Every
        ' other key is turned into 0 and swallowed at the end.
        Dim chars = "0123456789/" & Chr(Keys.Back) & Chr(Keys.Enter) & " *"
        If InStr(chars, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            ' A slash is added when the text is 2 or 5 characters long, before a digit.
            ' Typing 0,5,0 gives "05/0". Enter and '*' at those lengths do not trigger
            ' it.
            If tecla >= 48 And tecla <= 57 And (TextBox1.Text.Length = 2 Or TextBox1.Text.Length = 5) Then
                TextBox1.AppendText("/")
            End If
            ' Enter moves on to the Hasta date. The key itself is not marked as handled.
            If tecla = 13 Then
                TextBox2.Focus()
            End If

            ' Code 42 is '*'. Setting Handled stops the asterisk from being inserted after today's
            ' date is loaded.
            If tecla = 42 Then
                TextBox1.Text = funFecha()
                Mensaje("Fecha de hoy cargada como fecha Desde")
                e.Handled = True
            End If
        End If
        If tecla = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Follows the same rules as the Desde box, but Enter moves on to TextBox3 and '*' fills the
    ''' Hasta date.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        Dim chars = "0123456789/" & Chr(Keys.Back) & Chr(Keys.Enter) & " *"
        If InStr(chars, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla >= 48 And tecla <= 57 And (TextBox2.Text.Length = 2 Or TextBox2.Text.Length = 5) Then
                TextBox2.AppendText("/")
            End If
            If tecla = 13 Then
                TextBox3.Focus()
            End If

            If tecla = 42 Then
                TextBox2.Text = funFecha()
                Mensaje("Fecha de hoy cargada como fecha Hasta")
                e.Handled = True
            End If
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Characters are accepted only if they appear in StringCadena. Pressing '*' opens BuscarCodigo
    ''' over CAJA joined with COBRADOR; the search is set up through the CodigoBus, DescripcionBus,
    ''' NumCodigoBus and NombretablaBus values, which must be assigned before ShowDialog.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim tecla As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                Me.TextBox4.Focus()
            End If

            If tecla = 42 Then
                Dim buscarCodigo As New BuscarCodigo
                CodigoBus = "C.NUMCAJA"
                DescripcionBus = "RTRIM(V.DESCOBRADOR)"
                NumCodigoBus = "RTRIM(C.NUMEROCAJA)"
                NombretablaBus = "CAJA C, COBRADOR V"
                buscarCodigo.sentencia_where = "C.CODCOBRADOR = V.CODCOBRADOR AND C.CODEMPRESA = "
                buscarCodigo.Text = "Moneda"
                buscarCodigo.ShowDialog()
                ' On OK, Tag takes the chosen NUMCAJA code and Text takes the matching NUMEROCAJA.
                ' Cancel leaves both as they were.
                If buscarCodigo.DialogResult = System.Windows.Forms.DialogResult.OK Then
                    Dim secRes As parametros
                    secRes = buscarCodigo.ResultadoBusqueda
                    TextBox3.Tag = secRes.CodBuscar
                    TextBox3.Text = sentFuncion.Descripcion_Tabla("NUMEROCAJA", "CAJA", "NUMCAJA", TextBox3.Tag, EmpCodigo)
                End If
                ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
                ' here explicitly.
                buscarCodigo.Dispose()
                e.Handled = True
            End If
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Works like the Desde caja box, but Enter moves to the currency box and the result goes into
    ''' TextBox4.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        Else
            If tecla = 13 Then
                Me.TextBox5.Focus()
            End If

            If tecla = 42 Then
                Dim buscarCodigo As New BuscarCodigo
                CodigoBus = "C.NUMCAJA"
                DescripcionBus = "RTRIM(V.DESCOBRADOR)"
                NumCodigoBus = "RTRIM(C.NUMEROCAJA)"
                NombretablaBus = "CAJA C, COBRADOR V"
                buscarCodigo.sentencia_where = "C.CODCOBRADOR = V.CODCOBRADOR AND C.CODEMPRESA = "
                buscarCodigo.Text = "Moneda"
                buscarCodigo.ShowDialog()
                If buscarCodigo.DialogResult = System.Windows.Forms.DialogResult.OK Then
                    Dim secRes As parametros
                    secRes = buscarCodigo.ResultadoBusqueda
                    TextBox4.Tag = secRes.CodBuscar
                    TextBox4.Text = sentFuncion.Descripcion_Tabla("NUMEROCAJA", "CAJA", "NUMCAJA", TextBox4.Tag, EmpCodigo)
                End If
                buscarCodigo.Dispose()
                e.Handled = True
            End If
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Has no character filter, so any key is typed normally. Pressing '*' opens a lookup over
    ''' MONEDA with no extra where clause. Choosing a currency here sets Tag, Text and Label7 but
    ''' not the decimals or the rate; those are refreshed by TextBox5_Validated when focus leaves
    ''' the box.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = 13 Then
            Me.TxtMoneda1.Focus()
        End If

        If tecla = 42 Then
            Dim buscarCodigo As New BuscarCodigo
            Dim funcion As New Global.Funcion.Funcion
            CodigoBus = "CODMONEDA"
            NumCodigoBus = "NUMMONEDA"
            DescripcionBus = "DESMONEDA"
            NombretablaBus = "MONEDA"
            buscarCodigo.Text = "Moneda"
            buscarCodigo.ShowDialog()
            If buscarCodigo.DialogResult = System.Windows.Forms.DialogResult.OK Then
                Dim secRes As parametros
                secRes = buscarCodigo.ResultadoBusqueda
                TextBox5.Tag = secRes.CodBuscar
                TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", TextBox5.Tag, EmpCodigo)
                Label7.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", TextBox5.Tag, EmpCodigo)
            End If
            buscarCodigo.Dispose()
            e.Handled = True
        End If

        If tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter moves to the Show button. The rate box accepts any key here; the test for 0 only
    ''' catches a NUL character.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = 13 Then
            cmdMostrar.Focus()
        End If

        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and Down arrows move focus around the cycle TextBox1, TextBox2, TextBox3, TextBox4,
    ''' TextBox5, TxtMoneda1 and back, wrapping at both ends. The same pattern repeats in the
    ''' handlers below.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TxtMoneda1.Focus()
            Case Windows.Forms.Keys.Down
                TextBox2.Focus()
        End Select
    End Sub


    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox1.Focus()
            Case Windows.Forms.Keys.Down
                TextBox3.Focus()
        End Select
    End Sub


    Private Sub TextBox3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox2.Focus()
            Case Windows.Forms.Keys.Down
                TextBox4.Focus()
        End Select
    End Sub


    Private Sub TextBox4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox3.Focus()
            Case Windows.Forms.Keys.Down
                TextBox5.Focus()
        End Select
    End Sub


    Private Sub TextBox5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox4.Focus()
            Case Windows.Forms.Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox5.Focus()
            Case Windows.Forms.Keys.Down
                ' Down from the rate box wraps to the Desde date, which closes the cycle.
                TextBox1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' An empty box is allowed. Non-empty text that IsDate rejects is cleared and focus is sent
    ''' back, so a half-typed date is lost rather than kept.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim <> "" Then
            If Not IsDate(TextBox1.Text) Then
                Mensaje("La fecha está mal escrita")
                TextBox1.Text = ""
                TextBox1.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim <> "" Then
            If Not IsDate(TextBox2.Text) Then
                Mensaje("La fecha está mal escrita")
                TextBox2.Text = ""
                TextBox2.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validar_Tabla turns the typed NUMEROCAJA into its NUMCAJA code, stored in Tag; 0 means no
    ''' match. The user is warned, but the text is kept.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated

        If TextBox3.Text.Trim = "" Then Exit Sub

        TextBox3.Tag = sentFuncion.Validar_Tabla("NUMCAJA", "CAJA", "NUMEROCAJA", TextBox3.Text, EmpCodigo)

        If TextBox3.Tag = 0 Then
            Mensaje("Numero de Caja no definida")
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated

        If TextBox4.Text.Trim = "" Then Exit Sub

        TextBox4.Tag = sentFuncion.Validar_Tabla("NUMCAJA", "CAJA", "NUMEROCAJA", TextBox4.Text, EmpCodigo)

        If TextBox4.Tag = 0 Then
            Mensaje("Numero de Caja no definida")
        End If
    End Sub

    ''' <summary>
    ''' An empty box falls back to the default currency. Otherwise the code, description, decimals
    ''' and rate are refreshed in that order, because MonedaCotizacion reads the Tag set by the
    ''' first line.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated

        If TextBox5.Text.Trim = "" Then
            MonedaPredeterminada()
        Else
            TextBox5.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox5.Text, EmpCodigo)
            Label7.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox5.Text, EmpCodigo)
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' The report call runs only when Validaciones returns True, and always after ArmarCondicion
    ''' has rebuilt both condition strings.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click

        If Validaciones() = True Then
            ArmarCondicion()
            infRangoDiarioCaja()
        End If
    End Sub

    ''' <summary>
    ''' Checks run in order, and the first failure shows a message, moves focus and returns False.
    ''' Hasta must not be empty; each non-empty date is parsed with CDate and written back as text;
    ''' Desde must not be later than Hasta; and the Desde caja must not sort after the Hasta caja.
    ''' </summary>
    Private Function Validaciones() As Boolean
        If TextBox2.Text = "" Then
            Mensaje("Ingrese una fecha")
            TextBox2.Focus()
            Validaciones = False
            Exit Function
        End If

        If TextBox1.Text.Trim.Length <> 0 Or TextBox2.Text.Trim.Length <> 0 Then
            If TextBox1.Text.Trim.Length <> 0 Then
                Try
                    ' The CDate round trip rewrites the text in the current culture's short date
                    ' format, and that text is what ArmarCondicion later puts into the SQL.
                    TextBox1.Text = CDate(TextBox1.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Desde esta mal escrita")
                    TextBox1.Text = ""
                    TextBox1.Focus()
                    Validaciones = False
                    Exit Function

                Finally

                End Try
            End If

            If TextBox2.Text.Trim.Length <> 0 Then
                Try
                    TextBox2.Text = CDate(TextBox2.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Hasta esta mal escrita")
                    TextBox2.Text = ""
                    TextBox2.Focus()
                    Validaciones = False
                    Exit Function
                End Try
            End If
        End If

        ' Equal dates pass; only a Hasta strictly earlier than Desde is rejected.
        If IsDate(TextBox1.Text.Trim) And IsDate(TextBox2.Text.Trim) Then
            If CDate(TextBox2.Text) < CDate(TextBox1.Text) Then
                Mensaje("La fecha desde debe ser Menor")
                TextBox1.Focus()
                Validaciones = False
                Exit Function
            End If
        End If

        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            ' Caja numbers are compared as strings, not numbers. For example, Desde "9" and Hasta
            ' "10" is rejected, because '9' sorts after '1'.
            If TextBox3.Text.Trim > TextBox4.Text.Trim Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Validaciones = False
                Exit Function
            End If
        End If
        Validaciones = True
    End Function

    ''' <summary>
    ''' For each date pair: both filled gives BETWEEN, only one filled gives &gt;= or &lt;=, and
    ''' neither filled adds nothing. The same date rules go into condiciones on CI.FECINGRESO and
    ''' into condicionVenta on V.FECHAVENTA.
    ''' </summary>
    Sub ArmarCondicion()
        condiciones = ""
        condicionVenta = ""
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            condiciones &= "AND CI.FECINGRESO BETWEEN CAST('" & TextBox1.Text.Trim & "' AS DATETIME) AND CAST('" & TextBox2.Text.Trim & "' AS DATETIME) "
        End If
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            condiciones &= "AND CI.FECINGRESO >= CAST('" & TextBox1.Text.Trim & "' AS DATETIME) "
        End If
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            condiciones &= "AND CI.FECINGRESO <= CAST('" & TextBox2.Text.Trim & "' AS DATETIME) "
        End If

        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            condicionVenta &= "AND V.FECHAVENTA BETWEEN CAST('" & TextBox1.Text.Trim & "' AS DATETIME) AND CAST('" & TextBox2.Text.Trim & "' AS DATETIME) "
        End If
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            condicionVenta &= "AND V.FECHAVENTA >= CAST('" & TextBox1.Text.Trim & "' AS DATETIME) "
        End If
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            condicionVenta &= "AND V.FECHAVENTA <= CAST('" & TextBox2.Text.Trim & "' AS DATETIME) "
        End If

        ' Level 1 filters only by caja range. Level 2 adds s.codsucursal = SucCodigo to every
        ' case, even when both caja boxes are empty. Any other level behaves like level 2 and also
        ' limits V.CODCOMPROBANTE to TIPOCOMPROBANTE rows with OTROS = 0. For example, at level 2
        ' with Desde caja "A" and Hasta empty, condiciones gets "AND C.NUMEROCAJA >= 'A'  and
        ' s.codsucursal = " followed by SucCodigo.
        If UsuNivel = 1 Then
            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
                ' Single quotes are doubled so that a caja number containing a quote stays inside
                ' its SQL string literal.
                condiciones &= "AND C.NUMEROCAJA >= '" & TextBox3.Text.Trim.Replace("'", "''") & "' AND C.NUMEROCAJA <= '" & TextBox4.Text.Trim.Replace("'", "''") & "'  "
            End If
            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
                condiciones &= "AND C.NUMEROCAJA >= '" & TextBox3.Text.Trim.Replace("'", "''") & "'   "
            End If

            If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
                condiciones &= "AND C.NUMEROCAJA <= '" & TextBox4.Text.Trim.Replace("'", "''") & "'   "
            End If

            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
                condicionVenta &= "AND C.NUMEROCAJA >= '" & TextBox3.Text.Trim.Replace("'", "''") & "' AND C.NUMEROCAJA <= '" & TextBox4.Text.Trim.Replace("'", "''") & "'  "
            End If
            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
                condicionVenta &= "AND C.NUMEROCAJA >= '" & TextBox3.Text.Trim.Replace("'", "''") & "'   "
            End If

            If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
                condicionVenta &= "AND C.NUMEROCAJA <= '" & TextBox4.Text.Trim.Replace("'", "''") & "'   "
            End If

        ElseIf UsuNivel = 2 Then
            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
                condiciones &= "AND C.NUMEROCAJA >= '" & TextBox3.Text.Trim.Replace("'", "''") & "' AND C.NUMEROCAJA <= '" & TextBox4.Text.Trim.Replace("'", "''") & "'  and s.codsucursal = " & SucCodigo & " "
            End If

            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
                condiciones &= "AND C.NUMEROCAJA >= '" & TextBox3.Text.Trim.Replace("'", "''") & "'  and s.codsucursal = " & SucCodigo & " "
            End If

            If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
                condiciones &= "AND C.NUMEROCAJA <= '" & TextBox4.Text.Trim.Replace("'", "''") & "'  and s.codsucursal = " & SucCodigo & " "
            End If

            If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length = 0 Then
                condiciones &= "  and s.codsucursal = " & SucCodigo & " "
            End If

            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
                condicionVenta &= "AND C.NUMEROCAJA >= '" & TextBox3.Text.Trim.Replace("'", "''") & "' AND C.NUMEROCAJA <= '" & TextBox4.Text.Trim.Replace("'", "''") & "'  and s.codsucursal = " & SucCodigo & " "
            End If

            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
                condicionVenta &= "AND C.NUMEROCAJA >= '" & TextBox3.Text.Trim.Replace("'", "''") & "'  and s.codsucursal = " & SucCodigo & " "
            End If

            If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
                condicionVenta &= "AND C.NUMEROCAJA <= '" & TextBox4.Text.Trim.Replace("'", "''") & "'  and s.codsucursal = " & SucCodigo & " "
            End If

            If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length = 0 Then
                condicionVenta &= "  and s.codsucursal = " & SucCodigo & " "
            End If
        Else
            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
                condiciones &= "AND C.NUMEROCAJA >= '" & TextBox3.Text.Trim.Replace("'", "''") & "' AND C.NUMEROCAJA <= '" & TextBox4.Text.Trim.Replace("'", "''") & "'  and s.codsucursal = " & SucCodigo & " "
            End If

            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
                condiciones &= "AND C.NUMEROCAJA >= '" & TextBox3.Text.Trim.Replace("'", "''") & "'  and s.codsucursal = " & SucCodigo & " "
            End If

            If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
                condiciones &= "AND C.NUMEROCAJA <= '" & TextBox4.Text.Trim.Replace("'", "''") & "'  and s.codsucursal = " & SucCodigo & " "
            End If

            If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length = 0 Then
                condiciones &= "  and s.codsucursal = " & SucCodigo & " "
            End If
            ' This clause goes into condiciones too, so that string also refers to
            ' V.CODCOMPROBANTE.
            condiciones &= " AND V.CODCOMPROBANTE IN(SELECT CODCOMPROBANTE FROM TIPOCOMPROBANTE WHERE OTROS = 0)"
            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
                condicionVenta &= "AND C.NUMEROCAJA >= '" & TextBox3.Text.Trim.Replace("'", "''") & "' AND C.NUMEROCAJA <= '" & TextBox4.Text.Trim.Replace("'", "''") & "'  and s.codsucursal = " & SucCodigo & " "
            End If

            If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
                condicionVenta &= "AND C.NUMEROCAJA >= '" & TextBox3.Text.Trim.Replace("'", "''") & "'  and s.codsucursal = " & SucCodigo & " "
            End If

            If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
                condicionVenta &= "AND C.NUMEROCAJA <= '" & TextBox4.Text.Trim.Replace("'", "''") & "'  and s.codsucursal = " & SucCodigo & " "
            End If

            If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length = 0 Then
                condicionVenta &= "  and s.codsucursal = " & SucCodigo & " "
            End If
            condicionVenta &= " AND V.CODCOMPROBANTE IN(SELECT CODCOMPROBANTE FROM TIPOCOMPROBANTE WHERE OTROS = 0) "
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

End Class
End Namespace
