' Acts as a press-and-hold button. MouseDown starts Timer1 and grays the background, and MouseUp
' stops the timer and restores the saved color. Tap is raised only if the timer ticks first, that
' is, after the button has been held for HoldTimeMS. The caption is translated into Tag and drawn
' centered, and the text turns gray while the control is disabled.
Option Compare Text
Option Explicit On
Option Strict On

Public Class TapButton

    Public Event Tap()

    ''' <summary>
    ''' Holds the back color saved on MouseDown so that MouseUp can restore it after the gray press
    ''' highlight.
    ''' </summary>
    Dim pColor As Drawing.Color
    Dim pCaption As String
    Public Property Caption() As String
        Get
            Return pCaption
        End Get
        Set(ByVal Value As String)
            ' Because of Option Compare Text, a change in letter case alone does not update the
            ' caption.
            If Value <> pCaption Then
                pCaption = Value
                Me.Tag = Translation.Translate(Value)
                Me.Refresh()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes Timer1.Interval directly, so the hold time is in milliseconds.
    ''' </summary>
    Public Property HoldTimeMS() As Integer
        Get
            Return Timer1.Interval
        End Get
        Set(ByVal Value As Integer)
            Me.Timer1.Interval = Value
        End Set
    End Property

    Private Sub TapButton_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        If Me.Enabled = True Then
            Me.ForeColor = Drawing.Color.Black
        Else
            Me.ForeColor = Drawing.Color.Gray
        End If
    End Sub

    Private Sub TapButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        Me.Timer1.Enabled = True
        Me.pColor = Me.BackColor
        Me.BackColor = Drawing.Color.Gray
    End Sub

    Private Sub TapButton_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim xLoc, yLoc As Integer

        xLoc = CInt((Me.Width - e.Graphics.MeasureString(CStr(Me.Tag), Me.Font).Width) / 2)
        yLoc = CInt((Me.Height - e.Graphics.MeasureString(CStr(Me.Tag), Me.Font).Height) / 2)

        Using textBrush As New System.Drawing.SolidBrush(Me.ForeColor)
            e.Graphics.DrawString(CStr(Me.Tag), Me.Font, _
                textBrush, _
                CSng(xLoc), CSng(yLoc))
        End Using
    End Sub

    Private Sub TapButton_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        Me.Timer1.Enabled = False
        Me.BackColor = Me.pColor
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabling the timer before raising Tap makes one hold produce a single Tap, however long
        ' the button stays down.
        Me.Timer1.Enabled = False
        RaiseEvent Tap()
    End Sub

End Class
