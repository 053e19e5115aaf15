Imports System.IO
Imports Org.BouncyCastle.Asn1.X509
Imports Org.BouncyCastle.Crypto
Imports Org.BouncyCastle.Crypto.Generators
Imports Org.BouncyCastle.Crypto.Operators
Imports Org.BouncyCastle.Math
Imports Org.BouncyCastle.Pkcs
Imports Org.BouncyCastle.Security
Imports Org.BouncyCastle.X509
Imports Xunit

''' <summary>
''' FirmaDigital's signing with a company certificate (PKCS#12): the certificate is made here, a
''' throwaway one, and written to a temporary file for the test's run.
''' </summary>
Public Class FirmaDigitalTests

    Private Shared Function Certificado(ByVal archivo As String, ByVal clave As String, ByVal alias_ As String) As String
        Dim generador As New RsaKeyPairGenerator()
        generador.Init(New KeyGenerationParameters(New SecureRandom(), 2048))
        Dim llaves As AsymmetricCipherKeyPair = generador.GenerateKeyPair()
        Dim nombre As New X509Name("CN=EMPRESA DE PRUEBA, SERIALNUMBER=RUC80000519-8")
        Dim cert As New X509V3CertificateGenerator()
        cert.SetSerialNumber(BigInteger.One)
        cert.SetIssuerDN(nombre)
        cert.SetSubjectDN(nombre)
        cert.SetNotBefore(DateTime.UtcNow.AddDays(-1))
        cert.SetNotAfter(DateTime.UtcNow.AddDays(1))
        cert.SetPublicKey(llaves.Public)
        Dim x509 = cert.Generate(New Asn1SignatureFactory("SHA256WithRSA", llaves.Private))
        Dim store As Pkcs12Store = (New Pkcs12StoreBuilder()).Build()
        store.SetKeyEntry(alias_, New AsymmetricKeyEntry(llaves.Private), {New X509CertificateEntry(x509)})
        Using f As New FileStream(archivo, FileMode.Create)
            store.Save(f, clave.ToCharArray, New SecureRandom())
        End Using
        Return archivo
    End Function

    <Fact>
    Public Sub LaFirma_ValidaElTextoFirmadoYRechazaOtro()
        Dim archivo = Certificado(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".p12"), "clave", "empresa")
        Try
            Dim firma As New FirmaDigital.ProcesosFirmaTxt(archivo, "clave", "empresa")
            Dim xml As String = "<rDE><DE Id=""01800005198001002000012322024031510000000010""><dTotGralOpe>115000</dTotGralOpe></DE></rDE>"
            Dim firmado As String = firma.Firmar(xml)
            Assert.True(firma.FirmaValidar(xml, firmado))
            Assert.False(firma.FirmaValidar(xml.Replace("115000", "115001"), firmado))
            Assert.Contains("Alias -->> [empresa], ¿Llave privada? -->> [Si]", firma.MostrarCertificados())
        Finally
            File.Delete(archivo)
        End Try
    End Sub

End Class
