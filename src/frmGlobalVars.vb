Namespace RAT4
''' <summary>
''' Lists the global variables and the global cvars (gVars) with their current values.
''' </summary>
Public Class frmGlobalVars

    Private Sub frmGlobalVars_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ShowVars()
    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        ShowVars()
    End Sub

    Private Sub ShowVars()
        gridVars.BeginUpdate()
        gridVars.Rows.Clear()
        For Each kvp In gVars.globalVars.OrderBy(Function(v) v.Key)
            gridVars.Rows.Add("Var", kvp.Key, If(kvp.Value Is Nothing, "", kvp.Value.ToString))
        Next
        For Each kvp In gVars.globalCVars.OrderBy(Function(v) v.Key)
            gridVars.Rows.Add("CVar", kvp.Key, If(kvp.Value Is Nothing, "", kvp.Value.ToString))
        Next
        gridVars.EndUpdate()
    End Sub
End Class
End Namespace
