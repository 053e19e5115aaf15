' Performs RSA operations on text with a PKCS#12 certificate file through BouncyCastle: RSA-OAEP
' with SHA-256 for Encriptar and Desencriptar, SHA256withRSA signatures for Firmar and
' FirmaValidar, with every binary result in Base64. The constructor only stores the file path,
' password and alias. Each public method reloads the store from disk, so a changed or missing file
' surfaces as an exception on the next call. Encriptar and Firmar use the private key under the
' alias, and Desencriptar and FirmaValidar use that certificate's public key. MostrarCertificados
' lists the aliases so the right one can be chosen.
Imports System.IO
Imports Org.BouncyCastle.Crypto.Encodings
Imports Org.BouncyCastle.Pkcs
Imports Org.BouncyCastle.X509
Public Class ProcesosFirmaTxt
    ''' <summary>
    ''' Set once in the constructor; every method opens this file path with this password and looks
    ''' up this alias.
    ''' </summary>
    Private ReadOnly _CertArchivo As String
    Private ReadOnly _CertContrasenia As String
    Private ReadOnly _CertAlias As String

    ' Constructor
    Public Sub New(CertArchivo As String, CertContrasenia As String, CertAlias As String)
        Try
            _CertArchivo = CertArchivo
            _CertContrasenia = CertContrasenia
            _CertAlias = CertAlias
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    'Metodo para encriptar/codificar
    Public Function Encriptar(cadenaAEncriptar As String) As String
        Dim store As New Pkcs12Store
        Try
            Using stream As Stream = New FileStream(_CertArchivo, FileMode.Open, FileAccess.Read)
                store.Load(stream, _CertContrasenia.ToCharArray)
            End Using

            Dim msg As Byte() = System.Text.Encoding.UTF8.GetBytes(cadenaAEncriptar)
            ' GetKey returns null when the alias has no key entry, so a wrong alias ends in a
            ' NullReferenceException that is rethrown.
            Dim asimetricaLlavePrivada As Org.BouncyCastle.Crypto.AsymmetricKeyParameter = store.GetKey(_CertAlias).Key
            ' Rebuilt from modulus and exponent only; for a private CRT key, Exponent is the
            ' private exponent, so the engine works with plain modular exponentiation instead of
            ' the CRT parts.
            Dim rsaParams As New Org.BouncyCastle.Crypto.Parameters.RsaKeyParameters(asimetricaLlavePrivada.IsPrivate, DirectCast(asimetricaLlavePrivada, Org.BouncyCastle.Crypto.Parameters.RsaKeyParameters).Modulus, DirectCast(asimetricaLlavePrivada, Org.BouncyCastle.Crypto.Parameters.RsaKeyParameters).Exponent)

            ' Usar OAEP y SHA-256 para la encriptación
            Dim rsaEngineWithOAEP = New Org.BouncyCastle.Crypto.Encodings.OaepEncoding(New Org.BouncyCastle.Crypto.Engines.RsaEngine(), New Org.BouncyCastle.Crypto.Digests.Sha256Digest(), New Org.BouncyCastle.Crypto.Digests.Sha256Digest(), Nothing)
            rsaEngineWithOAEP.Init(True, rsaParams)

            ' ProcessBlock handles one RSA block, so the UTF-8 input may be at most the modulus
            ' length minus 66 bytes; with a 2048-bit key that is 256 - 2*32 - 2 = 190 bytes, and
            ' longer text throws.
            Dim encriptado As Byte() = rsaEngineWithOAEP.ProcessBlock(msg, 0, msg.Length)
            Dim encriptedBase64 As String = System.Convert.ToBase64String(encriptado)
            Return encriptedBase64
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

    'Metodo para Desencriptar/Decodificar
    Public Function Desencriptar(cadenaEncriptada As String) As String
        Dim store As New Pkcs12Store
        Try
            Using stream As Stream = New FileStream(_CertArchivo, FileMode.Open, FileAccess.Read)
                store.Load(stream, _CertContrasenia.ToCharArray)
            End Using

            Dim msg As Byte() = System.Convert.FromBase64String(cadenaEncriptada)
            ' The public key comes from the certificate stored under the alias, so this reverses
            ' what Encriptar produced with the matching private key.
            Dim asimetricaLlavePublica = store.GetCertificate(_CertAlias).Certificate.GetPublicKey()
            Dim rsaParams As New Org.BouncyCastle.Crypto.Parameters.RsaKeyParameters(asimetricaLlavePublica.IsPrivate, DirectCast(asimetricaLlavePublica, Org.BouncyCastle.Crypto.Parameters.RsaKeyParameters).Modulus, DirectCast(asimetricaLlavePublica, Org.BouncyCastle.Crypto.Parameters.RsaKeyParameters).Exponent)

            ' Usar OAEP y SHA-256 para la descriptación
            Dim rsaEngineWithOAEP = New Org.BouncyCastle.Crypto.Encodings.OaepEncoding(New Org.BouncyCastle.Crypto.Engines.RsaEngine(),
                                      New Org.BouncyCastle.Crypto.Digests.Sha256Digest(),
                                      New Org.BouncyCastle.Crypto.Digests.Sha256Digest(), Nothing)

            rsaEngineWithOAEP.Init(False, rsaParams)

            Dim encriptado As Byte() = rsaEngineWithOAEP.ProcessBlock(msg, 0, msg.Length)
            ' The recovered bytes are decoded as UTF-8, the encoding Encriptar used before
            ' encrypting.
            Dim desencriptado As String = System.Text.Encoding.UTF8.GetString(encriptado)
            Return desencriptado
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

    'Metodo para Firmar
    Public Function Firmar(cadenaAFirmar As String) As String
        Dim store As New Pkcs12Store
        Try
            Using stream As Stream = New FileStream(_CertArchivo, FileMode.Open, FileAccess.Read)
                store.Load(stream, _CertContrasenia.ToCharArray)
            End Using

            Dim msg As Byte() = System.Text.Encoding.UTF8.GetBytes(cadenaAFirmar)
            Dim asimetricaLlavePrivada As Org.BouncyCastle.Crypto.AsymmetricKeyParameter = store.GetKey(_CertAlias).Key
            ' The cast to RsaPrivateCrtKeyParameters means a key of any other type makes this line
            ' throw InvalidCastException.
            Dim rsaParams As New Org.BouncyCastle.Crypto.Parameters.RsaKeyParameters(asimetricaLlavePrivada.IsPrivate, DirectCast(asimetricaLlavePrivada, Org.BouncyCastle.Crypto.Parameters.RsaPrivateCrtKeyParameters).Modulus, DirectCast(asimetricaLlavePrivada, Org.BouncyCastle.Crypto.Parameters.RsaPrivateCrtKeyParameters).Exponent)

            ' Usar SHA-256 para la firma
            Dim sha256rsa As Org.BouncyCastle.Crypto.ISigner = Org.BouncyCastle.Security.SignerUtilities.GetSigner("SHA256withRSA")

            sha256rsa.Init(True, rsaParams)

            sha256rsa.BlockUpdate(msg, 0, msg.Length)
            Dim signedData As Byte() = sha256rsa.GenerateSignature()
            Dim firmaBase64 As String = System.Convert.ToBase64String(signedData)
            Return firmaBase64
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

    'Metodo para Verificar Firma
    Public Function FirmaValidar(cadenaAFirmar As String, cadenaFirmada As String) As Boolean
        Dim store As New Pkcs12Store
        Try
            Using stream As Stream = New FileStream(_CertArchivo, FileMode.Open, FileAccess.Read)
                store.Load(stream, _CertContrasenia.ToCharArray)
            End Using

            ' Verification uses the certificate's public key, so it accepts signatures made by
            ' Firmar with the same alias.
            Dim asimetricaLlavePublica = store.GetCertificate(_CertAlias).Certificate.GetPublicKey()
            Dim rsaParams As New Org.BouncyCastle.Crypto.Parameters.RsaKeyParameters(asimetricaLlavePublica.IsPrivate, DirectCast(asimetricaLlavePublica, Org.BouncyCastle.Crypto.Parameters.RsaKeyParameters).Modulus, DirectCast(asimetricaLlavePublica, Org.BouncyCastle.Crypto.Parameters.RsaKeyParameters).Exponent)
            Dim sha256rsa As Org.BouncyCastle.Crypto.ISigner = Org.BouncyCastle.Security.SignerUtilities.GetSigner("SHA256withRSA")

            sha256rsa.Init(False, rsaParams)
            ' A malformed Base64 signature throws FormatException before any check takes place.
            Dim bytSignature As Byte() = System.Convert.FromBase64String(cadenaFirmada)
            Dim msg As Byte() = System.Text.Encoding.UTF8.GetBytes(cadenaAFirmar)

            sha256rsa.BlockUpdate(msg, 0, msg.Length)
            ' A mismatch returns False; exceptions come only from a bad file, password, alias or
            ' input format.
            Dim isValid As Boolean = sha256rsa.VerifySignature(bytSignature)
            Return isValid
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function


    ''' <summary>
    ''' Retorna el alias de los certificados, e indica si es una llave privada
    ''' Si hay varios certificados, separa con un salto de linea como separador
    ''' </summary>
    ''' <returns></returns>
    Public Function MostrarCertificados() As String
        Dim store As New Pkcs12Store
        Dim certAliasStr As String
        Dim strRet As String = ""
        Dim tieneLlavePrivada As String
        Try
            Using stream As Stream = New FileStream(_CertArchivo, FileMode.Open, FileAccess.Read)
                store.Load(stream, _CertContrasenia.ToCharArray)
            End Using
            ' Each alias is reported; for key entries, the key's IsPrivate flag decides "Si" or
            ' "No", and certificate-only entries always report "No".
            For Each certAliasStr In store.Aliases
                If store.IsKeyEntry(certAliasStr) Then
                    tieneLlavePrivada = IIf(store.GetKey(certAliasStr).Key.IsPrivate, "Si", "No")
                Else
                    tieneLlavePrivada = "No"
                End If
                ' Every entry ends with two line breaks, so an empty store returns an empty
                ' string.
                strRet &= "Alias -->> [" & certAliasStr & "], ¿Llave privada? -->> [" & tieneLlavePrivada & "]" & vbCrLf & vbCrLf
            Next
            Return strRet
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

End Class
