' Exports stock and route data to two text files in a folder the user picks, and keeps this
' window's maximized state and gradient colours in ElriVo.xml. On load, the form focuses the
' generate button, attaches the Escape handler and reads its saved settings; on close, it writes
' those settings back. Clicking cmdGenerar opens a folder dialog, then runs GenerarTxtSTOCK and
' GenerarTxtRUTA in that order. Both exports share the archivo buffer, the dtDescripcion table,
' the carpetas dialog and the directorio path. Each one clears the buffer, fills it from its query
' result and saves it as plain text.
Imports System.IO
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.ComponentModel
Imports System.Xml
Imports System.Reflection

Namespace stock
Partial Public Class GeneraDatosPalm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Loop counter shared by both export methods as their For index.
    ''' </summary>
    Dim i As Integer
    'Variables para guardar los colores
    Dim Color1 As String
    ''' <summary>
    ''' Holds Color.Name, the same form that Color.FromName reads back in Configuraciones, so a
    ''' saved colour can be restored.
    ''' </summary>
    Dim Color2 As String

    ''' <summary>
    ''' Reset to an empty string by ArmarCondicion before each export.
    ''' </summary>
    Dim condiciones As String = ""
    Dim canDecimales As Integer
    ''' <summary>
    ''' Holds the current export's query result; GenerarTxtRUTA overwrites its cells with padded
    ''' values before building each line.
    ''' </summary>
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Off-screen RichTextBox used only as a text buffer; each export clears it, appends lines and
    ''' saves it with RichTextBoxStreamType.PlainText.
    ''' </summary>
    Dim archivo As New System.Windows.Forms.RichTextBox
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' A new dialog is created on every generate click, and the export methods dispose it after
    ''' reading SelectedPath.
    ''' </summary>
    Dim carpetas As FolderBrowserDialog
    Dim directorio As String
    Dim temp01, temp02, temp03, temp04, temp05, temp06, temp07, temp08, temp09, temp10, temp11, temp12, temp13 As String
    Dim temp14, temp15, temp16, AUX, auxAnt As String

    ''' <summary>
    ''' Repaints so the gradient shows the new colour, then records both colour names so _Closing
    ''' can save them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor across the client area. LinearGradientBrush throws for an empty rectangle,
    ''' such as when the form is minimized, and the inner Catch lets that paint pass without
    ''' drawing. Finally still releases any brush that was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim gBrush As Drawing.Brush = Nothing
        Try
            Try
                gBrush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(gBrush, Me.ClientRectangle)
            Catch
            End Try
        Finally
            If gBrush IsNot Nothing Then gBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so the whole form is repainted after every resize
    ''' to stretch it to the new size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Scans the add entries under configuration/Usuario. A key equal to the form name sets the
    ''' window state, and keys with the suffix Color1 or Color2 set the gradient colours. For
    ''' example, key "GeneraDatosPalmColor1" with value "Blue" makes TopLeftColor blue.
    ''' </summary>
    Private Sub Configuraciones()
        'obtenemos la ruta de ejecucion
        Dim oAssembly As Assembly = Assembly.GetExecutingAssembly
        Dim sPath As String = oAssembly.Location
        'le quitamos el nombre del .exe(si se va a ejecutar desde visual le tenes que sacar el ultimo "bin\")
        Dim FolderPath = sPath
        ' Drops the executable's file name, so C:\App\Stock.exe becomes C:\App.
        FolderPath = Path.GetDirectoryName(sPath)

        ' ElriVo.xml must sit beside the executable; Load throws if it is missing.
        Dim archivoXml As New FileInfo(FolderPath & "\" & "ElriVo.xml")
        Dim doc As New XmlDocument()
        doc.Load(archivoXml.FullName)
        'cargar estado y colores de la ventana
        For Each nodo As XmlNode In doc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any value other than "1", including "0", opens the window in Normal state.
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = (Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString))
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = (Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString))
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones. It only updates add entries that already exist, never creates
    ''' missing ones, then saves the whole document back over the same file.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        'obtenemos la ruta de ejecucion
        Dim oAssembly As Assembly = Assembly.GetExecutingAssembly
        Dim sPath As String = oAssembly.Location
        'le quitamos el nombre del .exe(si se va a ejecutar desde visual le tenes que sacar el ultimo "bin\")
        Dim FolderPath = sPath
        FolderPath = Path.GetDirectoryName(sPath)
        Dim archivoXml As New FileInfo(FolderPath & "\" & "ElriVo.xml")
        'lee el archivo
        Dim doc As New XmlDocument()
        doc.Load(archivoXml.FullName)
        'guarda estado y colores de la ventana
        For Each nodo As XmlNode In doc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' A minimized window is stored as "0", the same value as Normal.
                    If WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        doc.Save(archivoXml.FullName)
    End Sub
    ''' <summary>
    ''' Closes the form when Escape (character 27) is pressed. Texto attaches it to the form's
    ''' KeyPress, and AsignarEventos attaches it to each child control.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then Me.Close()
    End Sub

    Private Sub Limpiar()
        Me.cmdGenerar.Focus()
    End Sub
    Private Sub Texto()

        Tool1.SetToolTip(Me.cmdGenerar, "Genera el txt STOCK")


        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        Texto()
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Styles controls by comparing the exact runtime type name. Font sizes are the TAMANO values
    ''' plus 0.25 points, so "8" gives 8.25.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim nFuncion As New Funcion.Funcion
        Dim tamanoFuente1 As Single = CDbl(TAMANO1) + 0.25
        Dim tamanoFuente2 As Single = CDbl(TAMANO2) + 0.25
        Dim tamanoFuente3 As Single = CDbl(TAMANO3) + 0.25
        Dim tamanoFuente4 As Single = CDbl(TAMANO4) + 0.25

        ' Visits only the direct children of elControl; controls nested inside a GroupBox are not
        ' reached unless this is called for that group.
        For Each Obj As Control In elControl.Controls
            If Obj.GetType.Name = "TextBox" Or Obj.GetType.Name = "RadioButton" Or Obj.GetType.Name = "TxtConta" Or Obj.GetType.Name = "ComboBox" Then
                Obj.Font = New Font("Microsoft Sans Serif", tamanoFuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Obj.ForeColor = System.Drawing.Color.FromArgb(nFuncion.ColorRed(CONCOLOR1), nFuncion.ColorGreen(CONCOLOR1), nFuncion.ColorBlue(CONCOLOR1))
            End If
            If Obj.GetType.Name = "Label" Or Obj.GetType.Name = "GroupBox" Then
                Obj.Font = New Font("Microsoft Sans Serif", tamanoFuente2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Obj.ForeColor = System.Drawing.Color.FromArgb(nFuncion.ColorRed(CONCOLOR2), nFuncion.ColorGreen(CONCOLOR2), nFuncion.ColorBlue(CONCOLOR2))
            End If
            If Obj.GetType.Name = "CheckBox" Then
                Obj.Font = New Font("Microsoft Sans Serif", tamanoFuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Obj.ForeColor = System.Drawing.Color.FromArgb(nFuncion.ColorRed(CONCOLOR4), nFuncion.ColorGreen(CONCOLOR4), nFuncion.ColorBlue(CONCOLOR4))
            End If
            If Obj.GetType.Name = "Button" Then
                Obj.Font = New Font("Microsoft Sans Serif", tamanoFuente3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Obj.ForeColor = System.Drawing.Color.FromArgb(nFuncion.ColorRed(CONCOLOR3), nFuncion.ColorGreen(CONCOLOR3), nFuncion.ColorBlue(CONCOLOR3))
            End If
            If Obj.GetType.Name = "TxtMoneda" Then
                Obj.Font = New Font("Microsoft Sans Serif", tamanoFuente3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Obj.ForeColor = System.Drawing.Color.FromArgb(nFuncion.ColorRed(CONCOLOR3), nFuncion.ColorGreen(CONCOLOR3), nFuncion.ColorBlue(CONCOLOR3))
            End If

            If Obj.GetType.Name = "Combobox" Then
                Obj.Font = New Font("Microsoft Sans Serif", tamanoFuente3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Obj.ForeColor = System.Drawing.Color.FromArgb(nFuncion.ColorRed(CONCOLOR3), nFuncion.ColorGreen(CONCOLOR3), nFuncion.ColorBlue(CONCOLOR3))
            End If

            ' Every direct child gets the Escape handler, whether or not one of the type checks
            ' matched.
            AddHandler Obj.KeyPress, AddressOf Salir

        Next
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Limpiar()
    End Sub

    Public Function Validaciones() As Boolean

    End Function

    ''' <summary>
    ''' Both files go to the same chosen folder, stock first and route second. Cancelling the dialog
    ''' only shows a message and exports nothing.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGenerar.Click
        ArmarCondicion()
        carpetas = New FolderBrowserDialog
        carpetas.Description = "Seleccione una carpeta para exportar el Archivo"
        carpetas.RootFolder = Environment.SpecialFolder.MyComputer
        If carpetas.ShowDialog() = DialogResult.OK Then
            GenerarTxtSTOCK()
            GenerarTxtRUTA()
        Else
            Mensaje("Seleccione una carpeta para exportar el Archivo")
        End If
    End Sub
    Private Sub ArmarCondicion()
        condiciones = ""
    End Sub
    ''' <summary>
    ''' Writes Stock.txt, replacing any file of that name, with one CRLF-terminated line per row.
    ''' Fields are concatenated with no separator or padding, so their widths depend entirely on
    ''' what TraedatosPalmSTOCK returns. The closing message appears whether or not the save
    ''' succeeded.
    ''' </summary>
    Private Sub GenerarTxtSTOCK()
        directorio = carpetas.SelectedPath
        carpetas.Dispose()
        archivo.Clear()
        dtDescripcion = sentFuncion.TraedatosPalmSTOCK(EmpCodigo)
        For i = 0 To dtDescripcion.Rows.Count - 1
            archivo.AppendText(dtDescripcion.Rows(i).Item("FAMILIA") & dtDescripcion.Rows(i).Item("LINEA") & dtDescripcion.Rows(i).Item("RUBRO") & dtDescripcion.Rows(i).Item("CODIGOPRODUCTO") & dtDescripcion.Rows(i).Item("PRODUCTO") & dtDescripcion.Rows(i).Item("EXISTENCIA") & dtDescripcion.Rows(i).Item("EMBALAJE") & dtDescripcion.Rows(i).Item("CONTENIDOENEMBALAJE") & dtDescripcion.Rows(i).Item("CANTIDADENCAJA") & dtDescripcion.Rows(i).Item("PRECIOMINORISTA") & dtDescripcion.Rows(i).Item("PRECIOMAYORISTA") & dtDescripcion.Rows(i).Item("PRECIOMINORISTACHACO") & dtDescripcion.Rows(i).Item("PRECIOMAYORISTACHACO") & vbCrLf)
        Next
        Try
            archivo.SaveFile(directorio & "\Stock.txt", RichTextBoxStreamType.PlainText)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Mensaje("Dirección No Válida")
        Finally
            FileClose(1)
        End Try
        Mensaje("Exportación finalizada")

    End Sub
    ''' <summary>
    ''' Writes Ruta.txt with seven columns right-padded to fixed widths (15, 41, 14, 41, 81, 26, 21)
    ''' and a tab after every field, including the last. TIPOLISTA is not padded. PadRight never
    ''' truncates: code "12" becomes 15 characters, but a 50-character name stays 50.
    ''' </summary>
    Private Sub GenerarTxtRUTA()
        directorio = carpetas.SelectedPath
        carpetas.Dispose()
        archivo.Clear()
        dtDescripcion = sentFuncion.TraedatosPalmRUTA(EmpCodigo)

        For i = 0 To dtDescripcion.Rows.Count - 1

            Dim campo As String
            campo = dtDescripcion.Rows(i).Item("CODIGOVENDEDOR")
            campo = campo.PadRight(15, " ")
            ' The padded text is stored back into the DataTable cell because the line below reads
            ' the cells, not campo; only the in-memory table changes.
            dtDescripcion.Rows(i).Item("CODIGOVENDEDOR") = campo
            campo = dtDescripcion.Rows(i).Item("NOMBREVENDEDOR")
            campo = campo.PadRight(41, " ")
            dtDescripcion.Rows(i).Item("NOMBREVENDEDOR") = campo
            campo = dtDescripcion.Rows(i).Item("CODIGOCLIENTE")
            campo = campo.PadRight(14, " ")
            dtDescripcion.Rows(i).Item("CODIGOCLIENTE") = campo
            campo = dtDescripcion.Rows(i).Item("NOMBRECLIENTE")
            campo = campo.PadRight(41, " ")
            dtDescripcion.Rows(i).Item("NOMBRECLIENTE") = campo
            campo = dtDescripcion.Rows(i).Item("DIRECCION")
            campo = campo.PadRight(81, " ")
            dtDescripcion.Rows(i).Item("DIRECCION") = campo
            campo = dtDescripcion.Rows(i).Item("TELEFONO")
            campo = campo.PadRight(26, " ")
            dtDescripcion.Rows(i).Item("TELEFONO") = campo
            campo = dtDescripcion.Rows(i).Item("LIMITECREDITO")
            campo = campo.PadRight(21, " ")
            dtDescripcion.Rows(i).Item("LIMITECREDITO") = campo

            archivo.AppendText(dtDescripcion.Rows(i).Item("CODIGOVENDEDOR") & Chr(9) & dtDescripcion.Rows(i).Item("NOMBREVENDEDOR") & Chr(9) & dtDescripcion.Rows(i).Item("CODIGOCLIENTE") & Chr(9) & dtDescripcion.Rows(i).Item("NOMBRECLIENTE") & Chr(9) & dtDescripcion.Rows(i).Item("DIRECCION") & Chr(9) & dtDescripcion.Rows(i).Item("TELEFONO") & Chr(9) & dtDescripcion.Rows(i).Item("LIMITECREDITO") & Chr(9) & dtDescripcion.Rows(i).Item("TIPOLISTA") & Chr(9) & vbCrLf)
        Next
        Try
            archivo.SaveFile(directorio & "\Ruta.txt", RichTextBoxStreamType.PlainText)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Mensaje("Dirección No Válida")
        End Try
        Mensaje("Exportación finalizada")
    End Sub
    ''' <summary>
    ''' The string "0" means nothing is shown. Any other text sets the WinPopup1 title to ElriVo and
    ''' the message to that text, along with its auto-hide and fade settings.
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


    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ArmarCondicion()
    End Sub
End Class
End Namespace
