Imports MetroFramework
Imports System.Security.Cryptography.X509Certificates
''' <summary>
''' Settings form for the SSL gateway entries. Each entry is a registry subkey under the SSLProxy
''' key, named by the text in SSLName. FillComboBox lists the subkeys. Choosing one loads its values
''' into the fields, Add/Change writes them back, and Remove deletes the subkey. Every handler uses
''' On Error Resume Next, so a failing step is skipped and the rest of the handler still runs.
''' </summary>
Public Class PortForm
    ''' <summary>
    ''' Makes Positionall a one-time layout pass, even though both Load and FillComboBox call it.
    ''' </summary>
    Private _didposition As Boolean = False
    ''' <summary>
    ''' Aligns the controls at run time. Inputs take RemovePort's left edge and width, and labels
    ''' take PortList's left edge. Labels are stacked top-down, and each input is vertically centred
    ''' on its label.
    ''' </summary>
    Private Sub Positionall()
        On Error Resume Next
        If _didposition Then Exit Sub
        _didposition = True
        AddPort.Size = RemovePort.Size
        AddPort.Left = RemovePort.Left
        AddPort.Width = RemovePort.Width
        ' The Add/Change tile becomes the same width as Remove Port but twice as tall.
        AddPort.Height = RemovePort.Height * 2

        SSLListen.Left = RemovePort.Left
        SSLForward.Left = RemovePort.Left
        SSLPlain.Left = RemovePort.Left
        SSLName.Left = RemovePort.Left
        sslcert.Left = RemovePort.Left
        EnablePort.Left = RemovePort.Left
        ssllocal.Left = RemovePort.Left
        sslchoose.Left = RemovePort.Left


        SSLListen.Width = RemovePort.Width
        SSLForward.Width = RemovePort.Width
        SSLPlain.Width = RemovePort.Width
        SSLName.Width = RemovePort.Width

        sslcert.Width = RemovePort.Width

        sslchoose.Width = RemovePort.Width

        MetroLabel1.Left = PortList.Left
        MetroLabel2.Left = PortList.Left
        MetroLabel3.Left = PortList.Left
        MetroLabel4.Left = PortList.Left
        MetroLabel5.Left = PortList.Left
        MetroLabel6.Left = PortList.Left
        MetroLabel7.Left = PortList.Left
        ' Each label sits 1.7 label-heights below the one above, and the Double result is rounded
        ' to an Integer. For example, MetroLabel3 at 140 with height 19 gives 140 + 32.3, so
        ' MetroLabel1 lands at 172.
        MetroLabel1.Top = MetroLabel3.Top + MetroLabel3.Height * 1.7
        MetroLabel2.Top = MetroLabel1.Top + MetroLabel1.Height * 1.7
        MetroLabel4.Top = MetroLabel2.Top + MetroLabel2.Height * 1.7
        MetroLabel5.Top = MetroLabel4.Top + MetroLabel4.Height * 1.7
        sslchoose.Top = MetroLabel5.Top + MetroLabel5.Height * 1.4
        MetroLabel7.Top = sslchoose.Top + sslchoose.Height * 2
        MetroLabel6.Top = MetroLabel7.Top + MetroLabel7.Height * 1.7

        ' This centres the box on its label. A box of height 23 beside a label at 172 with height
        ' 19 gets 172 + (19 - 23) / 2 = 170.
        SSLName.Top = MetroLabel3.Top + (MetroLabel3.Height - SSLName.Height) / 2
        SSLListen.Top = MetroLabel1.Top + (MetroLabel1.Height - SSLListen.Height) / 2
        SSLPlain.Top = MetroLabel2.Top + (MetroLabel2.Height - SSLPlain.Height) / 2
        SSLForward.Top = MetroLabel4.Top + (MetroLabel4.Height - SSLForward.Height) / 2
        sslcert.Top = MetroLabel5.Top + (MetroLabel5.Height - sslcert.Height) / 2
        ssllocal.Top = MetroLabel7.Top + (MetroLabel7.Height - ssllocal.Height) / 2
        EnablePort.Top = MetroLabel6.Top + (MetroLabel6.Height - EnablePort.Height) / 2
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Holds the entry names as last read from the registry, in the order returned.
    ''' </summary>
    Private Ports() As String = {}
    ''' <summary>
    ''' Names the entry to reselect after the list is rebuilt. An empty value means nothing is
    ''' reselected.
    ''' </summary>
    Private _lastSelected As String = ""
    ''' <summary>
    ''' Stops FillComboBox from re-entering itself while it clears and refills the list.
    ''' </summary>
    Private _filling As Boolean = False
    ''' <summary>
    ''' Rebuilds the list from the SSLProxy key, clears every field and toggle, then reselects
    ''' _lastSelected if it is still present.
    ''' </summary>
    Private Sub FillComboBox()
        On Error Resume Next
        If _filling Then Exit Sub
        _filling = True
        PortList.Text = ""
        Positionall()
        PortList.Items.Clear()
        ' Items are kept alphabetical, whatever order the registry returns them in.
        PortList.Sorted = True
        SSLListen.Text = ""
        SSLForward.Text = ""
        SSLPlain.Text = ""
        SSLName.Text = ""
        SSLForward.Text = ""
        sslcert.Text = ""
        ssllocal.Checked = False
        EnablePort.Checked = False
        Ports = PlainHelper.RegistryKeys("HKLM\Software\Selravio\SSLProxy", True)
        ' Nothing and an empty array are both treated as no entries, which leaves the list empty.
        If Ports Is Nothing Then
        ElseIf Ports.Length > 0 Then
            For Each Port In Ports
                PortList.Items.Add(Port)
                ' The match ignores case and surrounding spaces, and then takes the registry's
                ' spelling. For example, "mail " becomes "Mail", so that SelectedItem finds the
                ' item exactly.
                If Trim(_lastSelected) <> "" Then
                    If LCase(Trim(_lastSelected)) = LCase(Trim(Port)) Then _lastSelected = Port
                End If
            Next
        End If
        If _lastSelected <> "" Then
            PortList.SelectedItem = _lastSelected
        End If
        _filling = False
        Err.Clear()
    End Sub
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' While this is set, SelectedIndexChanged ignores selections made during the initial fill.
    ''' </summary>
    Private _loading As Boolean = False
    Private Sub PortForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        On Error Resume Next
        If _loading Then Exit Sub
        _loading = True
        ' The timer stays off until the list is filled, so its first-item selection cannot run
        ' against an empty or half-built list.
        Timer1.Enabled = False
        Positionall()
        FillComboBox()
        _loading = False
        ' After 50 ms, Timer1_Tick selects the first entry if nothing is selected, and that
        ' selection loads its values.
        Timer1.Interval = 50
        Timer1.Enabled = True
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Stops the handler from re-entering itself when its own changes raise the event again.
    ''' </summary>
    Private _IndexChanged As Boolean = False
    ''' <summary>
    ''' Loads the selected entry's values into the fields. Disabling PortList while this runs also
    ''' blocks nested selections.
    ''' </summary>
    Private Sub PortList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles PortList.SelectedIndexChanged
        On Error Resume Next
        ' The name is cleared before the guards, so a selection the guards reject leaves the name
        ' field empty.
        SSLName.Text = ""
        If _IndexChanged = True Then Exit Sub
        If PortList.Enabled = False Then Exit Sub
        If _loading Then Exit Sub
        _IndexChanged = True
        PortList.Enabled = False
        If PortList.SelectedIndex > -1 Then
            SSLName.Text = PortList.Items(PortList.SelectedIndex)
            If SSLName.Text <> "" Then
                _lastSelected = SSLName.Text
                ' An empty or blank forward host is shown as localhost, which matches the default
                ' Add/Change writes.
                SSLForward.Text = PlainHelper.RegistryRW_STR("HKLM\Software\Selravio\SSLProxy\" & SSLName.Text & "\TargetHost", True, False)
                If Trim(SSLForward.Text) = "" Then
                    SSLForward.Text = "localhost"
                End If

                SSLPlain.Text = PlainHelper.RegistryRW_STR("HKLM\Software\Selravio\SSLProxy\" & SSLName.Text & "\PlainPort", True, False)
                SSLListen.Text = PlainHelper.RegistryRW_STR("HKLM\Software\Selravio\SSLProxy\" & SSLName.Text & "\SSLPort", True, False)
                ' The certificate is looked up from several places in turn: the entry's own value,
                ' then CertificateHash, then the web server's certificate, then the SMTP
                ' certificate. A stored "null" counts as empty at every step.
                sslcert.Text = PlainHelper.RegistryRW_STR("HKLM\Software\Selravio\SSLProxy\" & SSLName.Text & "\SSLCertificate", True, False)
                If Trim(sslcert.Text) = "null" Then
                    sslcert.Text = ""
                End If
                If Trim(sslcert.Text) = "" Then
                    sslcert.Text = PlainHelper.RegistryRW_STR("HKLM\Software\Selravio\CertificateHash", True, False)
                    If Trim(sslcert.Text) = "null" Then
                        sslcert.Text = ""
                    End If
                End If
                If Trim(sslcert.Text) = "" Then
                    sslcert.Text = PlainHelper.RegistryRW_STR("HKLM\Software\Selravio\WebServer\SSLCertificate", True, False)
                    If Trim(sslcert.Text) = "null" Then
                        sslcert.Text = ""
                    End If
                End If
                If Trim(sslcert.Text) = "" Then
                    sslcert.Text = PlainHelper.RegistryRW_STR("HKLM\Software\Selravio\SMTP\SSLCertificate", True, False)
                    If Trim(sslcert.Text) = "null" Then
                        sslcert.Text = ""
                    End If
                End If

                ' If every stored value is empty, the field shows the thumbprint of the
                ' certificate CertificateCreator returns for subject localhost.
                If Trim(sslcert.Text) = "" Then
                    sslcert.Text = CertificateCreator.Certificate_BySubject(True, "localhost", PlainHelper.IsElevated, True).Thumbprint
                End If


                ' Only the stored text "1" turns a toggle on. Any other value, or a missing one,
                ' leaves it off.
                If Trim(PlainHelper.RegistryRW_STR("HKLM\Software\Selravio\SSLProxy\" & SSLName.Text & "\enabled", True, True)) = "1" Then
                    EnablePort.Checked = True
                Else
                    EnablePort.Checked = False
                End If

                If Trim(PlainHelper.RegistryRW_STR("HKLM\Software\Selravio\SSLProxy\" & SSLName.Text & "\LocalHostOnly", True, True)) = "1" Then
                    ssllocal.Checked = True
                Else
                    ssllocal.Checked = False
                End If
            End If
        End If
        _IndexChanged = False
        PortList.Enabled = True
        Err.Clear()
    End Sub
    ''' <summary>
    ''' The picker opens only when an entry name is present. An empty result keeps the certificate
    ''' already shown.
    ''' </summary>
    Private Sub sslchoose_Click(sender As Object, e As EventArgs) Handles sslchoose.Click
        On Error Resume Next
        If Trim(SSLName.Text) = "" Then Exit Sub
        Dim CertHash As String = GetCertificateHash_UI
        sslchoose.Enabled = False
        If Trim(CertHash) <> "" Then
            sslcert.Text = CertHash
        End If
        sslchoose.Enabled = True
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Shows the system certificate picker over the personal store. The store is LocalMachine when
    ''' the process is elevated and CurrentUser otherwise.
    ''' </summary>
    Private ReadOnly Property GetCertificate_UI As X509Certificate2
        Get
            On Error Resume Next
            Dim x509sel As X509Certificate2
            Dim X509 As X509Store = Nothing
            x509sel = Nothing
            ' Sends the form behind other windows so the picker dialog can appear in front; it is
            ' brought forward again at the end.
            Me.SendToBack()
            If PlainHelper.IsElevated Then
                X509 = New X509Store(StoreName.My, StoreLocation.LocalMachine)
            Else
                X509 = New X509Store(StoreName.My, StoreLocation.CurrentUser)
            End If
            X509.Open(OpenFlags.ReadOnly)
            ' If the picker is cancelled, the returned collection is empty and taking item 0
            ' fails. That error is skipped, so x509sel stays Nothing and the caller keeps its value.
            x509sel = X509Certificate2UI.SelectFromCollection(X509.Certificates, "Select SSL Certificate", "Select a certificate from the following list to be used as SSL certificate", X509SelectionFlag.SingleSelection)(0)
            ' Only when the store held no certificate to pick is the localhost certificate from
            ' CertificateCreator used instead.
            If x509sel Is Nothing And X509.Certificates.Count = 0 Then
                x509sel = CertificateCreator.Certificate_BySubject(True, "localhost", PlainHelper.IsElevated, True)
            End If
            GetCertificate_UI = x509sel
            X509.Close()
            X509 = Nothing
            Me.BringToFront()
        End Get
    End Property
    ''' <summary>
    ''' Returns the thumbprint of the picked certificate. This thumbprint is the value stored as the
    ''' entry's SSLCertificate.
    ''' </summary>
    Private ReadOnly Property GetCertificateHash_UI As String
        Get
            On Error Resume Next
            GetCertificateHash_UI = GetCertificate_UI.Thumbprint
        End Get
    End Property
    Private ReadOnly Property GetCertificateSerial_UI As String
        Get
            On Error Resume Next
            GetCertificateSerial_UI = GetCertificate_UI.SerialNumber
        End Get
    End Property
    ''' <summary>
    ''' Writes the fields to the subkey named by SSLName, creating it if needed, then rebuilds the
    ''' list and reselects that entry. Editing the name writes to a different subkey and leaves the
    ''' old one in place.
    ''' </summary>
    Private Sub AddPort_Click(sender As Object, e As EventArgs) Handles AddPort.Click
        On Error Resume Next
        If AddPort.Enabled Then
            AddPort.Enabled = False
            If Trim(SSLName.Text) <> "" Then
                _lastSelected = SSLName.Text
                ' A blank host or a lone "." is saved as localhost.
                If Trim(SSLForward.Text) = "" Or Trim(SSLForward.Text) = "." Then
                    SSLForward.Text = "localhost"
                End If
                PlainHelper.RegistryRW_STR("HKLM\Software\Selravio\SSLProxy\" & SSLName.Text & "\SSLCertificate", True, False) = sslcert.Text
                PlainHelper.RegistryRW_STR("HKLM\Software\Selravio\SSLProxy\" & SSLName.Text & "\TargetHost", True, False) = SSLForward.Text
                PlainHelper.RegistryRW_STR("HKLM\Software\Selravio\SSLProxy\" & SSLName.Text & "\SSLPort", True, True) = SSLListen.Text
                PlainHelper.RegistryRW_STR("HKLM\Software\Selravio\SSLProxy\" & SSLName.Text & "\PlainPort", True, True) = SSLPlain.Text
                ' The toggles are saved as "1" or "0", which is the form the selection handler
                ' reads back.
                If EnablePort.Checked Then
                    PlainHelper.RegistryRW_STR("HKLM\Software\Selravio\SSLProxy\" & SSLName.Text & "\enabled", True, True) = "1"
                Else
                    PlainHelper.RegistryRW_STR("HKLM\Software\Selravio\SSLProxy\" & SSLName.Text & "\enabled", True, True) = "0"
                End If
                If ssllocal.Checked Then
                    PlainHelper.RegistryRW_STR("HKLM\Software\Selravio\SSLProxy\" & SSLName.Text & "\LocalHostOnly", True, True) = "1"
                Else
                    PlainHelper.RegistryRW_STR("HKLM\Software\Selravio\SSLProxy\" & SSLName.Text & "\LocalHostOnly", True, True) = "0"
                End If
            End If
        End If
        ' The list is rebuilt even when no name was given.
        PortList.Text = ""
        FillComboBox()

        AddPort.Enabled = True
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Deletes the selected entry's subkey tree from three registry locations, then rebuilds the
    ''' list.
    ''' </summary>
    Private Sub RemovePort_Click(sender As Object, e As EventArgs) Handles RemovePort.Click
        On Error Resume Next
        If RemovePort.Enabled = False Then Exit Sub
        RemovePort.Enabled = False
        If PortList.SelectedIndex > -1 Then
            ' If a location is missing, the failed delete is skipped and the next location is
            ' still tried.
            Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Selravio\SSLProxy", True).DeleteSubKeyTree(PortList.Items(PortList.SelectedIndex))
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Selravio\SSLProxy", True).DeleteSubKeyTree(PortList.Items(PortList.SelectedIndex))
            Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Wow6432Node\Selravio\SSLProxy", True).DeleteSubKeyTree(PortList.Items(PortList.SelectedIndex))
            _lastSelected = ""
            PortList.Text = ""
            FillComboBox()
            PortList.Text = ""
        End If
        ' Restarting the timer selects the first remaining entry after 50 ms.
        Timer1.Enabled = True
        RemovePort.Enabled = True
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Runs once per enable. If the list is empty, setting index 0 fails and the error is skipped.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        On Error Resume Next
        Timer1.Enabled = False
        If PortList.SelectedIndex < 0 Then
            PortList.SelectedIndex = 0
        End If
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Setting Handled to True discards the character, so only keys that SetupGUI.IsNumber accepts
    ''' reach the box.
    ''' </summary>
    Private Sub SSLListen_KeyPress(sender As Object, e As KeyPressEventArgs) Handles SSLListen.KeyPress
        On Error Resume Next
        If SetupGUI.IsNumber(e.KeyChar) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
        Err.Clear()
    End Sub
    Private Sub SSLPlain_KeyPress(sender As Object, e As KeyPressEventArgs) Handles SSLPlain.KeyPress
        On Error Resume Next
        If SetupGUI.IsNumber(e.KeyChar) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
        Err.Clear()
    End Sub
End Class
