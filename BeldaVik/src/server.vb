Option Explicit On
Option Strict On

''' <summary>
''' Edits the SMTP and Generic sections of an INI file through INIDatei, writing each field back the
''' moment it changes. The constructor opens the file, Load starts a 50 ms one-shot Timer1, and
''' Timer1_Tick fills the controls and writes defaults before clearing _formLoading. While
''' _formLoading is True the text handlers return without writing, so filling the controls does not
''' echo values into the file. Each handler also sets its own lock flag around its write, so a
''' handler that reassigns its own control returns on the nested event. Every method runs under On
''' Error Resume Next, so a failed read, conversion or write goes on with the next statement.
''' </summary>
Public Class server
    'Form Vars

    'not form based vars
    Private _inipath As String = ""
    ''' <summary>
    ''' Stays Nothing when the constructor got no path containing ".ini"; then the tick leaves the
    ''' controls empty and every handler returns before writing.
    ''' </summary>
    Private _inifile As INIDatei = Nothing
    ''' <summary>
    ''' True from construction until the tick has filled the controls; when there is no ini handle
    ''' it never goes back to False.
    ''' </summary>
    Dim _formLoading As Boolean = False

    'needed, so that textbox changed events can fire at first without loops or "strage events"
    Dim _servername_TextChangedLock As Boolean = False
    ''' <summary>
    ''' While set, the nested TextChanged raised by the handler's own assignment, such as port being
    ''' reset to "25", returns at once.
    ''' </summary>
    Dim port_TextChangedLock As Boolean = False
    Dim username_TextChangedLock As Boolean = False
    Dim password_TextChangedLock As Boolean = False
    Dim SSLToggle_CheckedChangedLock As Boolean = False


    'subs


    Private Sub server_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        ' Errors are skipped, so Load always reaches the line that starts the timer.
        On Error Resume Next

        'initialisation of form vars
        _formLoading = True
        Timer1.Enabled = False
        ' The delay moves all INI reading into Timer1_Tick, which runs after Load has finished.
        Timer1.Interval = 50                                     '1000 for real timer

        'prepare form layout
        If LCase(Trim(Me.Text)) = "server" Then Me.Text = ""


        'activate timer for reading entries from inifile
        Timer1.Enabled = True

        Err.Clear()
    End Sub

    ''' <summary>
    ''' Turns the timer off first so it runs once, then fills the server, SSL, port and username
    ''' fields in that order.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        On Error Resume Next

        Dim temp As String = ""

        'stop timer
        Timer1.Enabled = False

        'exit function if ini is not available yet
        If _inifile Is Nothing Then Exit Sub

        'get all infomrations from ini and timer update for the form

        temp = Trim(_inifile.WertLesen("SMTP", "Server", "", 10240, Nothing, ""))
        If Trim(temp) <> "" Then
            servername.Text = temp
        End If

        'if the ini has no servername at all set it to the filename of the ini and write it in the ini
        If Trim(servername.Text) = "" Then
            If InStr(_inipath, "\") > 0 Then
                ' Takes the last path segment, then cuts at the last dot:
                ' "C:\cfg\mail.example.ini" gives "mail.example.ini" and then "mail.example".
                temp = Split(_inipath, "\")(UBound(Split(_inipath, "\")))
                If InStr(temp, ".") > 0 Then
                    servername.Text = Strings.Left(temp, InStrRev(temp, ".") - 1)

                    If Trim(servername.Text) <> "" Then
                        ' A file name with no dot leaves both the box and the Server entry empty.
                        _inifile.WertSchreiben("SMTP", "Server", Trim(servername.Text), "")
                    End If
                End If
            End If
        End If

        Err.Clear()

        'SSL?
        temp = ""
        temp = _inifile.WertLesen("SMTP", "UseSSL", "", 10240, Nothing, "")
        ' Any value other than exactly "1" or "0", such as "yes" or " 1", is treated as off.
        If temp <> "1" And temp <> "0" Then temp = "0"
        If Trim(temp) = "1" Then
            ' SSLToggle_CheckedChanged does not check _formLoading, so when this assignment
            ' changes the toggle, the normalized value is written back to UseSSL.
            SSLToggle.Checked = True
        Else
            SSLToggle.Checked = False
        End If

        'port from ini
        temp = ""
        temp = _inifile.WertLesen("SMTP", "Port", "", 10240, Nothing, "")

        'if we dont have a port set to 25 and write it to the ini
        If temp = "" Then
            temp = "25"
            ' An empty Port entry is set to 25 in the file as well as on screen.
            _inifile.WertSchreiben("SMTP", "Port", "25", "")
        End If

        Err.Clear()

        ' The round trip through Integer normalizes the text, so "0587" becomes "587". A
        ' non-number raises an error that shows up in Err.Number, so the box shows "25" while the
        ' file keeps its entry.
        temp = CType(CType(temp, Integer), String)
        'is the entry not a number exception here
        If Err.Number = 0 Then
            port.Text = temp
        Else
            port.Text = "25"
        End If


        'username
        temp = ""
        temp = _inifile.WertLesen("Generic", "UserName", "", 10240, Nothing, "")
        ' "none" marks an empty value in Generic; password_TextChanged writes the same text for an
        ' empty password.
        If LCase(Trim(temp)) = "none" Then
            temp = ""
            _inifile.WertSchreiben("Generic", "Username", "", "")
        End If

        If LCase(Trim(temp)) = "" Then
            ' An empty user name ends with the Username key removed rather than stored empty.
            _inifile.SchlüsselLöschen("Generic", "Username")
        End If
        username.Text = temp

        _formLoading = False
        Err.Clear()
    End Sub

    ''' <summary>
    ''' A blank Title keeps the designer caption. The file is opened only when the path contains
    ''' ".ini" anywhere, case-insensitive, so "C:\x.INI.bak" is accepted as well.
    ''' </summary>
    Public Sub New(Title As String, IniPath As String)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        On Error Resume Next

        'not set is the formloading var alrdy

        _formLoading = True

        'set form title
        If Trim(Title) <> "" Then Me.Text = Trim(Title)

        'check if ini was given
        If Trim(IniPath) <> "" Then
            If InStr(LCase(Trim(IniPath)), ".ini") > 0 Then
                'create a new ini file handle
                _inipath = IniPath
                _inifile = New INIDatei(_inipath, False, False, Nothing)
            End If
        End If

        Err.Clear()
    End Sub

    Private Function IsNumber(ByRef InputChar As Char) As Boolean
        On Error Resume Next
        ' Which characters count as digits is decided by SetupGUI.IsNumber.
        IsNumber = SetupGUI.IsNumber(InputChar)

        Err.Clear()
    End Function

    'Form Events

    'DNS changed
    Private Sub servername_TextChanged(sender As Object, e As EventArgs) Handles servername.TextChanged
        On Error Resume Next

        Dim value As String
        If _formLoading = False And _servername_TextChangedLock = False Then

            _servername_TextChangedLock = True

            value = servername.Text

            'if the server name is empty set the value to the filename of our ini
            If Trim(value) = "" Then
                ' When the box is cleared, the file gets the INI file name without its extension,
                ' or "mx" when that is empty; the box itself stays empty.
                If InStr(_inipath, "\") > 0 Then
                    value = Split(_inipath, "\")(UBound(Split(_inipath, "\")))
                    If InStr(value, ".") > 0 Then
                        value = Strings.Left(value, InStrRev(value, ".") - 1)
                    End If
                End If
            End If

            'set a save default value
            If Trim(value) = "" Then value = "mx"

            If _inifile Is Nothing Then Exit Sub

            _inifile.WertSchreiben("SMTP", "Server", Trim(value), "")
            _servername_TextChangedLock = False
        End If

        Err.Clear()
    End Sub

    'Only numbers are allowed in the textbox
    Private Sub port_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles port.KeyPress
        On Error Resume Next
        If IsNumber(e.KeyChar) = False Then
            ' Setting Handled drops the key, so rejected characters never reach port.Text.
            e.Handled = True
        Else
            e.Handled = False
        End If

        Err.Clear()
    End Sub

    'Port changed
    Private Sub port_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles port.TextChanged
        On Error Resume Next

        Dim value As String

        'exit if form is currently loading
        If _formLoading = True Then Exit Sub

        'exit if function is currently active
        If port_TextChangedLock = True Then Exit Sub

        Err.Clear()

        port_TextChangedLock = True

        ' This is the same Integer round trip as in the tick: "" or "abc" raises an error,
        ' Err.Number is nonzero, and value becomes "".
        value = CType(CType(port.Text, Integer), String)
        If Err.Number <> 0 Then
            Err.Clear()
            value = ""
        End If

        If value = "" Then
            ' This assignment raises TextChanged again, which returns at the lock check.
            port.Text = "25"
            value = "25"
        End If


        If _inifile Is Nothing Then Exit Sub

        _inifile.WertSchreiben("SMTP", "Port", Trim(value), "")
        port_TextChangedLock = False

        Err.Clear()
    End Sub

    'username
    Private Sub username_TextChanged(sender As Object, e As EventArgs) Handles username.TextChanged
        On Error Resume Next

        Dim value As String
        If _formLoading = False Then
            If username_TextChangedLock = False Then

                username_TextChangedLock = True

                value = username.Text

                If _inifile Is Nothing Then Exit Sub

                _inifile.WertSchreiben("Generic", "Username", Trim(value), "")
                username_TextChangedLock = False
            End If
        End If

        Err.Clear()
    End Sub

    'password
    Private Sub password_TextChanged(sender As Object, e As EventArgs) Handles password.TextChanged
        On Error Resume Next

        Dim value As String
        If _formLoading = False Then
            If password_TextChangedLock = False Then

                password_TextChangedLock = True

                value = password.Text

                ' An empty password is stored as "none", not as an empty entry.
                If value = "" Then value = "none"


                If _inifile Is Nothing Then Exit Sub

                _inifile.WertSchreiben("Generic", "Password", Trim(value), "")
                password_TextChangedLock = False
            End If
        End If

        Err.Clear()
    End Sub

    Private Sub SSLToggle_CheckedChanged(sender As Object, e As EventArgs) Handles SSLToggle.CheckedChanged
        On Error Resume Next

        Dim value As String = ""
        If SSLToggle_CheckedChangedLock = False Then
            SSLToggle_CheckedChangedLock = True

            ' The toggle state maps to "1" or "0", the only two UseSSL values the tick accepts.
            If SSLToggle.Checked = True Then
                value = "1"
            Else
                value = "0"
            End If

            If _inifile Is Nothing Then Exit Sub

            _inifile.WertSchreiben("SMTP", "UseSSL", Trim(value), "")
            SSLToggle_CheckedChangedLock = False
        End If

        Err.Clear()
    End Sub

End Class
