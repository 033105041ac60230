Namespace RAT4
''' <summary>
''' Adds value to the bar; an overflow past Maximum sets it to Maximum instead. DoEvents repaints
''' mid-loop.
''' </summary>
Public Class FrmWait
    Friend Sub IncPB(value As Long,
              Optional ResetValue As Boolean = False)

        If pbWait.Value1 + value > pbWait.Maximum Then
            value = pbWait.Maximum
            ResetValue = True
        End If

        If ResetValue = False Then
            pbWait.Value1 += value
        Else
            pbWait.Value1 = value
        End If

        System.Windows.Forms.Application.DoEvents()


    End Sub
End Class
End Namespace
