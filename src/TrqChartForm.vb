''' <summary>
''' Button1 moves this form behind other windows with SendToBack.
''' </summary>
Public Class TrqChartForm

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.SendToBack()
    End Sub
End Class
