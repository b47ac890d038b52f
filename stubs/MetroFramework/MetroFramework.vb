' Stand-in for the MetroFramework UI library, which can't be had here. Each type is a thin
' subclass of the WinForms type that does the work, with only the members BeldaVik's forms use;
' the Metro look (style, font size and weight, shadow, scrollbar colours) is kept as plain values
' and drawn with the WinForms defaults. The Html controls show their Text as it is: no HTML
' renderer stands behind them.

Public Enum MetroLabelSize
    Tall
End Enum

Public Enum MetroLabelWeight
    Bold
End Enum

Public Enum MetroLinkSize
    Medium
End Enum

Public Enum MetroTextBoxSize
    Medium
End Enum

Public Enum MetroTextBoxWeight
    Bold
End Enum

Public Enum MetroTileTextSize
    Tall
End Enum

Public Enum MetroTileTextWeight
    Bold
End Enum

Namespace Forms

    Public Enum BackLocation
        TopRight
    End Enum

    Public Enum MetroFormShadowType
        DropShadow
    End Enum

    Public Class MetroForm
        Inherits Form

        Public Property ShadowType As MetroFormShadowType
        Public Property BackLocation As BackLocation

        ''' <summary>
        ''' False gives the form a fixed border, so it can't be resized.
        ''' </summary>
        Public Property Resizable As Boolean
            Get
                Return FormBorderStyle = FormBorderStyle.Sizable
            End Get
            Set(value As Boolean)
                FormBorderStyle = If(value, FormBorderStyle.Sizable, FormBorderStyle.FixedSingle)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A window that shows Content at its top left and fits itself around it; Duration is kept and
    ''' not used.
    ''' </summary>
    Public Class MetroTaskWindow
        Inherits MetroForm

        Public Sub New(Duration As Integer, Content As Control)
            Controls.Add(Content)
            ClientSize = Content.Size
            Resizable = False
        End Sub
    End Class

End Namespace

Namespace Controls

    Public Class MetroTile
        Inherits Button

        Public Property ActiveControl As Control
        Public Property TileTextFontSize As MetroTileTextSize
        Public Property TileTextFontWeight As MetroTileTextWeight
        Public Property UseSelectable As Boolean
    End Class

    Public Class MetroTextBox
        Inherits TextBox

        Public Property FontSize As MetroTextBoxSize
        Public Property FontWeight As MetroTextBoxWeight
        Public Property UseSelectable As Boolean

        Private RaisedText As String = ""

        ''' <summary>
        ''' Raises TextChanged only when the text has changed: Mono's TextBox also raises it when the
        ''' designer sets SelectedText = "" on an empty box.
        ''' </summary>
        Protected Overrides Sub OnTextChanged(e As EventArgs)
            If Text = RaisedText Then Return
            RaisedText = Text
            MyBase.OnTextChanged(e)
        End Sub
    End Class

    Public Class MetroLabel
        Inherits Label

        Public Property FontSize As MetroLabelSize
        Public Property FontWeight As MetroLabelWeight
    End Class

    ' The toggle shows its own state as its text, "On" or "Off", whatever text it is given.
    Public Class MetroToggle
        Inherits CheckBox

        Public Property FontSize As MetroLinkSize
        Public Property UseSelectable As Boolean

        Public Overrides Property Text As String
            Get
                Return If(Checked, "On", "Off")
            End Get
            Set(value As String)
                ' The designer's text is dropped: the state alone gives the text.
            End Set
        End Property
    End Class

    Public Class MetroTabControl
        Inherits TabControl

        Public Property UseSelectable As Boolean
    End Class

    Public Class MetroTabPage
        Inherits TabPage

        Public Property HorizontalScrollbarBarColor As Boolean
        Public Property HorizontalScrollbarHighlightOnWheel As Boolean
        Public Property HorizontalScrollbarSize As Integer
        Public Property VerticalScrollbarBarColor As Boolean
        Public Property VerticalScrollbarHighlightOnWheel As Boolean
        Public Property VerticalScrollbarSize As Integer
    End Class

    Public Class MetroComboBox
        Inherits ComboBox

        Public Property UseSelectable As Boolean
    End Class

    Public Class MetroProgressSpinner
        Inherits ProgressBar

        Public Property UseSelectable As Boolean
    End Class

End Namespace

Namespace Drawing.Html

    Public Class HtmlLabel
        Inherits Label

        Public Property AutoScroll As Boolean
        Public Property AutoScrollMinSize As System.Drawing.Size
    End Class

    Public Class HtmlPanel
        Inherits HtmlLabel
    End Class

    Public Class HtmlToolTip
        Inherits ToolTip
    End Class

End Namespace
