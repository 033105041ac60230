Namespace RAT4
Partial Class frmMain
    Inherits Telerik.WinControls.UI.RadForm

End Class
End Namespace
