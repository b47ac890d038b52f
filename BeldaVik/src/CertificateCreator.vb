Imports System.Security.Cryptography.X509Certificates
Imports Org.BouncyCastle.Asn1.X509
Imports Org.BouncyCastle.Crypto
Imports Org.BouncyCastle.Crypto.Generators
Imports Org.BouncyCastle.Crypto.Operators
Imports Org.BouncyCastle.Math
Imports Org.BouncyCastle.Pkcs
Imports Org.BouncyCastle.Security
Imports Org.BouncyCastle.X509

''' <summary>
''' Finds a certificate by its subject in the personal store, and makes a self-signed one where
''' none is there. The certificate is made with BouncyCastle, since the framework's
''' CertificateRequest does not load under Mono.
''' </summary>
Module CertificateCreator

    ''' <summary>
    ''' The certificate for "CN=" &amp; Subject in the personal (My) store of the local machine when
    ''' MachineStore is True, else of the current user. When none is there and Create is True, a
    ''' self-signed certificate for that subject, with its private key (exportable when Exportable
    ''' is True), is added to that store and returned, so the next call finds the same one.
    ''' </summary>
    Public Function Certificate_BySubject(Create As Boolean, Subject As String, MachineStore As Boolean, Exportable As Boolean) As X509Certificate2
        Dim Store As New X509Store(StoreName.My, If(MachineStore, StoreLocation.LocalMachine, StoreLocation.CurrentUser))
        Store.Open(OpenFlags.ReadWrite)
        Try
            For Each Found As X509Certificate2 In Store.Certificates
                If Found.Subject = "CN=" & Subject Then Return Found
            Next
            If Not Create Then Return Nothing

            Dim Random As New SecureRandom()
            Dim KeyGenerator As New RsaKeyPairGenerator()
            KeyGenerator.Init(New KeyGenerationParameters(Random, 2048))
            Dim Keys As AsymmetricCipherKeyPair = KeyGenerator.GenerateKeyPair()
            Dim Name As New X509Name("CN=" & Subject)
            Dim Generator As New X509V3CertificateGenerator()
            Generator.SetSerialNumber(BigInteger.ProbablePrime(120, Random))
            Generator.SetIssuerDN(Name)
            Generator.SetSubjectDN(Name)
            Generator.SetNotBefore(Date.UtcNow.AddDays(-1))
            Generator.SetNotAfter(Date.UtcNow.AddYears(10))
            Generator.SetPublicKey(Keys.Public)
            Dim Certificate As Org.BouncyCastle.X509.X509Certificate = Generator.Generate(New Asn1SignatureFactory("SHA256WITHRSA", Keys.Private, Random))

            ' The certificate and its key travel to the framework's type as a PKCS#12 blob.
            Dim Bundle As Pkcs12Store = New Pkcs12StoreBuilder().Build()
            Bundle.SetKeyEntry(Subject, New AsymmetricKeyEntry(Keys.Private), {New X509CertificateEntry(Certificate)})
            Dim Flags As X509KeyStorageFlags = X509KeyStorageFlags.PersistKeySet Or If(MachineStore, X509KeyStorageFlags.MachineKeySet, X509KeyStorageFlags.UserKeySet)
            If Exportable Then Flags = Flags Or X509KeyStorageFlags.Exportable
            Using Blob As New System.IO.MemoryStream()
                Bundle.Save(Blob, Subject.ToCharArray(), Random)
                Certificate_BySubject = New X509Certificate2(Blob.ToArray(), Subject, Flags)
            End Using
            Store.Add(Certificate_BySubject)
        Finally
            Store.Close()
        End Try
    End Function

End Module
