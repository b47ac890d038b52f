Imports System.Math
Imports System.ServiceProcess
Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.ComponentModel
Imports System.Threading

Imports BeldaVik.PlainHelper
Imports BeldaVik.CertificateCreator

Imports MetroFramework
Imports MetroFramework.Animation
Imports MetroFramework.Components


Partial Public Class Form1
    Inherits MetroFramework.Forms.MetroForm

    Private Sub SMTPCert_TextChanged(sender As Object, e As EventArgs) Handles SMTPCert.TextChanged
        On Error Resume Next

        ' Every condition below must be false before a typed certificate hash is stored, and blank
        ' text is never written.
        If Trim(Me.Text) = "" Then
            _FormStarting = True
        End If

        If _RelayHostLock = False And _LoadSettingsLock = False And _FormStarting = False Then
            _RelayHostLock = True
            If Trim(SMTPCert.Text) <> "" Then
                RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\SSLCertificate", True, False) = Trim(SMTPCert.Text)
            End If
            _RelayHostLock = False
        End If

        Err.Clear()
    End Sub
    Private ReadOnly Property GetCertificate_UI As X509Certificate2
        Get
            ' If the user cancels or selects nothing, indexing the empty result raises an error
            ' that Resume Next skips, so Found_cert stays Nothing and the caller keeps its value;
            ' the localhost fallback below runs only when the store held no certificate to pick.
            On Error Resume Next

            Dim store As X509Store = Nothing
            Dim Found_cert As X509Certificate2 = Nothing

            ' The form is moved behind so the modal certificate picker is not hidden, and brought
            ' back to the front at the end.
            Me.SendToBack()

            ' Elevated processes list the machine's personal store; others list only the current
            ' user's personal store.
            If IsElevated = True Then
                store = New X509Store(StoreName.My, StoreLocation.LocalMachine)
            Else
                store = New X509Store(StoreName.My, StoreLocation.CurrentUser)
            End If

            store.Open(OpenFlags.ReadOnly)
            Found_cert = X509Certificate2UI.SelectFromCollection(store.Certificates, "Select SSL Certificate", "Select a certificate from the following list to be used as SSL certificate", X509SelectionFlag.SingleSelection)(0)

            If Found_cert Is Nothing And store.Certificates.Count = 0 Then
                ' Fallback asks CertificateCreator for a certificate with the subject localhost.
                Found_cert = CertificateCreator.Certificate_BySubject(True, "localhost", IsElevated, True)
            End If

            GetCertificate_UI = Found_cert
            store.Close()
            store = Nothing
            Me.BringToFront()
        End Get
    End Property
    Private ReadOnly Property GetCertificateHash_UI As String
        Get
            On Error Resume Next
            ' Each read opens the picker again, so a caller should read this once and keep the
            ' value.
            GetCertificateHash_UI = GetCertificate_UI.Thumbprint
        End Get
    End Property
    Private ReadOnly Property GetCertificateSerial_UI As String
        Get
            On Error Resume Next
            GetCertificateSerial_UI = GetCertificate_UI.SerialNumber
        End Get
    End Property

    Private Sub ChooseSMTPCert_Click(sender As Object, e As EventArgs) Handles ChooseSMTPCert.Click
        On Error Resume Next

        Dim CertHash As String = GetCertificateHash_UI
        ' The lock keeps SMTPCert_TextChanged from writing when the text is set below, because
        ' this handler writes the value itself.
        _RelayHostLock = True
        ' The tile is disabled while the registry write runs, and re-enabled even on error because
        ' of Resume Next.
        ChooseSMTPCert.Enabled = False
        If Trim(CertHash) <> "" Then
            SMTPCert.Text = CertHash
            If Trim(SMTPCert.Text) <> "" Then
                RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\SSLCertificate", True, False) = Trim(SMTPCert.Text)
            End If
        End If
        ChooseSMTPCert.Enabled = True
        _RelayHostLock = False

        Err.Clear()
    End Sub

    Private Sub ChooseWebCert_Click(sender As Object, e As EventArgs) Handles ChooseWebCert.Click
        On Error Resume Next

        Dim CertHash As String = GetCertificateHash_UI
        ' Same flow as ChooseSMTPCert_Click, but the hash goes to the web server's registry value.
        _RelayHostLock = True
        ChooseWebCert.Enabled = False
        If Trim(CertHash) <> "" Then
            SSLCertificate.Text = CertHash
            If Trim(SSLCertificate.Text) <> "" Then
                RegistryRW_STR("HKLM\SOFTWARE\Selravio\WebServer\SSLCertificate", True, False) = Trim(SSLCertificate.Text)
            End If
        End If
        ChooseWebCert.Enabled = True
        _RelayHostLock = False

        Err.Clear()
    End Sub



    Private Sub lictext_TextChanged(sender As Object, e As EventArgs) Handles lictext.TextChanged
        On Error Resume Next

        ' Clearing the box in SaveLicenseKey fires this handler again with empty text, and the
        ' blank check stops that second call from saving.
        lictext.Enabled = False
        If Trim(lictext.Text) <> "" Then
            SaveLicenseKey(Trim(lictext.Text))
        End If
        lictext.Enabled = True

        Err.Clear()
    End Sub
    '
    ' Save a Single or Multiple keys
    Private Function SaveLicenseKey(ByVal LiceKey As String) As Integer
        On Error Resume Next

        ' Start
        Dim i As Integer = 0
        ' Only the length of this template is used: 6 groups of 9 characters plus 5 dashes make
        ' 59. A trimmed input of exactly 59 characters is saved as one key, and any other length
        ' goes to SaveLicense.
        Dim ALocLicKey_Base As String = "XXXXXXXXX-XXXXXXXXX-XXXXXXXXX-XXXXXXXXX-XXXXXXXXX-XXXXXXXXX"
        Dim ALocLicKey_Size As Integer = ALocLicKey_Base.Length

        lictext.Enabled = False
        If Trim(LiceKey) <> "" Then
            If Len(Trim(LiceKey)) = ALocLicKey_Size Then
                LicenseKey = Replace(Trim(LiceKey), " ", "")
                PlainHelper.Save_Key(LiceKey)
            Else
                SaveLicense(LiceKey)
                i = Licenses
                ' The box is cleared only when the rebuilt count is above zero, so unaccepted text
                ' stays visible for editing.
                If i > 0 Then
                    lictext.Text = ""
                End If
            End If
        End If
        lictext.Enabled = True

        Err.Clear()
    End Function

    Private ReadOnly Property Licenses As Integer
        Get
            On Error Resume Next


            ' Reentry guard: a nested read returns the cache as it stands instead of querying
            ' again.
            If LicenseLock = True Then
                Licenses = LicenseCache
            Else
                LicenseLock = True

                ' A positive cache is reused, so the count is only recomputed after a caller sets
                ' LicenseCache to 0.
                If LicenseCache > 0 Then
                    Licenses = LicenseCache
                    LicenseLabel.Left = liclabel.Left
                    LicenseLabel.Text = "Current Licenses: " & LicenseCache
                Else

                    LicenseCache = 0
                    Err.Clear()
                    ' Counts licensed users from the stored license CSV for the Mail product; an
                    ' error or a zero result falls back to LicensedHighestCount.
                    LicenseCache = LK.LicensedUser(LK.RegistryLicenseCSV(LicKey.Products.Mail), LicKey.Products.Mail)
                    If Err.Number <> 0 Then LicenseCache = 0
                    If LicenseCache = 0 Then
                        LicenseCache = LicensedHighestCount
                    End If
                End If
                Licenses = LicenseCache
                LicenseLabel.Left = liclabel.Left
                LicenseLabel.Text = "Current Licenses: " & LicenseCache

                LicenseLock = False
            End If

            Err.Clear()
        End Get
    End Property

    Private Function SaveLicense(ByVal LicenseKey As String) As Integer
        On Error Resume Next

        ' Start
        Dim Return_Int As Integer = 0

        If Trim(LicenseKey) <> "" Then
            LK.RegistryLicenseCSV(LicKey.Products.Mail) = LicenseKey
        End If

        ' Done, zero cache
        LicenseCache = 0
        LicenseCache = Licenses
        Return_Int = LicenseCache

        Err.Clear()
        Return Return_Int
    End Function

    Private Sub otherSSL_Click(sender As Object, e As EventArgs) Handles otherSSL.Click
        On Error Resume Next

        ' Get additional information
        Me.TopMost = False
        ' Resume Next skips the error when no PortForm exists yet, so a new dialog is always
        ' built.
        Portform.Dispose()
        Portform = Nothing
        Portform = New PortForm()
        ' This form drops TopMost while the modal port dialog is open so the dialog stays above
        ' it, and TopMost is restored once the dialog closes.
        Portform.TopMost = True
        Portform.ShowDialog()
        Me.TopMost = True

        Err.Clear()
    End Sub

    Private Sub LicenseTimer_Tick(sender As Object, e As EventArgs) Handles LicenseTimer.Tick
        On Error Resume Next

        LicenseTimer.Enabled = False

        ' Reading Licenses fills the cache and the label text, and DoEvents lets the label repaint
        ' at once.
        LicenseCache = Licenses
        System.Windows.Forms.Application.DoEvents()

        On Error Resume Next
    End Sub
End Class
