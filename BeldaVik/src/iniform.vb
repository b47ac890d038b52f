Imports System.IO
Imports System.Web

''' <summary>
''' Each ActionType selects one INI file and section, which are listed in ListBox1 and edited
''' through the ItemName and ItemValue boxes. Every handler runs under On Error Resume Next, so a
''' failing step is skipped and the handler carries on with the next line.
''' </summary>
Public Class iniform


#Region "Variables"
    Const ServerLabel As String = "Server to be added, edited or removed:"
    Const FirstLabelDomain As String = "Domain to be added, edited or removed:"
    Const ServerLabelUser As String = "User to be added, edited or removed:"
    Const ServerLabelLibID As String = "eMail to be added, edited or removed:"
    Const ServerLibID As String = "Libray ID:"
    Const MapStr1 As String = "Source Domain or eMail:"
    Const MapStr2 As String = "Mapped to Domain or eMail:"
    ''' <summary>
    ''' This is only a default. The ConfigFile getter sets it to "Mapping" or "WebID" when it first
    ''' builds the path, and LoadData exits while it is blank.
    ''' </summary>
    Dim _Section As String = "Mapping"
    ''' <summary>
    ''' This is copied from SetupGUI when the form is built. The ConfigFolder property copies it
    ''' again if it is still empty when first read.
    ''' </summary>
    Dim _configFolder As String = SetupGUI.ConfigFolder
    Dim _hostconfigFolder As String = SetupGUI.HostConfigFolder

    Dim _FormAction As ActionType = ActionType.unknown

    ''' <summary>
    ''' This is cached after the first non-empty build in ConfigFile and never rebuilt. A later
    ''' change of FormAction keeps the first file path.
    ''' </summary>
    Dim _ConfigFile As String = ""

    ''' <summary>
    ''' This is created only by the FormAction setter. While it is Nothing, LoadData returns at once
    ''' and the list stays empty.
    ''' </summary>
    Dim _inifile As INIDatei = Nothing
    Dim _items As Array
    Dim serverform As server = Nothing

    ''' <summary>
    ''' This holds the key of the entry last picked in the list. For LibraryIDs the key is the ID
    ''' shown in ItemValue; in every other mode it is the name in ItemName. Remove and add use it to
    ''' know which key to delete.
    ''' </summary>
    Dim LastListBoxValue As String = ""
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' The getter blanks the designer's default caption "iniform" (any case, with surrounding
    ''' spaces), so an untitled form reports an empty title.
    ''' </summary>
    Public Property ListFormTitle As String
        Get
            'Ergebnis ermitteln
            On Error Resume Next
            If Trim(LCase(Me.Text)) = "iniform" Then Me.Text = ""
            Err.Clear()
            Return Me.Text
        End Get
        Set(value As String)
            On Error Resume Next
            Dim newtext As String = LCase(Trim(value))
            Me.Text = value
            Err.Clear()
        End Set
    End Property

    ''' <summary>
    ''' The list's position and size come from SetupGUI at load. LoadData is not called here; it
    ''' runs on the first Timer1 tick, 50 ms after Load returns.
    ''' </summary>
    Private Sub iniform_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        Me.Timer1.Enabled = False
        Me.Timer1.Interval = 50
        Me.ListBox1.Location = SetupGUI.LeftListBoxPosition
        Me.ListBox1.Size = SetupGUI.LeftListBoxSize
        If Trim(LCase(Me.Text)) = "iniform" Then Me.Text = ""
        Me.Timer1.Interval = 50
        Me.Timer1.Enabled = True
        Err.Clear()
    End Sub


    Public ReadOnly Property ConfigFolder As String
        Get
            On Error Resume Next
            If _configFolder = "" Then
                _configFolder = SetupGUI.ConfigFolder
            End If
            Return _configFolder
        End Get

    End Property
    ''' <summary>
    ''' Reading this property also resets both labels and the EditServer visibility as a side
    ''' effect. ConfigFile, LoadData and the click handlers read it often, so the labels always
    ''' follow _FormAction. For unknown, no case matches and the designer texts stay.
    ''' </summary>
    Public Property FormAction As ActionType
        Get
            Select Case _FormAction
                Case ActionType.ServerByDomain
                    Me.ItemValueLabel.Text = ServerLabel
                    Me.ItemNameLabel.Text = FirstLabelDomain
                    Me.EditServer.Visible = True
                Case ActionType.ServerByUser
                    Me.ItemValueLabel.Text = ServerLabel
                    Me.ItemNameLabel.Text = ServerLabelUser
                    Me.EditServer.Visible = True
                Case ActionType.LibraryIDs
                    Me.ItemNameLabel.Text = ServerLabelLibID
                    Me.ItemValueLabel.Text = ServerLibID
                    Me.EditServer.Visible = False
                Case ActionType.UserMapping
                    Me.ItemNameLabel.Text = MapStr1
                    Me.ItemValueLabel.Text = MapStr2
                    Me.EditServer.Visible = False
            End Select
            Return _FormAction
        End Get
        Set(value As ActionType)
            ' The order matters here. _FormAction must be stored before ConfigFile is read,
            ' because ConfigFile picks the file name from FormAction. Example: with ConfigFolder
            ' "C:\cfg" and ServerByDomain, ConfigFile gives "C:\cfg\ServerByDomain.ini", which
            ' contains ".ini", so an INIDatei is opened on it.
            On Error Resume Next

            Dim configfile As String = ""
            Me._inifile = Nothing
            Me._FormAction = value
            Select Case value
                Case ActionType.ServerByDomain
                    Me.ItemValueLabel.Text = ServerLabel
                    Me.ItemNameLabel.Text = FirstLabelDomain
                    Me.EditServer.Visible = True
                Case ActionType.ServerByUser
                    Me.ItemValueLabel.Text = ServerLabel
                    Me.ItemNameLabel.Text = ServerLabelUser
                    Me.EditServer.Visible = True
                Case ActionType.LibraryIDs
                    Me.ItemNameLabel.Text = ServerLabelLibID
                    Me.ItemValueLabel.Text = ServerLibID
                    Me.EditServer.Visible = False
                Case ActionType.UserMapping
                    Me.ItemNameLabel.Text = MapStr1
                    Me.ItemValueLabel.Text = MapStr2
                    Me.EditServer.Visible = False
            End Select
            configfile = Me.ConfigFile
            If Trim(configfile) <> "" Then
                If InStr(LCase(configfile), ".ini") > 0 Then
                    Me._inifile = New INIDatei(configfile, False, False, Nothing)
                End If
            End If
            Err.Clear()
        End Set
    End Property
#End Region


    ''' <summary>
    ''' InitializeComponent has to run first, because the title and FormAction setters write to
    ''' controls it creates. With FAction left as unknown, no INI file is opened and the list stays
    ''' empty.
    ''' </summary>
    Public Sub New(Optional ByVal FormTitle As String = "", _
                   Optional ByVal FAction As ActionType = ActionType.unknown)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Code nach InitializeComponent() hinzufügen.
        On Error Resume Next
        Me.ListFormTitle = FormTitle
        If FAction <> ActionType.unknown Then
            Me.FormAction = FAction
        End If
        Err.Clear()

    End Sub


    Public ReadOnly Property ConfigFile As String
        Get
            On Error Resume Next
            Dim retVal As String = ""
            ' A path is only built once, and only when the mode is known and the folder is not
            ' blank. Otherwise the cached value, which may be "", is returned.
            If (Trim(Me._ConfigFile) = "" And Me.FormAction <> ActionType.unknown) Then
                retVal = Me.ConfigFolder
                If Trim(retVal) <> "" Then
                    ' A trailing backslash is added so the file name can be appended. For example,
                    ' "C:\cfg" becomes "C:\cfg\".
                    If Strings.Right(retVal, 1) <> "\" Then retVal = retVal & "\"
                    Select Case Me.FormAction
                        Case ActionType.ServerByDomain
                            Me._ConfigFile = retVal & "ServerByDomain.ini"
                            Me._Section = "Mapping"
                        Case ActionType.ServerByUser
                            Me._ConfigFile = retVal & "ServerByUser.ini"
                            Me._Section = "Mapping"
                        Case ActionType.UserMapping
                            Me._ConfigFile = retVal & "UserMapping.ini"
                            Me._Section = "Mapping"
                        Case ActionType.LibraryIDs
                            Me._ConfigFile = retVal & "WebIDs.ini"
                            Me._Section = "WebID"
                    End Select
                End If
            End If
            Return Me._ConfigFile         'Ergebnis ermitteln
        End Get
    End Property
    ''' <summary>
    ''' Timer1 acts as a one-shot: it is disabled before LoadData, so the list loads once per
    ''' enabling.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        On Error Resume Next
        Me.Timer1.Enabled = False
        LoadData()
    End Sub

    ''' <summary>
    ''' This fills ListBox1 from every entry that ValueList returns for _Section in the current
    ''' file. In LibraryIDs mode it keeps only some entries. Add and remove call it again after each
    ''' write, to show the file's new contents.
    ''' </summary>
    Private Sub LoadData()
        On Error Resume Next
        Dim templist() As String = {}
        Dim retList() As String = {}
        Dim i As Integer = 0
        Dim ReaderObj As StreamReader = Nothing

        If Me._inifile Is Nothing Then Exit Sub
        If Trim(Me._Section) = "" Then Exit Sub
        templist = Me._inifile.ValueList(Me._Section, ConfigFile, ReaderObj)
        If Me.FormAction = ActionType.LibraryIDs Then
            If templist.Length > 0 Then
                System.Array.Resize(retList, 0)
                For i = LBound(templist) To UBound(templist)
                    templist(i) = LCase(Trim(templist(i)))
                    If templist(i) <> "" Then
                        If Len(templist(i)) <> 32 And InStr(templist(i), "@") = 0 Then
                            System.Array.Resize(retList, retList.Length + 1)
                            retList(retList.Length - 1) = templist(i)
                        End If
                    End If
                Next
                templist = retList
            End If
        End If
        ' Both branches rebind the DataSource, so the list always shows the latest array, even
        ' when it is empty.
        If (templist.Length > 0) Then
            ' wir speichern die Arrays zwischen und nehmen das erste Item als Default
            '
            Me._items = templist
            Me.ListBox1.DataSource = Me._items
        Else
            Me.ListBox1.Items.Clear()

            Me._items = templist
            Me.ListBox1.DataSource = Me._items
        End If

        Err.Clear()
    End Sub

    ''' <summary>
    ''' This copies the selected entry into the edit boxes. In LibraryIDs mode the list shows IDs:
    ''' the ID goes to ItemValue, and the WertLesen result for that ID, read with a 10240 buffer
    ''' size, goes to ItemName. In the other modes the list item is the key in ItemName and its
    ''' result fills ItemValue. Both texts are lower-cased.
    ''' </summary>
    Private Sub ListBox1_Click(sender As Object, e As EventArgs) Handles ListBox1.Click
        'Ergebnis ermitteln
        On Error Resume Next
        Dim reader As StreamReader
        Dim dummy As String
        If Me.FormAction = ActionType.LibraryIDs Then
            Me.ItemValue.Text = LCase(Trim(CStr(Me.ListBox1.Items(Me.ListBox1.SelectedIndex()))))

            reader = Nothing
            dummy = ""
            Me.ItemName.Text = LCase(Trim(Me._inifile.WertLesen(Me._Section, _
                                                          Me.ItemValue.Text, _
                                                          "", _
                                                          10240, _
                                                          reader, _
                                                          dummy)))
            Me.LastListBoxValue = Me.ItemValue.Text
        Else
            Me.ItemName.Text = LCase(Trim(CStr(Me.ListBox1.Items(Me.ListBox1.SelectedIndex()))))

            reader = Nothing
            dummy = ""
            Me.ItemValue.Text = LCase(Trim(Me._inifile.WertLesen(Me._Section, _
                                                          Me.ItemName.Text, _
                                                          "", _
                                                          10240, _
                                                          reader, _
                                                          dummy)))
            Me.LastListBoxValue = Me.ItemName.Text

        End If

        ' In ServerByUser mode a key without "@" is not shown at all. Both boxes are cleared, and
        ' ItemName_TextChanged then disables the buttons.
        If Me.FormAction = ActionType.ServerByUser Then
            ' in itemname must be a email address
            If InStr(ItemName.Text, "@") < 1 Then
                ItemValue.Text = ""
                ItemName.Text = ""
            End If
        End If
        Err.Clear()
    End Sub

    ''' <summary>
    ''' This deletes the selected key from the file and reloads the list, then tries to keep a
    ''' sensible selection.
    ''' </summary>
    Private Sub removefrom_Click(sender As Object, e As EventArgs) Handles removefrom.Click
        ' Ergebnis ermitteln
        On Error Resume Next
        Dim x As Integer = Me.ListBox1.SelectedIndex()
        Dim newSelection As String = ""
        Dim i As Integer = 0
        Me.ItemName.Text = Trim(Me.ItemName.Text)
        ' The neighbour to select afterwards is taken now, before the list changes. It is the item
        ' above the removed one, or the item below it when the first item is removed. Example:
        ' removing index 3 remembers item 2; removing index 0 remembers item 1.
        If Me.ListBox1.SelectedIndex > 0 Then
            newSelection = Me.ListBox1.Items(Me.ListBox1.SelectedIndex - 1).ToString
        Else
            newSelection = Me.ListBox1.Items(Me.ListBox1.SelectedIndex + 1).ToString
        End If
        If Trim(Me.ItemName.Text) <> "" Then
            If Me.FormAction = ActionType.LibraryIDs Then
                ' In LibraryIDs mode the key is the ID remembered on the last click, not the
                ' e-mail address in ItemName.
                If Me.LastListBoxValue <> "" Then
                    _inifile.SchlüsselLöschen(Me._Section, Me.LastListBoxValue)
                End If
            Else
                _inifile.SchlüsselLöschen(Me._Section, Me.ItemName.Text)
            End If
            Me.LoadData()
            Me.ItemValue.Text = ""
            Me.ItemName.Text = ""

            ' Only LibraryIDs searches the reloaded list for the remembered neighbour. Other modes
            ' reuse the old index, which now holds the entry that moved up into the removed slot.
            ' Example: after removing index 3, index 3 shows the former item 4.
            If Me.FormAction = ActionType.LibraryIDs Then
                If newSelection <> "" Then
                    If Me.ListBox1.Items.Count > 0 Then
                        For i = 0 To Me.ListBox1.Items.Count - 1
                            If Trim(LCase(Me.ListBox1.Items(i).ToString)) = LCase(Trim(newSelection)) Then
                                x = i
                                Exit For
                            End If
                        Next

                    End If
                End If
            End If
            Me.ListBox1.SelectedIndex = x
        End If

        Err.Clear()
        Exit Sub

    End Sub

    ''' <summary>
    ''' This writes the edit boxes to the file as one entry, reloads the list, and reselects what
    ''' was highlighted before. Both boxes must be non-empty.
    ''' </summary>
    Private Sub add2list_Click(sender As Object, e As EventArgs) Handles add2list.Click
        ' Ergebnis ermitteln
        On Error Resume Next
        Dim oldSelection As String = LCase(Trim(Me.ListBox1.Text))
        Dim value As String = ""
        Me.ItemValue.Text = Trim(Me.ItemValue.Text)
        Me.ItemName.Text = Trim(Me.ItemName.Text)
        If Trim(Me.ItemValue.Text) <> "" And Trim(Me.ItemName.Text) <> "" Then
            ' In LibraryIDs mode the ID in ItemValue is the key and the e-mail in ItemName is the
            ' value, so the e-mail must contain "@"; otherwise nothing is written. WertLesen is
            ' first called with the e-mail as key. If its result matches the last picked ID, that
            ' ID's entry is written blank and then deleted. Example: the address maps to "lib1"
            ' and the user types "lib2", so "lib1" is removed and "lib2" is written with the
            ' address.
            If Me.FormAction = ActionType.LibraryIDs Then
                value = Trim(Me._inifile.WertLesen(Me._Section, _
                                                   Trim(Me.ItemName.Text), _
                                                          "", _
                                                          10240, _
                                                          Nothing, _
                                                          ""))

                If InStr(LCase(Trim(Me.ItemName.Text)), "@") > 0 Then
                    If value <> "" Then
                        If Me.LastListBoxValue <> "" Then
                            If Trim(LCase(value)) = Trim(LCase(Me.LastListBoxValue)) Then
                                Me._inifile.WertSchreiben(Me._Section, Me.LastListBoxValue, "", "")
                                _inifile.SchlüsselLöschen(Me._Section, Me.LastListBoxValue)

                            End If

                        End If
                    End If
                    Me._inifile.WertSchreiben(Me._Section, LCase(Trim(Me.ItemValue.Text)), LCase(Trim(Me.ItemName.Text)), "")


                End If
            Else
                ' In every other mode the name is the key and the value is the value, both
                ' lower-cased and trimmed. An existing key is overwritten.
                Me._inifile.WertSchreiben(Me._Section, _
                                  LCase(Trim(Me.ItemName.Text)), _
                                  LCase(Trim(Me.ItemValue.Text)), _
                                  "")

            End If



            Me.LoadData()

            ' The old list text is used because the list is rebound during reload, which can
            ' change the selected item.
            If Trim(oldSelection) <> "" Then
                Me.selectItem(oldSelection)
            End If
        End If

        Err.Clear()
    End Sub

    ''' <summary>
    ''' This looks for an exact match, ignoring case, and picks the first one. If nothing matches,
    ''' or the value is blank, the current selection is left unchanged.
    ''' </summary>
    Private Sub selectItem(ByVal value As String)
        ' wir suchen den Eintrag in der Liste und wählen ihn aus
        'Ergebnis ermitteln
        On Error Resume Next
        Dim newindex As Integer = -1
        Dim i As Integer = 0
        value = Trim(LCase(value))
        If Me.ListBox1.Items.Count > 0 And Trim(value) <> "" Then
            For i = 0 To Me.ListBox1.Items.Count() - 1
                If LCase(Me.ListBox1.Items(i).ToString) = value Then
                    newindex = i
                    Exit For
                End If
            Next
        End If
        If newindex <> -1 Then
            Me.ListBox1.SelectedIndex = newindex
        End If
        Err.Clear()

    End Sub

    Private Sub CloseTile_Click(sender As Object, e As EventArgs) Handles CloseTile.Click
        'Ergebnis ermitteln
        Err.Clear()
        Me.Close()
        Err.Clear()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Selection changes from the keyboard, or from code setting SelectedIndex, are passed to the
    ''' click handler. This keeps the edit boxes in step with the list.
    ''' </summary>
    Private Sub ListBox1_SelectedValueChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedValueChanged
        'Ergebnis ermitteln
        On Error Resume Next
        Me.ListBox1_Click(sender, e)
        Err.Clear()
        Exit Sub
    End Sub

    ''' <summary>
    ''' This opens the server form for the server named in ItemValue. Example: host folder
    ''' "D:\hosts" and value "mx1" give "D:\hosts\mx1.ini". The backslash added to _hostconfigFolder
    ''' here is kept for later clicks.
    ''' </summary>
    Private Sub EditServer_Click(sender As Object, e As EventArgs) Handles EditServer.Click
        ' Ergebnis ermitteln
        On Error Resume Next
        Dim hostconfigfile As String = ""
        If Me._hostconfigFolder <> "" And Trim(Me.ItemValue.Text) <> "" Then
            If Strings.Right(Me._hostconfigFolder, 1) <> "\" Then
                Me._hostconfigFolder = Me._hostconfigFolder & "\"
            End If
            hostconfigfile = Me._hostconfigFolder & Trim(Me.ItemValue.Text) & ".ini"

            On Error Resume Next
            ' This form gives up TopMost while the modal server form is open, so that form can sit
            ' above it. TopMost is restored after ShowDialog returns.
            Me.TopMost = False
            ' Any earlier server form is disposed before a new one is made. On the first click
            ' serverform is Nothing, and On Error Resume Next moves past the failing Dispose.
            Me.serverform.Dispose() : Me.serverform = Nothing : Me.serverform = New server(Trim(Me.ItemValue.Text) & ".ini", hostconfigfile)
            Me.Visible = True
            Me.serverform.TopMost = True
            Me.serverform.ShowDialog()
            Me.TopMost = True
            Err.Clear()
        End If
        Err.Clear()
        Exit Sub

    End Sub

    ''' <summary>
    ''' This sets which buttons are enabled, based on the name box. In ServerByUser mode a name
    ''' without "@" disables both add and remove, and add also needs a non-empty value. A blank name
    ''' disables all three tiles. ItemValue_TextChanged also sets these flags, keeping the at-sign
    ''' rule for add, so otherwise whichever box changed last decides.
    ''' </summary>
    Private Sub ItemName_TextChanged(sender As Object, e As EventArgs) Handles ItemName.TextChanged
        ' Ergebnis ermitteln
        On Error Resume Next
        If Trim(Me.ItemName.Text) <> "" Then
            If Me.FormAction = ActionType.ServerByUser Then
                If InStr(ItemName.Text, "@") < 1 Then
                    Me.removefrom.Enabled = False
                    Me.add2list.Enabled = False
                Else
                    Me.removefrom.Enabled = True
                    If Trim(Me.ItemValue.Text) <> "" Then Me.add2list.Enabled = True
                End If
            Else
                Me.removefrom.Enabled = True
                Me.add2list.Enabled = True
            End If
        Else
            Me.add2list.Enabled = False
            Me.removefrom.Enabled = False
            Me.EditServer.Enabled = False
        End If
        Err.Clear()
        Exit Sub
    End Sub

    Private Sub ItemValue_TextChanged(sender As Object, e As EventArgs) Handles ItemValue.TextChanged
        'wir sperren die eingabe für das @ zeichen
        '
        'Ergebnis ermitteln
        On Error Resume Next
        ' In LibraryIDs mode the characters @ \ / . and , are stripped from the ID. Each
        ' assignment to Text raises this handler again; the nested run finds nothing left to strip
        ' and sets the buttons. Example: "ab.c@d" becomes "abcd".
        If Me.FormAction = ActionType.LibraryIDs Then
            If InStr(Me.ItemValue.Text, "@") > 0 Then
                Me.ItemValue.Text = Replace(Me.ItemValue.Text, "@", "")
            End If
            If InStr(Me.ItemValue.Text, "\") > 0 Then
                Me.ItemValue.Text = Replace(Me.ItemValue.Text, "\", "")
            End If

            If InStr(Me.ItemValue.Text, "/") > 0 Then
                Me.ItemValue.Text = Replace(Me.ItemValue.Text, "/", "")
            End If
            If InStr(Me.ItemValue.Text, ".") > 0 Then
                Me.ItemValue.Text = Replace(Me.ItemValue.Text, ".", "")
            End If
            If InStr(Me.ItemValue.Text, ",") > 0 Then
                Me.ItemValue.Text = Replace(Me.ItemValue.Text, ",", "")
            End If
        End If
        ' A non-empty value enables all three tiles, add only when the name passes the same
        ' ServerByUser at-sign rule as ItemName_TextChanged. An empty value disables EditServer
        ' and add but leaves remove as it was.
        If Trim(Me.ItemValue.Text) <> "" Then
            Me.EditServer.Enabled = True
            Me.add2list.Enabled = Not (Me.FormAction = ActionType.ServerByUser And InStr(ItemName.Text, "@") < 1)
            Me.removefrom.Enabled = True
        Else
            Me.EditServer.Enabled = False
            Me.add2list.Enabled = False
        End If

        Err.Clear()
        Exit Sub
    End Sub

    ''' <summary>
    ''' The number of each mode picks its INI file and section in ConfigFile. unknown opens no file.
    ''' </summary>
    Enum ActionType
        unknown = 0
        ServerByDomain = 1 ' der key ist die mailDomain wert der Server
        ServerByUser = 2 ' der key ist die User mail
        UserMapping = 3 'der key ist der Source domainname bzw. username wert die MappedDomain bzw userName
        LibraryIDs = 4
    End Enum
End Class
