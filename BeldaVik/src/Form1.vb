Imports System.Threading
Imports MetroFramework
Imports MetroFramework.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits MetroFramework.Forms.MetroForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the inherited MetroForm disposal still runs even if releasing the
        ' component container throws.
        Try
            ' The container is released only on an explicit Dispose call, where disposing is True;
            ' on the finalizer path other managed objects may already be gone. AndAlso
            ' short-circuits, so a container that is still Nothing is never touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This runs last and passes the same flag on, so the base form gets to dispose its
            ' child controls and window handle on both paths.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The HtmlPanel, and the HtmlLabel and HtmlToolTip controls declared here, render HTML markup
    ''' rather than plain text, so their Text content is read as markup.
    ''' </summary>
    Friend WithEvents HtmlPanel1 As MetroFramework.Drawing.Html.HtmlPanel
    Friend WithEvents MetroLabel12 As MetroFramework.Controls.MetroLabel
    Friend WithEvents MetroLabel10 As MetroFramework.Controls.MetroLabel
    Friend WithEvents MetroLabel9 As MetroFramework.Controls.MetroLabel
    Friend WithEvents MetroLabel8 As MetroFramework.Controls.MetroLabel
    Friend WithEvents ExchangeDownloadFolder As MetroFramework.Controls.MetroTextBox
    Friend WithEvents ExchangeConfigFolder As MetroFramework.Controls.MetroTextBox
    Friend WithEvents POP3ConfigFolder As MetroFramework.Controls.MetroTextBox
    Friend WithEvents AttachmentArchive As MetroFramework.Controls.MetroTextBox
    Friend WithEvents HostConfigPath As MetroFramework.Controls.MetroTextBox
    Friend WithEvents MailConfigPath As MetroFramework.Controls.MetroTextBox
    Friend WithEvents MetroLabel13 As MetroFramework.Controls.MetroLabel
    Friend WithEvents MetroLabel11 As MetroFramework.Controls.MetroLabel
    Friend WithEvents ChooseExchangeDownloadFolder As MetroFramework.Controls.MetroTile
    Friend WithEvents ChooseExchangeConfigFolder As MetroFramework.Controls.MetroTile
    Friend WithEvents ChoosePOP3ConfigFolder As MetroFramework.Controls.MetroTile
    Friend WithEvents ChooseAttachmentArchive As MetroFramework.Controls.MetroTile
    Friend WithEvents ChooseHostConfigPath As MetroFramework.Controls.MetroTile
    Friend WithEvents folderpicker As MetroFramework.Controls.MetroTile
    Friend WithEvents InitialSaveRestart As MetroFramework.Controls.MetroTile
    ''' <summary>
    ''' SelectedPath is meaningful only after ShowDialog returns DialogResult.OK. A cancelled dialog
    ''' leaves whatever path was there before.
    ''' </summary>
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents LibraryIDs As MetroFramework.Controls.MetroTile
    Friend WithEvents SettingsWebLink As MetroFramework.Drawing.Html.HtmlLabel
    Friend WithEvents InitialWebLink As MetroFramework.Drawing.Html.HtmlLabel
    Friend WithEvents ConfigWebLink As MetroFramework.Drawing.Html.HtmlLabel
    Friend WithEvents ServerWebLink As MetroFramework.Drawing.Html.HtmlLabel
    Friend WithEvents ConnectorsWebLink As MetroFramework.Drawing.Html.HtmlLabel
    Friend WithEvents LicenseWebLink As MetroFramework.Drawing.Html.HtmlLabel
    Friend WithEvents MetroLabel14 As MetroFramework.Controls.MetroLabel
    Friend WithEvents MetroLabel15 As MetroFramework.Controls.MetroLabel
    Friend WithEvents MetroLabel16 As MetroFramework.Controls.MetroLabel
    Friend WithEvents MetroLabel17 As MetroFramework.Controls.MetroLabel
    Friend WithEvents sSMTPPort As MetroFramework.Controls.MetroTextBox
    Friend WithEvents EnableSMTP_SSL As MetroFramework.Controls.MetroToggle
    Friend WithEvents SSLPort As MetroFramework.Controls.MetroTextBox
    Friend WithEvents EnableSSL As MetroFramework.Controls.MetroToggle
    Friend WithEvents ssltab As MetroFramework.Controls.MetroTabPage
    Friend WithEvents MetroLabel19 As MetroFramework.Controls.MetroLabel
    Friend WithEvents SSLCertificate As MetroFramework.Controls.MetroTextBox
    Friend WithEvents MetroLabel18 As MetroFramework.Controls.MetroLabel
    Friend WithEvents SMTPCert As MetroFramework.Controls.MetroTextBox
    Friend WithEvents ChooseSMTPCert As MetroFramework.Controls.MetroTile
    Friend WithEvents ChooseWebCert As MetroFramework.Controls.MetroTile
    Friend WithEvents LicenseLabel As MetroFramework.Controls.MetroLabel
    Friend WithEvents otherSSL As MetroFramework.Controls.MetroTile
    ''' <summary>
    ''' LicenseTimer is a separate timer of the same kind as StartupTimer, with its own interval and
    ''' Enabled state, so the two tick independently.
    ''' </summary>
    Friend WithEvents LicenseTimer As System.Windows.Forms.Timer

    ''' <summary>
    ''' These form references start as Nothing, so code that uses one has to create the form or test
    ''' for Nothing first.
    ''' </summary>
    Dim Portform As PortForm
    Dim File_Form As FileForm

End Class
