' Lets the user pick a folder, loads its .jpg, .bmp and .png files into the in-memory table
' dtImagen, and then hands that table to SentCompra.insertarDigitalizacion to be saved. Button1
' picks the folder into Direccion, Button3 runs Cargar to fill dtImagen, and Button2 runs
' CargarImagenes to send it, so the three steps must happen in that order. Each file passes
' through PictureBox1, where it is shown and its bytes are kept in the Tag before being copied
' into a row. On closing, a count query decides whether to open DigCompra_Ultimo.
Imports System.IO
Imports System.Drawing

Namespace Stock
Partial Public Class CargarImagen

    Dim SentCompra As New SentPresupuesto2.Presupuesto

    ' Este datatable se utiliza para poder almacenar todas las imagenes del directorio de manera temporal
    ' y al ppalinsertarlas en la base de datos
    Private dtImagen As DataTable

    'Para manejar cada imagen
    Dim MemoryFile As MemoryStream

    'Array para volcar los datos del stream de las imágenes
    Dim datos() As Byte

    ''' <summary>
    ''' Working values shared by the loading loops; Cargar rewrites Nombre and both dates for every
    ''' file before copying them into a row.
    ''' </summary>
    Dim Direccion As String, Archivo As Object, Nombre, FechaCreacion, FechaModificacion As String

    Private Sub CargarImagen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' texto must run before limpiar, because limpiar clears dtImagen's rows and the table only
        ' exists once texto has built it.
        texto()
        limpiar()

        Button1.Focus()

    End Sub

    Sub texto()
        Label1.Text = "Carpeta de las Imagenes"
        Button1.Text = "..."
        Button2.Text = "Grabar Imagenes.."
        Button3.Text = "Cargar Imagenes"

        ' Este datatable se utiliza para poder almacenar todas las imagenes del directorio de manera temporal
        dtImagen = New DataTable("dtImagen")
        ' MakeTable replaces the table created on the line above with a new one that has the four
        ' columns the loading code writes to.
        MakeTable()

    End Sub

    Sub limpiar()
        TextBox1.Text = ""
        Direccion = ""
        dtImagen.Rows.Clear()
    End Sub

    Private Sub BuscarDireccion()

        FolderBrowserDialog1.Description = "Buscar Carpeta de Imagenes: "
        FolderBrowserDialog1.RootFolder = Environment.SpecialFolder.MyComputer
        FolderBrowserDialog1.ShowNewFolderButton = True

        If FolderBrowserDialog1.ShowDialog = DialogResult.OK Then
            TextBox1.Text = FolderBrowserDialog1.SelectedPath
            Direccion = FolderBrowserDialog1.SelectedPath
        End If

        ' The test uses the text box rather than the dialog result, so cancelling after an earlier
        ' choice keeps the old folder and shows no message.
        If TextBox1.Text = "" Then
            Mensaje("No ha Seleccionado directorio Válido para la Carga de Imagenes")
        End If

    End Sub

    Sub CargarImagenes(ByVal Direccion As String)
        Dim i As Long

        ' The empty loop leaves i equal to the row count, for example 3 after three loaded images,
        ' or 0 when the table is empty.
        For i = 0 To dtImagen.Rows.Count - 1
        Next i

        If i > 0 Then
            ' The Boolean returned by insertarDigitalizacion picks the success or error message;
            ' the table is sent as Cargar left it.
            If SentCompra.insertarDigitalizacion(dtImagen, SucCodigo, UsuCodigo, EmpCodigo) Then
                MessageBox.Show("Imagenes Grabadas Correctamente", "Grabar Imagenes", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Las imagenes no han sido Grabadas", "Grabar Imagenes", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            Button1.Focus()
            Mensaje("No ha cargado ninguna imagen a ser insertada")
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        BuscarDireccion()
        Button3.Focus()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        CargarImagenes(Direccion)

    End Sub

    Public Sub Cargar_no()
        'Forma 1 de Carga de imagenes , sin utilizar datatable como arreglo temporal.
        dtImagen.Rows.Clear()

        If TextBox1.Text = "" Then
            Mensaje("No ha Seleccionado directorio Válido para la Carga de Imagenes")
        Else
            ' Directory.GetFiles returns every file, not only images, and Image.FromFile throws on
            ' a file it cannot decode.
            Archivo = Directory.GetFiles(Direccion)
            Dim foto As String
            For Each foto In Archivo
                MostrarImagen(foto)
                ' Each image's bytes only replace the previous ones in the Tag, and Nombre keeps
                ' just the last file name; dtImagen stays empty after the clear above.
                PictureBox1.Tag = SentCompra.ImageToByteArray(PictureBox1.Image)
                Nombre = Path.GetFileName(foto)
            Next
        End If
    End Sub

    Private Sub MostrarImagen(ByVal ruta As String)
        ' The new image is assigned before the old one is disposed, so the PictureBox never shows
        ' a disposed image, and the file that Image.FromFile keeps open is released.
        Dim anterior As Image = PictureBox1.Image
        PictureBox1.Image = Image.FromFile(ruta)
        If anterior IsNot Nothing Then anterior.Dispose()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Cargar()

    End Sub

    Public Sub Cargar()
        'Forma 2 de Carga de imagenes , utilizando datatable como arreglo temporal, se guarda las imagenes en el 
        ' dtImagen, luego cuando el usuario decida insertar en la base de datos lo hace.

        If Direccion = "" Then
            Mensaje("No ha Seleccionado directorio Válido para la Carga de Imagenes")
            Exit Sub
        End If

        ' Variable para recorrer información de archivos
        ' y directorios
        Dim di As New DirectoryInfo(Direccion)

        ' Variable para recorrer los ficheros
        Dim f As FileInfo
        ' Checking Direccion rather than the text box means a folder must have come from the
        ' dialog.
        Dim Row As DataRow

        'Variable para contar registros
        Dim cuenta As Integer = 0

        'borrar las imagenes que pudieran exisitr en el datatable
        dtImagen.Rows.Clear()

        ' Guardamos en nuestra variable cuenta el total de filas
        ' agregadas (para no iniciar en cero)
        cuenta = dtImagen.Rows.Count() + 1

        ' The extensions are read in a fixed order, so rows hold all .jpg files first, then .bmp
        ' files, then .png files.
        Dim sonido() As FileInfo = di.GetFiles("*.jpg")

        For Each f In sonido
            Nombre = f.Name
            ' The dates are stored in String fields, so each DateTime is turned into text using
            ' the current culture, matching the String columns made in MakeTable.
            FechaCreacion = f.CreationTime
            FechaModificacion = f.LastWriteTime

            MostrarImagen(f.FullName)
            PictureBox1.Tag = SentCompra.ImageToByteArray(PictureBox1.Image)

            ' cuenta starts at 1 on the cleared table, so cuenta - 1 is the index of the row just
            ' added; for example, the first file fills row 0 and leaves cuenta at 2.
            Row = dtImagen.NewRow()
            dtImagen.Rows.Add(Row)
            dtImagen.Rows(cuenta - 1).Item("Nombre") = Nombre
            dtImagen.Rows(cuenta - 1).Item("Imagen") = PictureBox1.Tag
            dtImagen.Rows(cuenta - 1).Item("FechaCreacion") = FechaCreacion
            dtImagen.Rows(cuenta - 1).Item("FechaModificacion") = FechaModificacion
            cuenta = cuenta + 1

        Next

        sonido = di.GetFiles("*.bmp")
        For Each f In sonido
            Nombre = f.Name
            FechaCreacion = f.CreationTime
            FechaModificacion = f.LastWriteTime

            MostrarImagen(f.FullName)
            PictureBox1.Tag = SentCompra.ImageToByteArray(PictureBox1.Image)

            Row = dtImagen.NewRow()
            dtImagen.Rows.Add(Row)
            dtImagen.Rows(cuenta - 1).Item("Nombre") = Nombre
            dtImagen.Rows(cuenta - 1).Item("Imagen") = PictureBox1.Tag
            dtImagen.Rows(cuenta - 1).Item("FechaCreacion") = FechaCreacion
            dtImagen.Rows(cuenta - 1).Item("FechaModificacion") = FechaModificacion
            cuenta = cuenta + 1

        Next

        sonido = di.GetFiles("*.png")
        For Each f In sonido
            Nombre = f.Name
            FechaCreacion = f.CreationTime
            FechaModificacion = f.LastWriteTime

            MostrarImagen(f.FullName)
            PictureBox1.Tag = SentCompra.ImageToByteArray(PictureBox1.Image)

            Row = dtImagen.NewRow()
            dtImagen.Rows.Add(Row)
            dtImagen.Rows(cuenta - 1).Item("Nombre") = Nombre
            dtImagen.Rows(cuenta - 1).Item("Imagen") = PictureBox1.Tag
            dtImagen.Rows(cuenta - 1).Item("FechaCreacion") = FechaCreacion
            dtImagen.Rows(cuenta - 1).Item("FechaModificacion") = FechaModificacion
            cuenta = cuenta + 1

        Next
        ' cuenta is always one more than the number of rows added, so after five files it is 6 and
        ' the message reports 5.
        Mensaje("Se han cargado " & cuenta - 1 & " Imagenes.")

    End Sub

    Private Sub MakeTable()
        'Creando la tabla
        dtImagen = New DataTable("dtImagen")

        Dim ColumnaNombre As New DataColumn("Nombre", GetType(String))
        ' Imagen is typed as Byte(), which fits the array stored in PictureBox1.Tag for each row.
        Dim ColumnaImagen As New DataColumn("Imagen", GetType(Byte()))
        Dim ColumnaFechaCreacion As New DataColumn("FechaCreacion", GetType(String))
        Dim ColumnaFechaModificacion As New DataColumn("FechaModificacion", GetType(String))

        dtImagen.Columns.Add(ColumnaNombre)
        dtImagen.Columns.Add(ColumnaImagen)
        dtImagen.Columns.Add(ColumnaFechaCreacion)
        dtImagen.Columns.Add(ColumnaFechaModificacion)

    End Sub

    Private Sub CargarImagen_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        'Llamada al formulario para actualizar los datos del Ultimo Stock   
        If funcion.ExecuteScalar_Dig("SELECT COUNT(CODIMAGEN) 
 FROM MOVIIMAGENDET MD WITH (NOLOCK) 
 WHERE NOT EXISTS (SELECT CODIMAGEN 
                      FROM MOVIIMAGENMOVI 
                      WHERE CODIMAGEN  = MD.CODIMAGEN )") > 0 Then
            ' The query counts MOVIIMAGENDET images that have no matching row in MOVIIMAGENMOVI,
            ' and the form opens modally only when at least one such image exists.
            Dim FormCompra As New DigCompra_Ultimo
            FormCompra.ShowDialog()
        End If
    End Sub
End Class
End Namespace
