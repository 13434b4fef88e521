' Shows the stored activities newest first in a list box and hands the chosen one to the main
' form's data form. RefreshList reads Activities from UBound down to 1, splitting each entry on
' "^" and showing its first two fields. btnOpen maps the list position back to an array index by
' subtracting it from UBound, so both must walk the same range. Open is enabled only after a
' selection.
Option Compare Text

Public Class ActivityList

    Public Sub RefreshList()
        Dim c As Integer
        ' Refresh the activities list box.
        ListBox1.BeginUpdate()
        ListBox1.Items.Clear()
        If Not Activities Is Nothing Then
            ' Index 0 is never listed. With UBound 5, list positions 0 to 4 hold entries 5 down to
            ' 1.
            For c = UBound(Activities) To 1 Step -1
                Dim av As String()
                av = Split(Activities(c), "^")
                If av.Length > 1 Then
                    ListBox1.Items.Add(av(0) & ", " & av(1))
                Else
                    ListBox1.Items.Add(av(0))
                End If
            Next c
        End If
        ListBox1.EndUpdate()

        ' Clearing the items drops the selection, so Open stays disabled until a new pick.
        btnOpen.Enabled = False
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Me.SendToBack()
    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        ' With UBound 5 and selection 2, this gives Activities(3).
        CType(Parent, fMain).DataForm.ActivityIndex = UBound(Activities) - ListBox1.SelectedIndex
        CType(Parent, fMain).DataForm.LoadActivity()
        CType(Parent, fMain).DataForm.BringToFront()
        CType(Parent, fMain).DataForm.btnSave.Text = Translation.Translate("Back")
        CType(Parent, fMain).DataForm.btnController.Text = Translation.Translate("Controller")
        CType(Parent, fMain).DataForm.btnMenu.Text = Translation.Translate("Menu")
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        btnOpen.Enabled = True
    End Sub
End Class
