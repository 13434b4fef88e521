' Draws the caption centered on the control and, on each Timer1 tick, swaps the back color between
' LightGreen and White so the button flashes. Setting Caption stores the result of
' Translation.Translate in Tag, and the paint handler draws that Tag text.
Option Compare Text
Option Explicit On
Option Strict On

Public Class StartButton

    Dim pCaption As String
    Public Property Caption() As String
        Get
            Return pCaption
        End Get
        Set(ByVal Value As String)
            ' Option Compare Text makes this comparison ignore case, so a change in letter case
            ' alone keeps the old caption and Tag.
            If Value <> pCaption Then
                pCaption = Value
                Me.Tag = Translation.Translate(Value)
                Me.Refresh()
            End If
        End Set
    End Property

    Private Sub StartButton_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim xLoc, yLoc As Integer

        ' The text is offset by half the free space: a 100-pixel-wide control with 40-pixel-wide
        ' text gives xLoc = 30. Text wider than the control gives a negative offset.
        xLoc = CInt((Me.Width - e.Graphics.MeasureString(CStr(Me.Tag), Me.Font).Width) / 2)
        yLoc = CInt((Me.Height - e.Graphics.MeasureString(CStr(Me.Tag), Me.Font).Height) / 2)

        Using textBrush As New System.Drawing.SolidBrush(Me.ForeColor)
            e.Graphics.DrawString(CStr(Me.Tag), Me.Font, _
                textBrush, _
                CSng(xLoc), CSng(yLoc))
        End Using
    End Sub


    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Any other back color matches neither case and is left as it is, so flashing only happens
        ' once the color is LightGreen or White.
        Select Case Me.BackColor
            Case System.Drawing.Color.LightGreen
                Me.BackColor = System.Drawing.Color.White
            Case System.Drawing.Color.White
                Me.BackColor = System.Drawing.Color.LightGreen
        End Select
    End Sub
End Class
