Imports System.IO
Imports System.Text

''' <summary>
''' Lets an administrator view and edit one plain-text list file, chosen by the form's ActionType.
''' The title setter or the constructor sets that action, and ConfigFile turns it into a path. On
''' Load a one-shot timer calls ReadConfigContent, which seeds a missing file, cleans and lowercases
''' the text, splits it into _items and binds that array to ListBox1. Add and remove rebuild _items
''' from ListBox1.Items through the array helpers, then rebind. They then call the Save handler with
''' DoSaveWithoutClose set, so every click rewrites the file while the form stays open.
''' </summary>
Public Class ListForm

    ''' <summary>
    ''' Each known value maps to one file name in ConfigFile; with unknown no path is resolved, so
    ''' nothing is read or saved and Save only closes the form.
    ''' </summary>
    Public Enum ActionType
        unknown = 0
        LocalDomains = 1
        LocalIPs = 2
        Endpoints = 3
        DomainWhitelist = 4
        DomainBlacklist = 5
        AutoBlacklist = 6
        IPWhitelist = 7
        IPBlacklist = 8
    End Enum

    ''' <summary>
    ''' Set from the title text or the constructor; read by ConfigFile, by the seeding step and by
    ''' the IP-specific branches of add, remove and read.
    ''' </summary>
    Private _FormAction As ActionType = ActionType.unknown
    ''' <summary>
    ''' Filled from SetupGUI when the form is created; the ConfigFolder property asks SetupGUI again
    ''' while it is empty.
    ''' </summary>
    Private _configFolder As String = SetupGUI.ConfigFolder
    ''' <summary>
    ''' Cached path: once non-blank it is never recomputed, so changing FormAction afterwards does
    ''' not change which file is read or saved.
    ''' </summary>
    Private _ConfigFile As String = ""
    ''' <summary>
    ''' ReadConfigContent acts only while this is blank, so a non-empty file is loaded into the list
    ''' once per form instance.
    ''' </summary>
    Private _ConfigContent As String = ""
    ''' <summary>
    ''' The array bound as ListBox1.DataSource; add and remove replace it with a new array instead
    ''' of editing it in place.
    ''' </summary>
    Private _items As System.Array
    ''' <summary>
    ''' Index to select after a removal; ArrayRemoveElement sets it and -1 means nothing to select.
    ''' </summary>
    Private removedItem As Integer = -1
    ''' <summary>
    ''' When True, the Save handler writes the file but keeps the form open and resets the flag
    ''' itself; add and remove set it around their call.
    ''' </summary>
    Private DoSaveWithoutClose As Boolean = False

    Public ReadOnly Property ConfigFolder As String
        Get
            On Error Resume Next
            If _configFolder = "" Then
                _configFolder = SetupGUI.ConfigFolder
            End If
            Return _configFolder
            Err.Clear()
        End Get
    End Property

    ''' <summary>
    ''' Builds the path only while the cache is blank and the action is known, adding a trailing
    ''' backslash to the folder if it lacks one. For example, folder C:\cfg with Endpoints gives
    ''' C:\cfg\EndDomains.txt. A blank folder leaves the result blank.
    ''' </summary>
    Public ReadOnly Property ConfigFile As String
        Get
            On Error Resume Next
            Dim tmpFolder As String = ""
            If Trim(_ConfigFile) = "" And _FormAction <> ActionType.unknown Then
                tmpFolder = ConfigFolder
                If Trim(tmpFolder) <> "" Then
                    If Strings.Right(tmpFolder, 1) <> "\" Then
                        tmpFolder = tmpFolder & "\"
                    End If
                    Select Case _FormAction
                        Case Is = ActionType.Endpoints
                            _ConfigFile = tmpFolder & "EndDomains.txt"
                        Case Is = ActionType.LocalDomains
                            _ConfigFile = tmpFolder & "LocalDomains.txt"
                        Case Is = ActionType.LocalIPs
                            _ConfigFile = tmpFolder & "LocalIPs.txt"
                        Case Is = ActionType.AutoBlacklist
                            _ConfigFile = tmpFolder & "AutoBlackListMails.txt"
                        Case Is = ActionType.DomainBlacklist
                            _ConfigFile = tmpFolder & "DomainBlackList.txt"
                        Case Is = ActionType.DomainWhitelist
                            _ConfigFile = tmpFolder & "DomainWhiteList.txt"
                        Case Is = ActionType.IPBlacklist
                            _ConfigFile = tmpFolder & "BlacklistedIPs.txt"
                        Case Is = ActionType.IPWhitelist
                            _ConfigFile = tmpFolder & "WhitelistedIPs.txt"
                    End Select
                End If
            End If
            Return _ConfigFile
            Err.Clear()
        End Get
    End Property

    Public Property FormAction As ActionType
        Get
            Return _FormAction
        End Get
        Set(value As ActionType)
            _FormAction = value
        End Set
    End Property

    ''' <summary>
    ''' The getter hides the default caption "ListForm" by blanking it.
    ''' </summary>
    Public Property ListFormTitle As String
        Get
            On Error Resume Next
            If Trim(LCase(Me.Text)) = "listform" Then Me.Text = ""
            Return Me.Text
        End Get
        Set(value As String)
            On Error Resume Next
            ' Matching is done on the lowercased, trimmed title, while the caption keeps the text
            ' as given.
            Dim tmpString As String = LCase(Trim(value))
            Me.Text = value
            ' Every check runs in turn, so when several phrases match, the last one wins. For
            ' example, "Local Domains Endpoint" ends as Endpoints, because the endpoint check
            ' comes last. A title matching nothing leaves FormAction unchanged.
            If InStr(tmpString, "localdomain") > 0 Then FormAction = ActionType.LocalDomains
            If InStr(tmpString, LCase("Local Domains")) > 0 Then FormAction = ActionType.LocalDomains
            If InStr(tmpString, LCase("Local IPs")) > 0 Then FormAction = ActionType.LocalIPs
            If InStr(tmpString, LCase("Endpoint Domains")) > 0 Then FormAction = ActionType.Endpoints
            If InStr(tmpString, LCase("Domain Whitelist")) > 0 Then FormAction = ActionType.DomainWhitelist
            If InStr(tmpString, LCase("Domain Blacklist")) > 0 Then FormAction = ActionType.DomainBlacklist
            If InStr(tmpString, LCase("IP Whitelist")) > 0 Then FormAction = ActionType.IPWhitelist
            If InStr(tmpString, LCase("IP Blacklist")) > 0 Then FormAction = ActionType.IPBlacklist
            If InStr(tmpString, LCase("Autoblacklisting Mails")) > 0 Then FormAction = ActionType.AutoBlacklist
            '---------------------------------------------------------------------------
            If InStr(tmpString, "localip") > 0 Then FormAction = ActionType.LocalIPs
            If InStr(tmpString, "endpoint") > 0 Then FormAction = ActionType.Endpoints
        End Set
    End Property

    ''' <summary>
    ''' The title is parsed first, so an explicit FAction other than unknown overrides whatever the
    ''' title implied.
    ''' </summary>
    Public Sub New(Optional ByVal FormTitle As String = "", Optional ByVal FAction As ActionType = ActionType.unknown)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ListFormTitle = FormTitle
        If FAction <> ActionType.unknown Then
            FormAction = FAction
        End If
    End Sub

    Private Sub ListForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        If Trim(LCase(Me.Text)) = "listform" Then Me.Text = ""
        ' Position and size come from SetupGUI, overriding the designer layout.
        ListBox1.Location = SetupGUI.LeftListBoxPosition
        ListBox1.Size = SetupGUI.LeftListBoxSize
        ' Disabling before re-enabling restarts the interval, and the file read waits for the
        ' first tick, after Load has returned.
        Timer1.Enabled = False
        Timer1.Interval = 50
        Timer1.Enabled = True
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Runs only while the action is known and no content has been loaded yet, and only when both
    ''' the folder and the file path resolve.
    ''' </summary>
    Private Sub ReadConfigContent()
        On Error Resume Next
        Dim tmpFile As String = ""
        Dim tmpLoop As Integer = 0
        Dim tmpValue As String = ""
        If _FormAction <> ActionType.unknown And Trim(_ConfigContent) = "" Then
            tmpFile = ConfigFolder
            If tmpFile <> "" Then
                tmpFile = ConfigFile
                If tmpFile <> "" Then
                    ' A missing file is first written with default entries for its list type.
                    ' AutoBlacklist and IPBlacklist get no defaults, so their files stay absent
                    ' until the first save.
                    If Not File.Exists(tmpFile) Then
                        If _FormAction = ActionType.LocalDomains Then
                            tmpValue = Replace(tmpValue, ",,", ",")
                            ' Takes the comma-separated value from PlainHelper with one fixed
                            ' domain appended, then turns the commas into line breaks. An empty
                            ' helper value leaves a leading comma, which becomes a leading line
                            ' break that the read step strips.
                            tmpValue = PlainHelper.LocalDomains_CSR & ",selravio.local"
                            If tmpValue <> "" Then
                                tmpValue = Replace(tmpValue, ",,", ",")
                                tmpValue = Replace(tmpValue, ",", vbNewLine)
                                File.WriteAllText(tmpFile, tmpValue)
                            End If
                        End If
                        If _FormAction = ActionType.LocalIPs Then
                            tmpValue = PlainHelper.IPs_CSR & ",127.0.0.1"
                            If tmpValue <> "" Then
                                tmpValue = Replace(tmpValue, ",,", ",")
                                tmpValue = Replace(tmpValue, ",", vbNewLine)
                                File.WriteAllText(tmpFile, tmpValue)
                            End If
                        End If
                        If _FormAction = ActionType.IPWhitelist Then
                            ' These defaults are already separated by line breaks, so the comma
                            ' replacements below change nothing.
                            tmpValue = "203.0.113.88" & vbNewLine & "203.0.113"
                            If tmpValue <> "" Then
                                tmpValue = Replace(tmpValue, ",,", ",")
                                tmpValue = Replace(tmpValue, ",", vbNewLine)
                                File.WriteAllText(tmpFile, tmpValue)
                            End If
                        End If
                        If _FormAction = ActionType.DomainWhitelist Then
                            tmpValue = "selravio.com" & vbNewLine & "pelvalix.de" & vbNewLine & "partnerhost.example"
                            If tmpValue <> "" Then
                                tmpValue = Replace(tmpValue, ",,", ",")
                                tmpValue = Replace(tmpValue, ",", vbNewLine)
                                File.WriteAllText(tmpFile, tmpValue)
                            End If
                        End If
                        If _FormAction = ActionType.Endpoints Then
                            tmpValue = "selravio.end"
                            If tmpValue <> "" Then
                                tmpValue = Replace(tmpValue, ",,", ",")
                                tmpValue = Replace(tmpValue, ",", vbNewLine)
                                File.WriteAllText(tmpFile, tmpValue)
                            End If
                        End If
                        If _FormAction = ActionType.DomainBlacklist Then
                            tmpValue = "123.com" & vbNewLine & "163.com" & vbNewLine & "sex.com"
                            If tmpValue <> "" Then
                                tmpValue = Replace(tmpValue, ",,", ",")
                                tmpValue = Replace(tmpValue, ",", vbNewLine)
                                File.WriteAllText(tmpFile, tmpValue)
                            End If
                        End If

                    End If
                    ' Runs whether the file already existed or was just seeded. An empty file
                    ' leaves _items unset and the list empty.
                    If File.Exists(tmpFile) Then
                        _ConfigContent = File.ReadAllText(tmpFile)
                        If _ConfigContent <> "" Then
                            ' Each Replace pass halves runs of blank lines, for example four line
                            ' breaks become two and then one, so the 50-pass cap is far more than
                            ' real files need.
                            If InStr(_ConfigContent, vbCrLf & vbCrLf) > 0 Then
                                For tmpLoop = 1 To 50
                                    If InStr(_ConfigContent, vbCrLf & vbCrLf) > 0 Then
                                        _ConfigContent = Replace(_ConfigContent, vbCrLf & vbCrLf, vbCrLf)
                                    Else
                                        Exit For
                                    End If
                                Next
                            End If
                            ' Strips only one trailing and one leading line break, so split below
                            ' yields no empty first or last entry.
                            If Strings.Right(_ConfigContent, 2) = vbCrLf Then
                                _ConfigContent = Strings.Left(_ConfigContent, Len(_ConfigContent) - 2)
                            End If
                            If Strings.Left(_ConfigContent, 2) = vbCrLf Then
                                _ConfigContent = Strings.Right(_ConfigContent, Len(_ConfigContent) - 2)
                            End If
                            _ConfigContent = Trim(LCase(_ConfigContent))
                            ' Entries are split on CRLF only, so a file with bare LF line ends
                            ' loads as a single entry. Trim above removes spaces around the whole
                            ' text, not around each line.
                            _items = Split(_ConfigContent, vbCrLf)
                            If _FormAction = ActionType.LocalIPs Or _
                                _FormAction = ActionType.IPBlacklist Or _
                                _FormAction = ActionType.IPWhitelist Then
                                ' Stored IPs are padded so they compare equal to the padded form
                                ' that add and remove build from the input box.
                                NormaliseIPs(_items)
                            End If
                            ListBox1.DataSource = _items
                        End If

                    End If
                End If
            End If
        End If
    End Sub

    Private Sub NormaliseIPs(ByRef IParray As Array) ' Assumes 255.255.255.255 format, adds leading 0s
        On Error Resume Next
        Dim tmpArrayCounter As Integer = 0
        Dim tmpArrayCounter2 As Integer = 0
        Dim tmpParts() As String = {}
        Dim tmpValue As String = ""
        If IParray.Length > 0 Then
            If Err.Number = 0 Then
                tmpArrayCounter = 0
                For Each tmpValue In IParray
                    tmpValue = Trim(tmpValue)
                    If tmpValue <> "" Then
                        If Strings.Left(tmpValue, 1) = "." Then
                            tmpValue = Strings.Right(tmpValue, Len(tmpValue) - 1)
                        End If
                        If Strings.Right(tmpValue, 1) = "." Then
                            tmpValue = Strings.Left(tmpValue, Len(tmpValue) - 1)
                        End If
                        If InStr(tmpValue, ".") > 0 Then
                            tmpParts = Split(tmpValue, ".")
                            For tmpArrayCounter2 = 0 To tmpParts.Length - 1
                                tmpParts(tmpArrayCounter2) = Strings.Right("000" & tmpParts(tmpArrayCounter2), 3)
                            Next
                            tmpValue = Join(tmpParts, ".")
                        Else
                            tmpValue = Strings.Right("000" & tmpValue, 3)
                        End If
                        IParray.SetValue(tmpValue, tmpArrayCounter)
                    End If
                    ' The counter advances for blank entries too, so each write lands at the index
                    ' it was read from.
                    tmpArrayCounter += 1
                Next
            End If
        End If
        Err.Clear()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        On Error Resume Next
        ' Stopping the timer first makes it a one-shot, so the file is read only once.
        Timer1.Enabled = False
        ReadConfigContent()
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Serves as both Save &amp; Close and the save step after add and remove. It writes the
    ''' current list items, joined by CRLF, lowercased and trimmed, to the config file. When the
    ''' path is blank nothing is written but the form still closes unless DoSaveWithoutClose is set.
    ''' </summary>
    Private Sub SaveAndClose_Click(sender As Object, e As EventArgs) Handles SaveAndClose.Click
        On Error Resume Next
        Dim tmpArray() As String = {}
        Dim tmpValue As String = ""
        Dim tmpFile As String = ""
        tmpFile = ""
        If ConfigFile <> "" Then
            tmpFile = ConfigFile
            If tmpFile <> "" Then
                ' get Listbox items
                If ListBox1.Items.Count > 0 Then
                    Array.Resize(tmpArray, ListBox1.Items.Count)
                    ' Items are copied into a string array, which holds because the bound source
                    ' is always an array of strings.
                    ListBox1.Items.CopyTo(tmpArray, 0)
                    If tmpArray.Length > -1 Then
                        tmpValue = LCase(Trim(Join(tmpArray, vbCrLf)))
                        ' If every item is blank, the joined text is blank and the existing file
                        ' is left untouched.
                        If Trim(tmpValue) <> "" Then
                            ' Only paths ending in .txt are deleted or written; all names
                            ' ConfigFile builds qualify.
                            If Strings.Right(LCase(tmpFile), 4) = ".txt" Then
                                ' save content to file
                                If File.Exists(tmpFile) Then
                                    File.Delete(tmpFile)
                                End If
                                If Not File.Exists(tmpFile) Then
                                    ' ASCII encoding turns any non-ASCII character into a question
                                    ' mark in the saved file.
                                    File.WriteAllText(tmpFile, tmpValue, Encoding.ASCII)
                                End If
                            End If
                        End If
                    End If
                Else
                    ' An emptied list still replaces the file with an empty one, so the removals
                    ' persist.
                    If Strings.Right(LCase(tmpFile), 4) = ".txt" Then
                        If File.Exists(tmpFile) Then
                            File.Delete(tmpFile)
                        End If
                        If Not File.Exists(tmpFile) Then
                            File.WriteAllText(tmpFile, "", Encoding.ASCII)
                        End If
                    End If
                End If
            End If
        End If
        If Not DoSaveWithoutClose Then
            Me.Close()
        Else
            DoSaveWithoutClose = False
        End If
        Err.Clear()
    End Sub

    ''' <summary>
    ''' The Enabled check with its disable and re-enable keeps the handler from acting while it is
    ''' already disabled. The input loses surrounding spaces and one dot at each end before
    ''' matching.
    ''' </summary>
    Private Sub removefrom_Click(sender As Object, e As EventArgs) Handles removefrom.Click
        On Error Resume Next
        Dim IParray() As String = {}
        Dim tmpLoop As Integer = 0
        tmpLoop = 0
        If removefrom.Enabled Then
            removefrom.Enabled = False
            databox.Text = Trim(databox.Text)
            If Trim(databox.Text) <> "" Then
                If Strings.Right(databox.Text, 1) = "." Then
                    databox.Text = Strings.Left(databox.Text, Len(databox.Text) - 1)
                End If
                If Strings.Left(databox.Text, 1) = "." Then
                    databox.Text = Strings.Right(databox.Text, Len(databox.Text) - 1)
                End If
            End If
            If Trim(databox.Text) <> "" Then
                If _FormAction = ActionType.LocalIPs Or _
                    _FormAction = ActionType.IPBlacklist Or _
                    _FormAction = ActionType.IPWhitelist Then
                    ' Input that PlainHelper rejects is cleared, leaving IParray empty, so the
                    ' join below yields blank text and nothing is removed.
                    If Not PlainHelper.ISValidIP(databox.Text) Then
                        databox.Text = ""
                    End If
                    If Trim(databox.Text) <> "" Then
                        IParray = Split(databox.Text, ".")
                    End If
                    tmpLoop = 0
                    For Each tmpvalue In IParray
                        If Trim(tmpvalue) <> "" Then
                            tmpvalue = Strings.Right("000" & tmpvalue, 3)
                            IParray(tmpLoop) = tmpvalue
                        End If
                        tmpLoop += 1
                    Next
                    databox.Text = Join(IParray, ".")
                End If
                If Trim(databox.Text) <> "" Then
                    ' The list holds lowercased entries, so the check lowercases the input;
                    ' removedItem is reset first so the helper can record a fresh index.
                    If ListBox1.Items.Contains(LCase(Trim(databox.Text))) Then
                        removedItem = -1
                        ArrayRemoveElement(_items, databox.Text)
                        ListBox1.DataSource = _items
                        databox.Text = ""
                    End If
                End If
            End If
            ' Selects the neighbour that ArrayRemoveElement recorded, so the highlight stays near
            ' the removed entry.
            If removedItem > -1 Then
                ListBox1.SelectedIndex = removedItem
                removedItem = -1
            End If
            ' Saves without closing whether or not anything was removed, so each click rewrites
            ' the file.
            DoSaveWithoutClose = True
            SaveAndClose_Click(sender, e)
            DoSaveWithoutClose = False
            ' Re-enabled here regardless of the input text; TextChanged changes the buttons again
            ' only when the text next changes.
            removefrom.Enabled = True
        End If
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Mirrors removefrom_Click: it uses the same re-entry guard, dot trimming and IP padding, then
    ''' appends the value when it is not already listed and saves without closing.
    ''' </summary>
    Private Sub add2list_Click(sender As Object, e As EventArgs) Handles add2list.Click
        On Error Resume Next
        Dim IParray() As String = {}
        Dim tmpLoop As Integer = 0
        Dim tmpValue As String = ""
        Dim tmpIndex As Integer = -1
        tmpLoop = 0
        tmpValue = ""
        tmpIndex = -1
        If add2list.Enabled Then
            add2list.Enabled = False
            databox.Text = Trim(databox.Text)
            ' Keeps the input as typed, before dot stripping and padding, for finding and
            ' selecting the entry afterwards.
            tmpValue = databox.Text
            If Trim(databox.Text) <> "" Then
                If Strings.Right(databox.Text, 1) = "." Then
                    databox.Text = Strings.Left(databox.Text, Len(databox.Text) - 1)
                End If
                If Strings.Left(databox.Text, 1) = "." Then
                    databox.Text = Strings.Right(databox.Text, Len(databox.Text) - 1)
                End If
            End If
            If Trim(databox.Text) <> "" Then
                If _FormAction = ActionType.LocalIPs Or _
                    _FormAction = ActionType.IPBlacklist Or _
                    _FormAction = ActionType.IPWhitelist Then
                    If Not PlainHelper.ISValidIP(databox.Text) Then
                        databox.Text = ""
                    End If
                    If Trim(databox.Text) <> "" Then
                        IParray = Split(databox.Text, ".")
                    End If
                    tmpLoop = 0
                    For Each tmpPart As String In IParray
                        If Trim(tmpPart) <> "" Then
                            tmpPart = Strings.Right("000" & tmpPart, 3)
                            IParray(tmpLoop) = tmpPart
                        End If
                        tmpLoop += 1
                    Next
                    databox.Text = Join(IParray, ".")
                End If
                If Trim(databox.Text) <> "" Then
                    ' Duplicates are not added; the text then stays in the box and the existing
                    ' entry is selected below.
                    If Not ListBox1.Items.Contains(LCase(Trim(databox.Text))) Then
                        ArrayAddElement(_items, LCase(databox.Text))
                        ListBox1.DataSource = _items
                        databox.Text = ""
                    End If
                    If ListBox1.Items.Count > 0 And tmpValue <> "" Then
                        tmpLoop = 0
                        For tmpLoop = 0 To ListBox1.Items.Count - 1
                            ' Compares against the text as typed, so an entry is reselected only
                            ' when its stored form equals the input, as with a plain domain.
                            If LCase(Trim(ListBox1.Items(tmpLoop).ToString)) = LCase(Trim(tmpValue)) Then
                                tmpIndex = tmpLoop
                                Exit For
                            End If
                        Next
                        If tmpIndex > -1 Then
                            ListBox1.SelectedIndex = tmpIndex
                        End If
                    End If
                End If
            End If
            DoSaveWithoutClose = True
            SaveAndClose_Click(sender, e)
            DoSaveWithoutClose = False
            add2list.Enabled = True
        End If
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Works from ListBox1.Items, not from the contents of ExistingArray, whose length only gates
    ''' the work. Every entry equal to RemoveValue, ignoring case and spaces, is blanked and
    ''' counted. The first match sets removedItem to its own index, or to the one before it when it
    ''' is the last item. For example, removing c from a, b, c records 1 so b gets selected.
    ''' </summary>
    Private Sub ArrayRemoveElement(ByRef ExistingArray As Array, ByRef RemoveValue As String)
        On Error Resume Next
        Dim TmpEmpty() As String = {}
        Dim tmpCounter As Integer = 0
        Dim tmpArray() As String = {}
        Dim CurrentValue As String = ""
        Dim CurrentVariant As Integer = 0
        If ExistingArray Is Nothing Then
            Array.Resize(TmpEmpty, 0)
            ExistingArray = TmpEmpty
        End If
        ' Empty lists and blank values skip the rebuild and leave ExistingArray unchanged.
        If ExistingArray.Length > 0 And Trim(RemoveValue) <> "" Then

            Array.Resize(TmpEmpty, ListBox1.Items.Count)
            ListBox1.Items.CopyTo(TmpEmpty, 0)
            If TmpEmpty.Length > 0 Then
                For tmpCounter = LBound(TmpEmpty) To UBound(TmpEmpty)
                    CurrentValue = Trim(LCase(TmpEmpty(tmpCounter)))
                    If CurrentValue = LCase(Trim(RemoveValue)) Then
                        If removedItem < 0 Then
                            If tmpCounter >= ListBox1.Items.Count - 1 Then
                                If removedItem < 0 Then
                                    removedItem = tmpCounter - 1
                                End If
                            Else
                                If removedItem < 0 Then
                                    removedItem = tmpCounter
                                End If
                            End If
                        End If
                        TmpEmpty(tmpCounter) = ""
                        CurrentVariant += 1
                    End If
                Next
            End If
            If TmpEmpty.Length > 0 And CurrentVariant > 0 Then
                ' When every entry was blanked, tmpArray stays empty and the list ends up empty.
                If Trim(Replace(Join(TmpEmpty, ""), " ", "")) <> "" Then
                    ' The new array is sized to the item count minus the matches, and only
                    ' non-blank entries are copied in, keeping their order.
                    Array.Resize(tmpArray, ListBox1.Items.Count - CurrentVariant)
                    tmpCounter = 0
                    For Each tmpVariant In TmpEmpty
                        If Trim(tmpVariant) <> "" Then
                            tmpArray(tmpCounter) = tmpVariant
                            tmpCounter = tmpCounter + 1
                        End If
                        Select Case tmpCounter
                            Case Is >= tmpArray.Length
                                Exit For
                        End Select
                    Next
                End If
            End If
            ExistingArray = tmpArray
        End If
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Builds a new array one longer than ExistingArray, filled from ListBox1.Items with NewValue
    ''' last. This relies on the list showing exactly the bound array. A list that was never bound,
    ''' such as a missing file, starts from an empty array, so the first add yields one entry.
    ''' </summary>
    Private Sub ArrayAddElement(ByRef ExistingArray As Array, ByRef NewValue As String)
        On Error Resume Next
        Dim TmpEmpty() As String = {}

        If ExistingArray Is Nothing Then
            Array.Resize(TmpEmpty, 0)
            ExistingArray = TmpEmpty
        End If
        If ExistingArray.Length > -1 And Trim(NewValue) <> "" Then
            If Err.Number = 0 Then
                Array.Resize(TmpEmpty, ExistingArray.Length + 1)
                ListBox1.Items.CopyTo(TmpEmpty, 0)
                TmpEmpty(TmpEmpty.Length - 1) = NewValue
                ExistingArray = TmpEmpty
            End If
        End If
    End Sub

    ''' <summary>
    ''' With no selection the index is -1; the resulting error is swallowed and the text stays as it
    ''' was.
    ''' </summary>
    Private Sub ListBox1_Click(sender As Object, e As EventArgs) Handles ListBox1.Click
        On Error Resume Next
        databox.Text = ListBox1.Items.Item(ListBox1.SelectedIndex)
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Both buttons are usable only while the box holds non-blank text.
    ''' </summary>
    Private Sub databox_TextChanged(sender As Object, e As EventArgs) Handles databox.TextChanged
        On Error Resume Next
        If Trim(databox.Text) = "" Then
            removefrom.Enabled = False
            add2list.Enabled = False
        Else
            removefrom.Enabled = True
            add2list.Enabled = True
        End If
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Routes selection changes, including keyboard moves, through the click handler so the box
    ''' always shows the selected entry.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        On Error Resume Next
        ListBox1_Click(sender, e)
        Err.Clear()
    End Sub
End Class
