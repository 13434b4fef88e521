''' <summary>
''' A caption-and-value panel that acts as a press-and-hold button. Pressing starts Timer1 and turns
''' the panel grey, and releasing stops it and restores white. If the press lasts one full
''' HoldTimeMS interval, the tick beeps and raises Tap. Caption is translated when set, so reading
''' it returns the translated text. Paint keeps both label fonts tied to the control's font.
''' </summary>
Public Class CapButton
    Public Event Tap()

    Public Property Caption() As String
        Get
            Return Label1.Text
        End Get
        Set(ByVal value As String)
            Label1.Text = Translation.Translate(value)
        End Set
    End Property

    Public Property HoldTimeMS() As Integer
        Get
            Return Timer1.Interval
        End Get
        Set(ByVal value As Integer)
            Timer1.Interval = value
        End Set
    End Property

    Public Property Value() As String
        Get
            Return Label2.Text
        End Get
        Set(ByVal value As String)
            Label2.Text = value
        End Set
    End Property

    ''' <summary>
    ''' The labels are included because presses on child controls do not reach the parent's handler.
    ''' </summary>
    Private Sub CapButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown, Label1.MouseDown, Label2.MouseDown
        Timer1.Enabled = True
        Me.BackColor = Color.Gray
    End Sub

    Private Sub CapButton_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp, Label1.MouseUp, Label2.MouseUp
        Timer1.Enabled = False
        Me.BackColor = Color.White
    End Sub

    Private Sub CapButton_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Label1.Font = Me.Font
        ' Value text is one and a half times the caption size, so 10 pt gives 15 pt. A new font
        ' is made only when the caption's font has changed.
        If Label2.Font.Name <> Me.Font.Name Or Label2.Font.Size <> CSng(Me.Font.Size * 1.5) Then
            Label2.Font = New Font(Me.Font.Name, CSng(Me.Font.Size * 1.5), FontStyle.Bold)
        End If
    End Sub

    ''' <summary>
    ''' Only widths follow the control, and label heights are left as designed.
    ''' </summary>
    Private Sub CapButton_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Label1.Width = Me.Width
        Label2.Width = Me.Width
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Stopping the timer first makes Tap fire once per press, not repeatedly while held.
        Timer1.Enabled = False
        Beep()
        RaiseEvent Tap()
    End Sub
End Class
