' Declares part of a Telerik RadForm: the check box, button, label and text box controls it
' exposes WithEvents, plus private Boolean flags and a list of _GrabBag items.
Imports Telerik.WinControls.UI

Namespace RAT4
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FrmGroupEditor
    Inherits Telerik.WinControls.UI.RadForm

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods of this partial class handle these controls' events through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents chkChatModEnabled As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkPlayerPositionWriteJSON As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkPlayerPositionWriteCSV As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents btnSaveCustomAttr As Telerik.WinControls.UI.RadButton
    Friend WithEvents RadLabel64 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtGBItemCommand As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadLabel63 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtGBFooter As Telerik.WinControls.UI.RadTextBox

    Private NewGroup As Boolean
    Private NewAttr As Boolean
    Private IsDisplayingGroupList As Boolean

    ''' <summary>
    ''' The list is created with its declaration, so it starts empty rather than Nothing.
    ''' </summary>
    Private BagList As New List(Of _GrabBag)
End Class
End Namespace
