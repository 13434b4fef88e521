' Lists valves near the current GPS fix in a tree, nearest first, and hands the user's choice to
' the host form. Search saves the typed radius to Settings, shows the fMain parent's coordinates
' and fills the tree from GPSSearch. OK stores the chosen valve ID in SelectedValve, Cancel clears
' it, and both raise HideGPSSearch with the cancel flag.
Option Compare Text

Public Class GPSSearchControl

    Public Event HideGPSSearch(ByVal Cancel As Boolean)
    Private _selectedValve As String = ""
    Public Property SelectedValve() As String
        Get
            Return _selectedValve
        End Get
        Set(ByVal value As String)
            _selectedValve = value
        End Set
    End Property

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
    End Sub


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        _selectedValve = ""
        If tvGPS.SelectedNode Is Nothing = False Then
            ' Detail child nodes carry no Tag, so picking one falls back to its valve parent; the
            ' "No records found" node has neither, leaving SelectedValve empty.
            If tvGPS.SelectedNode.Tag Is Nothing = False Then
                _selectedValve = tvGPS.SelectedNode.Tag.ToString
            ElseIf tvGPS.SelectedNode.Parent IsNot Nothing AndAlso tvGPS.SelectedNode.Parent.Tag Is Nothing = False Then
                _selectedValve = tvGPS.SelectedNode.Parent.Tag.ToString
            End If
        End If

        Me.SendToBack()
        RaiseEvent HideGPSSearch(False)

    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click

        Me.Search()

    End Sub

    Public Sub Search()

        Dim intRadius As Integer
        _selectedValve = ""

        'update settings
        If IsNumeric(txtRadius.Text) = True Then
            ' CInt rounds half to even, so "2.5" saves 2; text CInt cannot convert is ignored and
            ' the old setting kept.
            Try
                intRadius = CInt(txtRadius.Text)
                Settings.GPSRadius = CStr(intRadius)
            Catch ex As Exception
            End Try
        End If

        ' The cast throws unless the control's direct parent is fMain.
        lblCurrentLat.Text = CStr(Math.Round(CType(Me.Parent, fMain).GpsControl1.LatDec, 11))
        lblCurrentLon.Text = CStr(Math.Round(CType(Me.Parent, fMain).GpsControl1.LonDec, 11))

        Dim valves As SortedList(Of Decimal, cGPS) = Vitals_Mobile.Search.GPSSearch()
        Dim stackKey As Decimal

        Try
            Call WaitCursor()
            tvGPS.Nodes.Clear()
            tvGPS.BeginUpdate()
            ' The keys are the distances; SortedList order lists the smallest distance first.
            For Each stackKey In valves.Keys
                If valves(stackKey).ToString = "" = False Then
                    ' A distance key of 12.345 shows as "12.3 feet".
                    Dim node As TreeNode = tvGPS.Nodes.Add(valves(stackKey).ValveID & " - " & Math.Round(stackKey, 1).ToString & " feet")
                    node.Tag = (valves(stackKey).ValveID)
                    node.Nodes.Add("Bearing " & valves(stackKey).Bearing)
                    node.Nodes.Add("HDOP " & valves(stackKey).HDOP)
                    node.Nodes.Add("Latitude " & valves(stackKey).Latitude)
                    node.Nodes.Add("Longitude " & valves(stackKey).Longitude)
                End If
            Next stackKey
            tvGPS.EndUpdate()

            If tvGPS.Nodes.Count = 0 Then
                tvGPS.Nodes.Add(Translation.Translate("No records found"))
            End If
        Catch ex As Exception
        End Try

        ' Runs even when filling the tree fails, because that exception is swallowed above.
        Call mGlobal.DefaultCursor()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        _selectedValve = ""
        Me.SendToBack()
        RaiseEvent HideGPSSearch(True)

    End Sub

End Class
