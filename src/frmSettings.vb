' Declares the controls of a Telerik RadForm settings window and three private fields. A top
' RadPageView carries tabs for server connection, local server, Discord and the tool's own
' settings, and a second page view holds nested pages. A command bar row holds the save and reload
' buttons. Every control field is Friend WithEvents, so any code in the assembly can reach it, and
' handlers declared with Handles follow the field when it is reassigned. The private fields are a
' _discord3 reference and two Boolean flags, none of them initialized here.
Imports System.ComponentModel
Imports RAT4.DataStore
Imports RAT4.General
Imports Telerik.WinControls

Namespace RAT4
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSettings
    Inherits Telerik.WinControls.UI.RadForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each RadPageViewPage below is a separate page object. The page a control shows on depends on
    ''' which page it is added to, never on the order of these declarations.
    ''' </summary>
    Friend WithEvents pvSettingsTopNav As Telerik.WinControls.UI.RadPageView
    Friend WithEvents settingsServerConnectionTab As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents settingsLocalServerTab As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents settingsDiscordTab As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents settingsRATTab As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents pvSettingsLeftNav As Telerik.WinControls.UI.RadPageView
    Friend WithEvents RadPageViewPage1 As Telerik.WinControls.UI.RadPageViewPage
    ''' <summary>
    ''' ImageList hands images to controls by index or key, so removing or reordering its images
    ''' changes what index-based controls display.
    ''' </summary>
    Friend WithEvents ilMain As System.Windows.Forms.ImageList
    Friend WithEvents RadCommandBar1 As Telerik.WinControls.UI.RadCommandBar
    ''' <summary>
    ''' The command bar nests from RadCommandBar to a row element, then a strip element, then
    ''' buttons. The save and reload buttons show only once they are placed in that chain.
    ''' </summary>
    Friend WithEvents menuSettings As Telerik.WinControls.UI.CommandBarRowElement
    Friend WithEvents CommandBarStripElement1 As Telerik.WinControls.UI.CommandBarStripElement
    Friend WithEvents menuSettingsSave As Telerik.WinControls.UI.CommandBarButton
    Friend WithEvents menuReloadSettings As Telerik.WinControls.UI.CommandBarButton
    ''' <summary>
    ''' A single ToolTip component serves every control. Each control's text is set through
    ''' SetToolTip on this component, not on the control itself.
    ''' </summary>
    Friend WithEvents ttSettings As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' RadSpinEditor holds a numeric Value bounded by its Minimum and Maximum, so a timeout outside
    ''' that range cannot be held.
    ''' </summary>
    Friend WithEvents nudConnectTimeout As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents btnShowRemotePassword As Telerik.WinControls.UI.RadButton
    Friend WithEvents txtRemoteOnConnectionCommands As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtRemotePassword As Telerik.WinControls.UI.RadTextBox
    ''' <summary>
    ''' The port is held as text, so reading it as a number has to handle empty or non-numeric
    ''' input.
    ''' </summary>
    Friend WithEvents txtRemotePort As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtRemoteHost As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtDisplayName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents pvInstallUpdateServer As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents btnSetSteamCMDPath As Telerik.WinControls.UI.RadButton
    Friend WithEvents lblBuildID As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel69 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel68 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel67 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel66 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnServerCheckForUpdate As Telerik.WinControls.UI.RadButton
    Friend WithEvents cmbSteamCMDGameVersion As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents txtSteamCMDCustomGameVersion As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtSteamCMDPath As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents btnSteamCMDInstall As Telerik.WinControls.UI.RadButton
    Friend WithEvents RadPanel6 As Telerik.WinControls.UI.RadPanel
    Friend WithEvents RadPanel5 As Telerik.WinControls.UI.RadPanel
    Friend WithEvents lblDiscordGatewayConnection As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnDiscordTestConnection As Telerik.WinControls.UI.RadButton
    Friend WithEvents lblDiscordServerConnection As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel74 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel75 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadPanel3 As Telerik.WinControls.UI.RadPanel
    ''' <summary>
    ''' RadToggleSwitch exposes its on or off state through its Value property.
    ''' </summary>
    Friend WithEvents tsDiscordEnableBot As Telerik.WinControls.UI.RadToggleSwitch
    Friend WithEvents tsDiscordAutoConnect As Telerik.WinControls.UI.RadToggleSwitch
    Friend WithEvents txtDiscordBotName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtDiscordBotToken As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadLabel70 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel73 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel71 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel72 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadPanel4 As Telerik.WinControls.UI.RadPanel
    Friend WithEvents RadLabel78 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel81 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadPanel9 As Telerik.WinControls.UI.RadPanel
    Friend WithEvents RadLabel88 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel87 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel89 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents swRemoteAutoConnectOnStartup As Telerik.WinControls.UI.RadToggleSwitch
    Friend WithEvents swRemoteOverride As Telerik.WinControls.UI.RadToggleSwitch
    Friend WithEvents RadLabel101 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadPanel17 As Telerik.WinControls.UI.RadPanel
    Friend WithEvents RadLabel102 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents nudServerQuestProgressionDailyLimit As Telerik.WinControls.UI.RadSpinEditor

    ''' <summary>
    ''' Holds a _discord3 instance. It is Nothing until some code assigns it, because the
    ''' declaration gives no initial value.
    ''' </summary>
    Private dBot As _discord3
    ''' <summary>
    ''' Both flags start False, since Visual Basic initializes Boolean fields that way and these
    ''' declarations set nothing.
    ''' </summary>
    Private DiscordTestComplete As Boolean
    Private DiscordTestSuccess As Boolean

End Class
End Namespace
