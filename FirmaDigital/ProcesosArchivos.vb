' Exports Crystal Reports documents to PDF in a folder next to the running assembly, then signs
' them with a certificate kept in the SQL Server table CERTIFICADO. The constructor builds the
' folder path through Sistema.AppPath and prepares the folder. CrearPDF sets ReciboSinFirma and
' ReciboFirmado, and FirmarPDF reads them, so CrearPDF must run first on the same instance.
' FirmarPDF also needs DBconecction and codEmpresa set, because it loads the certificate bytes and
' password through GetCertFromDB and GetPassFromDB. GuardarCertificado writes that row and stores
' the password encrypted by Encrypt, which GetPassFromDB reverses with Decrypt using the same key
' and IV.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Text
Imports System.Windows.Forms

Public Class ProcesosArchivos
    ''' <summary>
    ''' Used here only to get the base folder of the calling assembly, which becomes Direccion.
    ''' </summary>
    Dim sistema As New Sistema
    ' Esta variable es una ruta donde guardaremos los recibos
    Public Direccion As String
    ''' <summary>
    ''' Subfolder name that is joined to Direccion with a backslash everywhere a path is built, for
    ''' example "&lt;app folder&gt;\RecibosFirmaDigital".
    ''' </summary>
    Public Directorio As String
    Public Ubicacion As String = "Asuncion"
    ' En el Motivo capturaremos el concepto cobrado. Ej:Mes de Enero
    Public Motivo As String
    ' Aqui tenemos los motivos por el cual firmaremos. Ej: Estoy de acuerdo
    Public NombreSello As String
    ' Esta variable sera utilizada para almacenar el Recibo Sin Firma 
    Private ReciboSinFirma As String
    ''' <summary>
    ''' Output path for the signed PDF, derived from ReciboSinFirma by CrearPDF; the Todas branch of
    ''' FirmarPDF writes to it.
    ''' </summary>
    Private ReciboFirmado As String

    Public CertContraseña As String
    Public CertAlias As String
    Public CertName As String
    ''' <summary>
    ''' Passed to both database lookups in FirmarPDF; GetCertFromDB does not open it, so it must
    ''' already be open, and GetPassFromDB closes it in its Finally block.
    ''' </summary>
    Public DBconecction As SqlConnection
    ''' <summary>
    ''' Held as a string but passed to Integer parameters, so it must hold a numeric value or the
    ''' conversion throws inside FirmarPDF's Try.
    ''' </summary>
    Public codEmpresa As String
    ''' <summary>
    ''' Because the constructor calls CrearDirectorio, creating an instance removes the PDFs that an
    ''' earlier instance left in the folder.
    ''' </summary>
    Public Sub New()
        Try
            ' Obtenemos la ruta y le indicamos el directorio donde se guardaran los PDF
            Direccion = sistema.AppPath()
            Directorio = "RecibosFirmaDigital"

            ' Creamos un Subrutina que creara el directorio que queremos
            ' Este directorio se creara automaticamente en el mismo lugar donde se encuentra la ejecucion del programa
            CrearDirectorio()
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' On the first run this creates the folder and tells the user. On later runs it deletes the
    ''' .pdf files already there, so every receipt export starts from an empty folder.
    ''' </summary>
    Public Sub CrearDirectorio()
        Try
            ' Verificar si el directorio no existe
            If Not Directory.Exists(Direccion & "\" & Directorio) Then
                ' Crear el directorio
                Directory.CreateDirectory(Direccion & "\" & Directorio)
                ' Shown only when the folder did not exist and had to be created.
                MsgBox("Directorio creado exitosamente. Favor verifique si el certificado ha sido agregado al programa")
            Else
                ' se el directorio ya existe, lo vaciamos
                Dim di As New DirectoryInfo(Direccion & "\" & Directorio)
                ' The extension match uses VB's default binary comparison, so a file ending in
                ' ".PDF" is kept. A failed delete, for example a file still open in a viewer, is
                ' swallowed so the loop goes on to the remaining files.
                For Each archivo As FileInfo In di.GetFiles.Where(Function(f) f.Extension = ".pdf")
                    Try
                        ' Intenta borrar el archivo
                        archivo.Delete()
                    Catch ex As System.Exception
                    End Try
                Next
                Console.WriteLine("El directorio ya existe.")
            End If
        Catch ex As System.Exception
            ' Manejar errores aquí
            Console.WriteLine("Error al crear el directorio: " & ex.Message)
            ' The error goes to the console and to a message box and is not rethrown, so the
            ' constructor continues even when the folder could not be prepared.
            MsgBox("Error al crear el directorio: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' recibo is the file name including its extension; the exported file goes into the receipts
    ''' folder and its path is kept for FirmarPDF.
    ''' </summary>
    Public Sub CrearPDF(ByVal reporte As CrystalDecisions.CrystalReports.Engine.ReportDocument, recibo As String)
        Try
            ' Utilizamos Path.Combine para construir la ruta del archivo de manera segura
            Me.ReciboSinFirma = Path.Combine(Direccion & "\" & Directorio, recibo)

            ' Utilizamos el documento de Crystal Reports
            reporte.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, ReciboSinFirma)

            ' Drops the last four characters, expected to be ".pdf", and appends "_Firmado.pdf",
            ' so "Recibo01.pdf" becomes "Recibo01_Firmado.pdf" in the same folder.
            ReciboFirmado = ReciboSinFirma.Substring(0, ReciboSinFirma.Length - 4) & "_Firmado.pdf"
            ' ReciboSinFirma is set before the export. If the export fails, both paths are cleared
            ' so a later signing does not use a missing or stale file.
            Console.WriteLine("Informe exportado exitosamente en: " & ReciboSinFirma)
        Catch ex As System.Exception
            ' Manejar errores aquí
            Console.WriteLine("Error al exportar el informe: " & ex.Message)
            Me.ReciboSinFirma = Nothing
            Me.ReciboFirmado = Nothing
            MsgBox("Error al exportar el informe: " & ex.Message)
        End Try
    End Sub


    Public Sub CrearPdfFirmado(ByVal reporte As CrystalDecisions.CrystalReports.Engine.ReportDocument, DireccionEntrega As String)

    End Sub


    ''' <summary>
    ''' Selects which pages FirmarPDF signs.
    ''' </summary>
    Public Enum FirmarPagina
        Primera
        Todas
        Ultima
    End Enum
    ''' <summary>
    ''' Builds a CPDFFirmar from the certificate stream and the decrypted password, then branches on
    ''' the page option. Todas reads ReciboSinFirma and writes ReciboFirmado. Any exception is shown
    ''' in a message box and not rethrown.
    ''' </summary>
    Public Sub FirmarPDF(ByVal mfpTmp As FirmarPagina)
        Try
            Dim pdfFirmar As CPDFFirmar
            Dim password As String
            Dim cert As Stream
            ' GetCertFromDB returns Nothing after a failed lookup, and the MemoryStream
            ' constructor then throws, which lands in the Catch below.
            cert = New MemoryStream(GetCertFromDB(DBconecction, codEmpresa))
            ' The certificate is read before the password because GetPassFromDB closes the shared
            ' connection in its Finally block; reversing the two calls would leave the certificate
            ' query on a closed connection.
            password = GetPassFromDB(DBconecction, codEmpresa)
            pdfFirmar = New CPDFFirmar(cert, password)
            Select Case mfpTmp
                Case FirmarPagina.Primera
                    ' FIRMAR PRIMERA PAGINA
                Case FirmarPagina.Todas
                    ' FIRMAR TODAS LAS PAGINAS
                    pdfFirmar.Todo(ReciboSinFirma, ReciboFirmado)
                Case FirmarPagina.Ultima
                    ' FIRMAR SOLO ULTIMA PAGINA
            End Select
        Catch ex As System.Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Flow: the user picks a .p12 file, enters its password in InputBoxMT and confirms the save;
    ''' the row for codEmpresa is then updated inside a named transaction. The statement is an
    ''' UPDATE, so when no row exists for codEmpresa nothing changes and the commit still reports
    ''' success. The connection must be open, because BeginTransaction requires it.
    ''' </summary>
    Public Shared Sub GuardarCertificado(cnn As SqlConnection, Optional ByVal codEmpresa As Integer = 1, Optional ByVal codUsuario As Integer = 1)
        Dim tran As SqlTransaction
        Dim dialogo As New OpenFileDialog()
        dialogo.Filter = "Archivos P12 (*.p12)|*.p12|Todos los archivos (*.*)|*.*"
        dialogo.RestoreDirectory = True

        If dialogo.ShowDialog() = DialogResult.OK Then
            Dim pass As New InputBoxMT("Por favor, ingrese la contraseña:", "Ingresar Contraseña", True)
            If pass.ShowDialog() = DialogResult.OK Then
                ' A Nothing input compares equal to "" in VB, so the non-short-circuit And does
                ' not throw, and an empty password ends the method silently.
                If pass.UserInput IsNot Nothing And pass.UserInput <> "" Then
                    Dim binario() As Byte = File.ReadAllBytes(dialogo.FileName)
                    If MessageBox.Show("Desea guardar el Certificado en la base?", "IMPORTANTE", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                        ' The password is kept as Base64 AES ciphertext from Encrypt so that
                        ' GetPassFromDB can recover the plain text with Decrypt.
                        Dim HashedFeminid As String = Encrypt(pass.UserInput)
                        Using cmd As SqlCommand = cnn.CreateCommand
                            Try
                                tran = cnn.BeginTransaction(Data.IsolationLevel.ReadCommitted, "GuardarCertificado")
                                cmd.Connection = cnn
                                cmd.Transaction = tran
                                ' @CODEMPRESA serves both the SET and the WHERE clause, so the key
                                ' column is rewritten with the value it already has.
                                Dim Sql As String = " UPDATE CERTIFICADO SET CODCERTIFICADO = @CODCERTIFICADO, CODEMPRESA = @CODEMPRESA, CODUSUARIO = @CODUSUARIO, 
CERTIFICADO = @CERTIFICADO, PASSWORD = @PASSWORD, FECGRA = GETDATE() WHERE CODEMPRESA = @CODEMPRESA"
                                cmd.Parameters.AddWithValue("@CODCERTIFICADO", 1)
                                cmd.Parameters.AddWithValue("@CODUSUARIO", codUsuario)
                                cmd.Parameters.AddWithValue("@CODEMPRESA", codEmpresa)
                                cmd.Parameters.AddWithValue("@CERTIFICADO", binario)
                                cmd.Parameters.AddWithValue("@PASSWORD", HashedFeminid)
                                cmd.CommandText = Sql
                                cmd.ExecuteNonQuery()
                                cmd.CommandText = Sql
                                cmd.ExecuteNonQuery()
                                tran.Commit()
                                MsgBox("Se ha guardado")
                            Catch ex As Exception
                                MsgBox(ex.Message)
                                Try
                                    ' Rolls back by the same transaction name given to
                                    ' BeginTransaction; a rollback failure is reported only while
                                    ' the transaction still has a connection.
                                    If tran IsNot Nothing Then tran.Rollback("GuardarCertificado")
                                Catch ex2 As System.Data.SqlClient.SqlException
                                    If tran.Connection IsNot Nothing Then
                                        MsgBox("Error" & vbCrLf & ex2.Message)
                                    End If
                                End Try
                                MsgBox("Error" & vbCrLf & ex.Message)
                            Finally
                                ' Closes the connection after success or failure, so a caller must
                                ' reopen it before its next database call.
                                cnn.Close()
                            End Try
                        End Using
                    End If
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' The text is written as UTF-8 through a CryptoStream using the library's default AES
    ''' settings, CBC with PKCS7 padding, and the ciphertext is returned in Base64. A 5-character
    ''' ASCII password gives 5 bytes, padded to one 16-byte block, which becomes 24 Base64
    ''' characters.
    ''' </summary>
    Public Shared Function Encrypt(ByVal plainText As String) As String
        Dim encryptedText As String = Nothing
        ' Define la clave y el IV (Initialization Vector)
        Dim key As Byte() = Encoding.UTF8.GetBytes("CLAVE_AES_256_PLACEHOLDER_32BYTE") ' 256-bit key
        Dim iv As Byte() = Encoding.UTF8.GetBytes("IV_PLACEHOLDER16") ' 16-byte IV

        Using aes As New AesCryptoServiceProvider()
            aes.Key = key
            aes.IV = iv

            ' Crea el encryptor usando la clave y el IV
            Dim encryptor As ICryptoTransform = aes.CreateEncryptor(aes.Key, aes.IV)

            ' Crea un MemoryStream y un CryptoStream
            Using ms As New MemoryStream()
                ' Disposing the StreamWriter and then the CryptoStream flushes the final padded
                ' block into ms; ms.ToArray still works after ms is closed, so the ciphertext is
                ' read only after both have closed.
                Using cs As New CryptoStream(ms, encryptor, CryptoStreamMode.Write)
                    Using sw As New StreamWriter(cs)
                        sw.Write(plainText)
                    End Using
                End Using

                ' Obtén el texto cifrado
                encryptedText = Convert.ToBase64String(ms.ToArray())
            End Using
        End Using

        Return encryptedText
    End Function

    ' Función para descifrar
    Public Shared Function Decrypt(ByVal encryptedText As String) As String
        ' Must use exactly the key and IV of Encrypt. Input that is not Base64 throws
        ' FormatException, and ciphertext made with other key material usually fails on padding
        ' with a CryptographicException.
        Dim decryptedText As String = Nothing
        ' Define la clave y el IV (deben ser los mismos que se usaron para cifrar)
        Dim key As Byte() = Encoding.UTF8.GetBytes("CLAVE_AES_256_PLACEHOLDER_32BYTE") ' 256-bit key
        Dim iv As Byte() = Encoding.UTF8.GetBytes("IV_PLACEHOLDER16") ' 16-byte IV

        Using aes As New AesCryptoServiceProvider()
            aes.Key = key
            aes.IV = iv

            ' Crea el decryptor usando la clave y el IV
            Dim decryptor As ICryptoTransform = aes.CreateDecryptor(aes.Key, aes.IV)

            ' Crea un MemoryStream y un CryptoStream
            Dim encryptedBytes As Byte() = Convert.FromBase64String(encryptedText)
            ' The reader pulls decrypted bytes through the CryptoStream and decodes them as UTF-8,
            ' the same encoding StreamWriter used in Encrypt.
            Using ms As New MemoryStream(encryptedBytes)
                Using cs As New CryptoStream(ms, decryptor, CryptoStreamMode.Read)
                    Using sr As New StreamReader(cs)
                        decryptedText = sr.ReadToEnd()
                    End Using
                End Using
            End Using
        End Using

        Return decryptedText
    End Function


    ''' <summary>
    ''' Reads the PASSWORD column of the first row for the company and decrypts it. The result of
    ''' rd.Read() is not checked, so a missing row makes the column access throw; that is shown in a
    ''' message box and the function returns Nothing.
    ''' </summary>
    Public Shared Function GetPassFromDB(cnn As SqlConnection, Optional ByVal codEmpresa As Integer = 1) As String
        Using cmd As SqlCommand = cnn.CreateCommand
            Dim tran As SqlTransaction
            Dim rd As SqlDataReader
            Try
                cmd.Connection = cnn
                Dim Sql As String = " SELECT [PASSWORD] FROM CERTIFICADO WHERE CODEMPRESA = @CODEMPRESA"
                cmd.Parameters.AddWithValue("@CODEMPRESA", codEmpresa)
                cmd.CommandText = Sql
                rd = cmd.ExecuteReader
                rd.Read()
                Dim pass As String = Decrypt(rd("PASSWORD"))
                Return pass
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                cnn.Close()
                If rd IsNot Nothing Then rd.Close()
            End Try
        End Using
    End Function
    ''' <summary>
    ''' Same query pattern as GetPassFromDB but returns the raw CERTIFICADO bytes and leaves the
    ''' connection open, so another query can follow. On failure it shows the message and returns
    ''' Nothing.
    ''' </summary>
    Public Shared Function GetCertFromDB(cnn As SqlConnection, Optional ByVal codEmpresa As Integer = 1) As Byte()
        Using cmd As SqlCommand = cnn.CreateCommand
            Dim tran As SqlTransaction
            Dim rd As SqlDataReader
            Try
                cmd.Connection = cnn
                Dim Sql As String = " SELECT CERTIFICADO FROM CERTIFICADO WHERE CODEMPRESA = @CODEMPRESA"
                cmd.Parameters.AddWithValue("@CODEMPRESA", codEmpresa)
                cmd.CommandText = Sql
                rd = cmd.ExecuteReader
                rd.Read()
                ' The column must hold binary data, because the Object returned by the reader is
                ' converted to Byte().
                Dim Cert As Byte() = rd("CERTIFICADO")

                Return Cert
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                If rd IsNot Nothing Then rd.Close()
            End Try
        End Using
    End Function
    Public Sub CrearTabla(cnn As SqlConnection)
        Using cmd As SqlCommand = cnn.CreateCommand
            Dim tran As SqlTransaction
            Try
                tran = cnn.BeginTransaction(Data.IsolationLevel.ReadCommitted, "GuardarCertificado")
                cmd.Connection = cnn
                cmd.Transaction = tran
                Dim Sql As String = "  "
                cmd.CommandText = Sql
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox(ex.Message)
                Try
                    If tran IsNot Nothing Then tran.Rollback("GuardarCertificado")
                Catch ex2 As System.Data.SqlClient.SqlException
                    If tran.Connection IsNot Nothing Then
                        MsgBox("Error" & vbCrLf & ex2.Message)
                    End If
                End Try
                MsgBox("Error" & vbCrLf & ex.Message)
            Finally
                cnn.Close()
            End Try
        End Using
    End Sub

End Class
