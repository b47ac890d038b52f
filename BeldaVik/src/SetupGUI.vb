Imports System.Windows.Forms
''' <summary>
''' Module members are shared across the process, so each folder path below is looked up once, kept
''' in its field, and reused by every later caller; an empty result is never kept, so the lookup
''' runs again on the next read.
''' </summary>
Module SetupGUI
    Public LeftListBoxPosition As New System.Drawing.Point(35, 82)
    Public LeftListBoxSize As New System.Drawing.Size(276, 432)
    ''' <summary>
    ''' These cached paths start as Nothing, which VB's = "" comparison treats as empty, so the
    ''' first read of each property runs its full lookup.
    ''' </summary>
    Dim _configFolder As String
    Dim _POP3configFolder As String
    Dim _ExchangeConfigFolder As String
    Dim _hostconfigFolder As String
    Dim _installdir As String
    ''' <summary>
    ''' MyInputBox clears this and then returns whatever it holds after ShowDialog returns, so the
    ''' dialog has to write its text through InputBoxResult to deliver an answer.
    ''' </summary>
    Private _InputBoxResult As String
    ''' <summary>
    ''' Blocks re-entry: while one dialog is open, another read of MyInputBox skips the dialog and
    ''' returns "" at once.
    ''' </summary>
    Private MyInputBoxLock As Boolean
    Public Property InputBoxResult As String
        Get
            Return _InputBoxResult
        End Get
        Set(value As String)
            _InputBoxResult = value
        End Set
    End Property
    ''' <summary>
    ''' Reading this property opens a modal dialog each time, and the read blocks until the dialog
    ''' closes; Title is passed to the InputB constructor.
    ''' </summary>
    Public ReadOnly Property MyInputBox(Optional ByVal Title As String = "") As String
        Get
            ' If building or showing the form throws, execution carries on to the line that resets
            ' the lock, so one failed dialog does not block every later call.
            On Error Resume Next
            ' Cleared first so that a blocked or cancelled call returns "" rather than the
            ' previous answer.
            _InputBoxResult = ""
            If MyInputBoxLock = False Then
                MyInputBoxLock = True
                Dim Inputbox As New InputB(Title)
                Inputbox.TopMost = True
                Inputbox.ShowDialog()
                Inputbox.Dispose()
                MyInputBoxLock = False
            End If
            Return _InputBoxResult
        End Get
    End Property
    ''' <summary>
    ''' Returns True for the ASCII codes 48 to 57 (the characters 0 to 9) and for code 8
    ''' (backspace), so a key filter using it still lets the user delete; InputChar is passed ByRef
    ''' but never changed.
    ''' </summary>
    Public Function IsNumber(ByRef InputChar As Char) As Boolean
        On Error Resume Next
        Dim test As Integer = Asc(InputChar)
        Dim res As Boolean
        ' Example: "5" is code 53, inside 47 to 58, so the result is True; "a" is 97 and gives
        ' False; Chr(8) gives True.
        If (Asc(InputChar) > 47 And Asc(InputChar) < 58) Or Asc(InputChar) = 8 Then
            res = True
        Else
            res = False
        End If
        ' Clears any error recorded under Resume Next so it does not stay in the caller's Err
        ' object.
        Err.Clear()
        Return res
    End Function

    ''' <summary>
    ''' Resolution order: cached value, the registry key read with True and then False as the second
    ''' argument, then InstallDir, then GetInstallPath; only a path from those last two gets
    ''' "MailConfigDir\" appended and is written back. Example: InstallDir "C:\App\" gives
    ''' "C:\App\MailConfigDir\", which is created and stored.
    ''' </summary>
    Public ReadOnly Property ConfigFolder() As String
        Get
            On Error Resume Next
            If _configFolder = "" Then
                _configFolder = RegistryRW_STR("HKLM\Software\Selravio\SMTP\MailConfigPath", True, False)
            End If
            If _configFolder = "" Then
                ' Second read of the same key with a different second argument, used only when the
                ' first read gave nothing.
                _configFolder = RegistryRW_STR("HKLM\Software\Selravio\SMTP\MailConfigPath", False, False)
            End If
            If _configFolder = "" Then
                ' Always true here because the outer test is the same.
                If _configFolder = "" Then
                    _configFolder = InstallDir
                End If
                If _configFolder = "" Then
                    _configFolder = GetInstallPath()
                End If
                If _configFolder <> "" Then
                    ' Creates the base folder if needed; because errors are skipped, a failed
                    ' creation shows only in the check below, which then clears the path so no
                    ' subfolder is appended to a folder that does not exist.
                    If Not System.IO.Directory.Exists(_configFolder) Then
                        System.IO.Directory.CreateDirectory(_configFolder)
                    End If
                    If Not System.IO.Directory.Exists(_configFolder) Then
                        _configFolder = ""
                    End If
                    If _configFolder <> "" Then
                        If Right(_configFolder, 1) <> "\" Then
                            _configFolder &= "\"
                        End If
                        ' Appended only on this fallback path; a path read from the registry is
                        ' used as stored, without adding the subfolder again.
                        _configFolder &= "MailConfigDir\"
                        If Not System.IO.Directory.Exists(_configFolder) Then
                            System.IO.Directory.CreateDirectory(_configFolder)
                        End If
                        If Not System.IO.Directory.Exists(_configFolder) Then
                            _configFolder = ""
                        End If
                        If _configFolder <> "" Then
                            If Right(_configFolder, 1) <> "\" Then
                                _configFolder &= "\"
                            End If
                            ' Storing the full path means later runs take it straight from the
                            ' registry and skip this derivation.
                            RegistryRW_STR("HKLM\Software\Selravio\SMTP\MailConfigPath", True, False) = _configFolder
                        End If
                    End If
                End If
            End If
            ' Runs for every result, including one read from the registry, so a stored folder that
            ' was deleted is recreated; with an empty path the call fails, the error is skipped,
            ' and "" is returned.
            If Not System.IO.Directory.Exists(_configFolder) Then
                System.IO.Directory.CreateDirectory(_configFolder)
            End If
            ' Registry values may lack the trailing backslash, so it is added here to let callers
            ' append a file name directly.
            If _configFolder <> "" Then
                If Right(_configFolder, 1) <> "\" Then
                    _configFolder &= "\"
                End If
            End If
            Return _configFolder
        End Get
    End Property

    ''' <summary>
    ''' Same steps as ConfigFolder, with its own registry key and the subfolder "HostConfigFiles\"
    ''' under the install path.
    ''' </summary>
    Public ReadOnly Property HostConfigFolder() As String
        Get
            On Error Resume Next
            If _hostconfigFolder = "" Then
                _hostconfigFolder = RegistryRW_STR("HKLM\Software\Selravio\SMTP\HostConfigPath", True, False)
            End If
            If _hostconfigFolder = "" Then
                _hostconfigFolder = RegistryRW_STR("HKLM\Software\Selravio\SMTP\HostConfigPath", False, False)
            End If
            ' Reached only when both registry reads gave nothing.
            If _hostconfigFolder = "" Then
                If _hostconfigFolder = "" Then
                    _hostconfigFolder = InstallDir
                End If
                If _hostconfigFolder = "" Then
                    _hostconfigFolder = GetInstallPath()
                End If
                If _hostconfigFolder <> "" Then
                    If Not System.IO.Directory.Exists(_hostconfigFolder) Then
                        System.IO.Directory.CreateDirectory(_hostconfigFolder)
                    End If
                    If Not System.IO.Directory.Exists(_hostconfigFolder) Then
                        _hostconfigFolder = ""
                    End If
                    If _hostconfigFolder <> "" Then
                        If Right(_hostconfigFolder, 1) <> "\" Then
                            _hostconfigFolder &= "\"
                        End If
                        ' Example: InstallDir "D:\Mail\" gives "D:\Mail\HostConfigFiles\".
                        _hostconfigFolder &= "HostConfigFiles\"
                        If Not System.IO.Directory.Exists(_hostconfigFolder) Then
                            System.IO.Directory.CreateDirectory(_hostconfigFolder)
                        End If
                        If Not System.IO.Directory.Exists(_hostconfigFolder) Then
                            _hostconfigFolder = ""
                        End If
                        If _hostconfigFolder <> "" Then
                            If Right(_hostconfigFolder, 1) <> "\" Then
                                _hostconfigFolder &= "\"
                            End If
                            ' Saved so later reads skip the fallback.
                            RegistryRW_STR("HKLM\Software\Selravio\SMTP\HostConfigPath", True, False) = _hostconfigFolder
                        End If
                    End If
                End If
            End If
            ' Also recreates a registry-supplied folder that no longer exists.
            If Not System.IO.Directory.Exists(_hostconfigFolder) Then
                System.IO.Directory.CreateDirectory(_hostconfigFolder)
            End If
            If _hostconfigFolder <> "" Then
                If Right(_hostconfigFolder, 1) <> "\" Then
                    _hostconfigFolder &= "\"
                End If
            End If
            Return _hostconfigFolder
        End Get
    End Property

    ''' <summary>
    ''' Same steps as ConfigFolder, but the key is read from and written to the POP3 branch, and the
    ''' subfolder is "POPConfig\".
    ''' </summary>
    Public ReadOnly Property POP3ConfigFolder() As String
        Get
            On Error Resume Next
            If _POP3configFolder = "" Then
                _POP3configFolder = RegistryRW_STR("HKLM\Software\Selravio\POP3\POP3ConfigFolder", True, False)
            End If
            If _POP3configFolder = "" Then
                _POP3configFolder = RegistryRW_STR("HKLM\Software\Selravio\POP3\POP3ConfigFolder", False, False)
            End If
            ' The install path used here comes from the same InstallDir cache as the other
            ' folders, so all the derived folders sit under one root.
            If _POP3configFolder = "" Then
                If _POP3configFolder = "" Then
                    _POP3configFolder = InstallDir
                End If
                If _POP3configFolder = "" Then
                    _POP3configFolder = GetInstallPath()
                End If
                If _POP3configFolder <> "" Then
                    If Not System.IO.Directory.Exists(_POP3configFolder) Then
                        System.IO.Directory.CreateDirectory(_POP3configFolder)
                    End If
                    If Not System.IO.Directory.Exists(_POP3configFolder) Then
                        _POP3configFolder = ""
                    End If
                    If _POP3configFolder <> "" Then
                        If Right(_POP3configFolder, 1) <> "\" Then
                            _POP3configFolder &= "\"
                        End If
                        ' Example: "C:\App\" becomes "C:\App\POPConfig\".
                        _POP3configFolder &= "POPConfig\"
                        If Not System.IO.Directory.Exists(_POP3configFolder) Then
                            System.IO.Directory.CreateDirectory(_POP3configFolder)
                        End If
                        If Not System.IO.Directory.Exists(_POP3configFolder) Then
                            _POP3configFolder = ""
                        End If
                        If _POP3configFolder <> "" Then
                            If Right(_POP3configFolder, 1) <> "\" Then
                                _POP3configFolder &= "\"
                            End If
                            ' Written to the same key it was read from, so the next lookup finds
                            ' it on the first registry read.
                            RegistryRW_STR("HKLM\Software\Selravio\POP3\POP3ConfigFolder", True, False) = _POP3configFolder
                        End If
                    End If
                End If
            End If
            ' Ensures the folder exists even when the path came from the registry.
            If Not System.IO.Directory.Exists(_POP3configFolder) Then
                System.IO.Directory.CreateDirectory(_POP3configFolder)
            End If
            If _POP3configFolder <> "" Then
                If Right(_POP3configFolder, 1) <> "\" Then
                    _POP3configFolder &= "\"
                End If
            End If
            Return _POP3configFolder
        End Get
    End Property

    ''' <summary>
    ''' Same steps as ConfigFolder, with the ExchangeConfigFolder key and the subfolder
    ''' "ExchangeConfig\".
    ''' </summary>
    Public ReadOnly Property ExchangeConfigFolder() As String
        Get
            On Error Resume Next
            If _ExchangeConfigFolder = "" Then
                _ExchangeConfigFolder = RegistryRW_STR("HKLM\Software\Selravio\SMTP\ExchangeConfigFolder", True, False)
            End If
            If _ExchangeConfigFolder = "" Then
                _ExchangeConfigFolder = RegistryRW_STR("HKLM\Software\Selravio\SMTP\ExchangeConfigFolder", False, False)
            End If
            ' Reached only when both registry reads of this key were empty.
            If _ExchangeConfigFolder = "" Then
                If _ExchangeConfigFolder = "" Then
                    _ExchangeConfigFolder = InstallDir
                End If
                If _ExchangeConfigFolder = "" Then
                    _ExchangeConfigFolder = GetInstallPath()
                End If
                If _ExchangeConfigFolder <> "" Then
                    If Not System.IO.Directory.Exists(_ExchangeConfigFolder) Then
                        System.IO.Directory.CreateDirectory(_ExchangeConfigFolder)
                    End If
                    If Not System.IO.Directory.Exists(_ExchangeConfigFolder) Then
                        _ExchangeConfigFolder = ""
                    End If
                    If _ExchangeConfigFolder <> "" Then
                        If Right(_ExchangeConfigFolder, 1) <> "\" Then
                            _ExchangeConfigFolder &= "\"
                        End If
                        ' Example: "C:\App\" becomes "C:\App\ExchangeConfig\".
                        _ExchangeConfigFolder &= "ExchangeConfig\"
                        If Not System.IO.Directory.Exists(_ExchangeConfigFolder) Then
                            System.IO.Directory.CreateDirectory(_ExchangeConfigFolder)
                        End If
                        If Not System.IO.Directory.Exists(_ExchangeConfigFolder) Then
                            _ExchangeConfigFolder = ""
                        End If
                        If _ExchangeConfigFolder <> "" Then
                            If Right(_ExchangeConfigFolder, 1) <> "\" Then
                                _ExchangeConfigFolder &= "\"
                            End If
                            ' Persisted so later runs skip the fallback.
                            RegistryRW_STR("HKLM\Software\Selravio\SMTP\ExchangeConfigFolder", True, False) = _ExchangeConfigFolder
                        End If
                    End If
                End If
            End If
            ' Recreates the folder if it is missing, whatever the path's source.
            If Not System.IO.Directory.Exists(_ExchangeConfigFolder) Then
                System.IO.Directory.CreateDirectory(_ExchangeConfigFolder)
            End If
            If _ExchangeConfigFolder <> "" Then
                If Right(_ExchangeConfigFolder, 1) <> "\" Then
                    _ExchangeConfigFolder &= "\"
                End If
            End If
            Return _ExchangeConfigFolder
        End Get
    End Property


    ''' <summary>
    ''' Tries up to twelve registry reads in order (INSTALLDIR, then PATH, each with True and then
    ''' False, under the SMTP, then POP3, then PDF branches), and the first non-empty value wins.
    ''' Unlike the folder properties, it creates no directory and writes nothing back. It has no On
    ''' Error handler, so an exception from RegistryRW_STR reaches the caller.
    ''' </summary>
    Public ReadOnly Property InstallDir() As String
        Get
            If _installdir = "" Then
                _installdir = RegistryRW_STR("HKLM\Software\Selravio\SMTP\INSTALLDIR", True, False)
            End If
            If _installdir = "" Then
                _installdir = RegistryRW_STR("HKLM\Software\Selravio\SMTP\INSTALLDIR", False, False)
            End If
            If _installdir = "" Then
                ' PATH is consulted only when neither INSTALLDIR read under SMTP gave a value.
                _installdir = RegistryRW_STR("HKLM\Software\Selravio\SMTP\PATH", True, False)
            End If
            If _installdir = "" Then
                _installdir = RegistryRW_STR("HKLM\Software\Selravio\SMTP\PATH", False, False)
            End If
            If _installdir = "" Then
                ' The POP3 branch is a fallback used only when the SMTP keys are all empty.
                _installdir = RegistryRW_STR("HKLM\Software\Selravio\POP3\INSTALLDIR", True, False)
            End If
            If _installdir = "" Then
                _installdir = RegistryRW_STR("HKLM\Software\Selravio\POP3\INSTALLDIR", False, False)
            End If
            If _installdir = "" Then
                _installdir = RegistryRW_STR("HKLM\Software\Selravio\POP3\PATH", True, False)
            End If
            If _installdir = "" Then
                _installdir = RegistryRW_STR("HKLM\Software\Selravio\POP3\PATH", False, False)
            End If
            If _installdir = "" Then
                ' The PDF branch is the last resort; if it is also empty, "" is returned and
                ' nothing is cached.
                _installdir = RegistryRW_STR("HKLM\Software\Selravio\PDF\INSTALLDIR", True, False)
            End If
            If _installdir = "" Then
                _installdir = RegistryRW_STR("HKLM\Software\Selravio\PDF\INSTALLDIR", False, False)
            End If
            If _installdir = "" Then
                _installdir = RegistryRW_STR("HKLM\Software\Selravio\PDF\PATH", True, False)
            End If
            If _installdir = "" Then
                _installdir = RegistryRW_STR("HKLM\Software\Selravio\PDF\PATH", False, False)
            End If
            ' Example: "C:\App" becomes "C:\App\", so the folder properties can append their
            ' subfolder names straight after it.
            If _installdir <> "" Then
                If Right(_installdir, 1) <> "\" Then
                    _installdir &= "\"
                End If
            End If
            Return _installdir
        End Get
    End Property

End Module
