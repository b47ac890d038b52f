Imports Microsoft.Win32
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports System.Security.Principal
Imports System.Text.RegularExpressions

''' <summary>
''' Registry access by path, this machine's own addresses and names, the IP check, the install
''' folder and the kept licence key.
''' </summary>
Module PlainHelper

    ''' <summary>
    ''' The key in use once set; until then the key Save_Key kept.
    ''' </summary>
    Private _LicenseKey As String = ""

    ''' <summary>
    ''' Path is "HKLM\...", "HKCU\..." or "HKEY_LOCAL_MACHINE\..." with the value's name as its last
    ''' part, for example "HKLM\SOFTWARE\Selravio\SMTP\RelayHost". DefaultHive True uses the hive the
    ''' path names; False uses the same key under HKEY_CURRENT_USER. Reading gives the value as text,
    ''' or "" when the key or value is missing; writing creates the key as needed, and with AsNumber
    ''' True a whole number is stored as a number (REG_DWORD), anything else as text. A write that
    ''' fails, such as one without rights to the hive, raises its error to the caller.
    ''' </summary>
    Public Property RegistryRW_STR(Path As String, DefaultHive As Boolean, AsNumber As Boolean) As String
        Get
            On Error Resume Next
            RegistryRW_STR = ""
            Dim Key As RegistryKey = OpenKey(Left(Path, InStrRev(Path, "\") - 1), DefaultHive, False)
            RegistryRW_STR = CStr(Key.GetValue(Mid(Path, InStrRev(Path, "\") + 1), ""))
            Key.Close()
            Err.Clear()
        End Get
        Set(value As String)
            Dim Number As Integer = 0
            Dim Name As String = Mid(Path, InStrRev(Path, "\") + 1)
            Using Key As RegistryKey = OpenKey(Left(Path, InStrRev(Path, "\") - 1), DefaultHive, True)
                If AsNumber And Integer.TryParse(value, Number) Then
                    Key.SetValue(Name, Number, RegistryValueKind.DWord)
                Else
                    Key.SetValue(Name, value, RegistryValueKind.String)
                End If
            End Using
        End Set
    End Property

    ''' <summary>
    ''' The names of the subkeys of the key Path names (no value name at its end), or an empty array.
    ''' </summary>
    Public Function RegistryKeys(Path As String, DefaultHive As Boolean) As String()
        On Error Resume Next
        RegistryKeys = New String() {}
        RegistryKeys = OpenKey(Path, DefaultHive, False).GetSubKeyNames()
        Err.Clear()
    End Function

    ''' <summary>
    ''' Opens, or with Create makes, the key KeyPath names ("HKLM\Software\Selravio" for example),
    ''' under HKEY_CURRENT_USER unless DefaultHive is True and the path names the machine's hive.
    ''' </summary>
    Private Function OpenKey(KeyPath As String, DefaultHive As Boolean, Create As Boolean) As RegistryKey
        Dim HiveName As String = Split(KeyPath, "\")(0)
        Dim Root As RegistryKey = Registry.CurrentUser
        If DefaultHive And (UCase(HiveName) = "HKLM" Or UCase(HiveName) = "HKEY_LOCAL_MACHINE") Then Root = Registry.LocalMachine
        If Create Then Return Root.CreateSubKey(Mid(KeyPath, Len(HiveName) + 2))
        Return Root.OpenSubKey(Mid(KeyPath, Len(HiveName) + 2))
    End Function

    Public ReadOnly Property IsElevated As Boolean
        Get
            On Error Resume Next
            IsElevated = New WindowsPrincipal(WindowsIdentity.GetCurrent()).IsInRole(WindowsBuiltInRole.Administrator)
            Err.Clear()
        End Get
    End Property

    ''' <summary>
    ''' This machine's own IPv4 addresses but the loopback ones, comma-separated.
    ''' </summary>
    Public ReadOnly Property IPs_CSR As String
        Get
            On Error Resume Next
            Dim Addresses As New List(Of String)
            For Each Adapter As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                For Each Address As UnicastIPAddressInformation In Adapter.GetIPProperties().UnicastAddresses
                    If Address.Address.AddressFamily = AddressFamily.InterNetwork And Not IPAddress.IsLoopback(Address.Address) Then
                        Addresses.Add(Address.Address.ToString())
                    End If
                Next
            Next
            IPs_CSR = Join(Addresses.ToArray(), ",")
            Err.Clear()
        End Get
    End Property

    ''' <summary>
    ''' This machine's host name and, where set, its DNS domain, comma-separated.
    ''' </summary>
    Public ReadOnly Property LocalDomains_CSR As String
        Get
            On Error Resume Next
            Dim Properties As IPGlobalProperties = IPGlobalProperties.GetIPGlobalProperties()
            LocalDomains_CSR = Properties.HostName
            If Trim(Properties.DomainName) <> "" Then LocalDomains_CSR &= "," & Trim(Properties.DomainName)
            Err.Clear()
        End Get
    End Property

    ''' <summary>
    ''' True for a dotted IPv4 address or a leading part of one: 1 to 4 parts, each a number from 0
    ''' to 255 of up to three digits. "10.1.2.3" and "203.0.113" pass; "256.1.1.1", "1.2.3.4.5" and
    ''' "abc" do not.
    ''' </summary>
    Public Function ISValidIP(Value As String) As Boolean
        If Not Regex.IsMatch(Trim(Value), "^[0-9]{1,3}(\.[0-9]{1,3}){0,3}$") Then Return False
        For Each Part As String In Split(Trim(Value), ".")
            If CInt(Part) > 255 Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' The folder the program runs from.
    ''' </summary>
    Public Function GetInstallPath() As String
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function

    ''' <summary>
    ''' Keeps Key in the registry as the single licence key.
    ''' </summary>
    Public Sub Save_Key(Key As String)
        RegistryRW_STR("HKLM\Software\Selravio\Mail\LicenseKey", True, False) = Key
    End Sub

    Public Property LicenseKey As String
        Get
            If _LicenseKey = "" Then _LicenseKey = RegistryRW_STR("HKLM\Software\Selravio\Mail\LicenseKey", True, False)
            Return _LicenseKey
        End Get
        Set(value As String)
            _LicenseKey = value
        End Set
    End Property

    ''' <summary>
    ''' The number of users the kept key licenses, as LicKey counts them.
    ''' </summary>
    Public ReadOnly Property LicensedHighestCount As Integer
        Get
            On Error Resume Next
            LicensedHighestCount = 0
            LicensedHighestCount = New LicKey("PhiNieJoe").LicensedUser(LicenseKey, LicKey.Products.Mail)
            Err.Clear()
        End Get
    End Property

End Module
