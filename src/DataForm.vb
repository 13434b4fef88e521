Option Compare Text

''' <summary>
''' Shows one activity from the list, or one valve picked by Find, GPS Search or About. On a
''' picked valve, Save records an activity for it.
''' </summary>
Public Class DataForm

    ''' <summary>
    ''' The activity shown; 0 (line 0 is never an activity) while a picked valve is shown.
    ''' </summary>
    Public ActivityIndex As Integer
    Private _valveID As String = ""

    Public Sub LoadActivity()
        ShowRecord(Activities(ActivityIndex))
    End Sub

    Public Sub LoadValve(ByVal valveID As String)
        ActivityIndex = 0
        Dim record As String = Array.Find(Valves, Function(line) Split(line, "^")(0) = valveID)
        ' A valve that only the file holds, past MaxValvesArray, shows its ID alone.
        If record Is Nothing Then record = valveID
        ShowRecord(record)
        btnSave.Text = Translation.Translate("Save")
    End Sub

    ''' <summary>
    ''' The record's valve ID, its other "^" fields and the distance to the valve.
    ''' </summary>
    Private Sub ShowRecord(ByVal record As String)
        Dim fields() As String = Split(record, "^")
        _valveID = fields(0)
        lblValveID.Text = _valveID
        lstFields.Items.Clear()
        For i As Integer = 1 To UBound(fields)
            lstFields.Items.Add(fields(i))
        Next
        lblDistance.Text = Translation.Translate("Distance") & " " & Search.GPSSearch(_valveID) & " " & Translation.Translate("feet")
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If ActivityIndex = 0 Then
            ' Before a machine has answered there are no counts a turn, and no turns.
            Dim turns As Decimal = 0
            If CPT <> 0 Then turns = fMain.Controller.TurnGauge.TotalTurns
            Dim activity As String = _valveID & "^" & Now.ToString("yyyy/MM/dd HH:mm", System.Globalization.CultureInfo.InvariantCulture) & "^" & turns & "^" & LIMIT
            ReDim Preserve Activities(UBound(Activities) + 1)
            Activities(UBound(Activities)) = activity
            nbrActivities += 1
            File.AppendAllText(AppPath & mGlobal.version & "\activities.txt", vbCrLf & activity)
        End If
        Me.SendToBack()
    End Sub

    Private Sub btnController_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnController.Click
        fMain.Controller.tmrControl.Enabled = True
        fMain.Controller.BringToFront()
    End Sub

    Private Sub btnMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenu.Click
        CType(Parent, fMain).pnlMenu.BringToFront()
    End Sub

End Class
