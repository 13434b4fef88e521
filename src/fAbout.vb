' Dialog that shows the program version and can list valves that no activity refers to. Ticking
' chkValves fills the list by matching the first "^"-separated field of each Valves record against
' every Activities record, and unticking it clears the list. OK hands back the chosen valve
' through SelectedValveID with DialogResult OK, but only while the box is ticked and an item is
' selected. Layout switches between two fixed sizes depending on Machine.DPI.
Option Compare Text
Imports System.io
Imports System.Runtime.InteropServices
Imports Vitals_Mobile.mGlobal
Partial Public Class fAbout
    ''' <summary>
    ''' Stays empty unless OK is pressed with the box ticked and an item selected.
    ''' </summary>
    Private _selectedValveID As String = ""

    Public Property SelectedValveID() As String
        Get
            Return _selectedValveID
        End Get
        Set(ByVal value As String)
            _selectedValveID = value
        End Set
    End Property
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' And evaluates both sides; without a selection the form closes and _selectedValveID keeps
        ' its previous value.
        If chkValves.Checked And lbNoActivityValves.SelectedIndex > -1 Then
            _selectedValveID = lbNoActivityValves.Items(lbNoActivityValves.SelectedIndex)
            DialogResult = Windows.Forms.DialogResult.OK
        End If

        Me.Close()
    End Sub

    Private Sub fAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblVitals.Text = "Vitals Mobile™ - HC " & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString
        chkValves.Text = Translation.Translate("Show valves with no activities")
        btnOK.Text = Translation.Translate("OK")
        lbNoActivityValves.Items.Clear()
        btnCancel.Text = Translation.Translate("Cancel")
        ' Below DPI 190 the form uses a compact layout; otherwise every height and offset is
        ' scaled up.
        If Machine.DPI < 190 Then
            lbNoActivityValves.Height = 130
            btnOk.Top = 228
            btnCancel.Top = 228
            Me.Height = 282
        Else
            lbNoActivityValves.Height = 400
            btnOk.Top = 598
            btnCancel.Top = 598
            Me.Height = 698
        End If
    End Sub

    Private Sub chkValves_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkValves.CheckStateChanged
        ' ValvesWithNoActivities can untick the box itself when the user declines, which re-enters
        ' this handler and clears the list.
        If chkValves.Checked Then
            ValvesWithNoActivities()
        Else
            lbNoActivityValves.Items.Clear()
        End If

    End Sub

#Region " Procedures "

    Private Sub ValvesWithNoActivities()
        Dim FoundActSplit() As String
        Dim FoundAct() As String
        ' Length - 1 is the last index, and both loops start at 1, so element 0 of each array is
        ' never compared; five valves give indexes 1 to 4.
        Dim NumberOfValves As Integer = Valves.Length - 1
        Dim NumberOfActivities As Integer = Activities.Length - 1
        Dim valveCount As Integer = 0
        Dim actCount As Integer = 0
        Dim foundit As Boolean = False

        'Make sure this doesn't get out of hand
        If ((NumberOfValves > 3000) Or (NumberOfActivities > 3000)) Then
            If MessageBox.Show(Translation.Translate("Due to the number of valves/activities, this may be a long running process. Continue?"), Translation.Translate("Warning"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                chkValves.Checked = False
                Exit Sub
            End If
        End If

        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        Try
            lbNoActivityValves.Items.Clear()
            For valveCount = 1 To NumberOfValves
                foundit = False
                ' Only the first field is compared, and under Option Compare Text that comparison
                ' ignores case.
                FoundActSplit = Split(Valves(valveCount), "^")
                ' FoundActSplit has the valve we want to check against the Activities so look at each Activity for a match
                For actCount = 1 To NumberOfActivities
                    FoundAct = Split(Activities(actCount), "^")
                    If FoundActSplit(0) = FoundAct(0) Then
                        'Found a match so get out 
                        foundit = True
                        Exit For
                    End If
                Next
                ' Didn't find it so add it to the list
                If Not foundit Then lbNoActivityValves.Items.Add(FoundActSplit(0))
            Next
            ' The wait cursor is restored only after the full scan finishes.
            System.Windows.Forms.Cursor.Current = Cursors.Default
        Catch ex As Exception

        End Try

    End Sub
#End Region

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' On a modal form, setting DialogResult closes it and returns Cancel to the caller.
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
