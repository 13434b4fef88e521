' Draws a horizontal position gauge: a marker for the current reading plus left and right markers
' for the most negative and most positive readings since the last reset, all offset from a centre
' point. Setting Value rounds the reading, updates the extremes and the peak, then moves the three
' panels to _midPoint plus the reading times _tickMarkLength pixels. ResizeControl, run on every
' resize, sets _midPoint and, on high-DPI screens, the tick length and fonts, so it must run
' before Value gives correct positions. Reset zeroes the extremes and sends the markers back to
' centre.
Option Compare Text
Imports Vitals_Mobile.mGlobal
Public Class TurnGauge

    ''' <summary>
    ''' Signed extreme with the larger magnitude; a Decimal assigned to this Integer is rounded, so
    ''' -4.6 becomes -5.
    ''' </summary>
    Private pPeakValue As Integer
    Private peakcount As Integer
    Private pCaption As String
    ''' <summary>
    ''' Both start at 0, so the left extreme only moves negative and the right only positive.
    ''' </summary>
    Private _lhMax As Decimal = 0
    Private _rhMax As Decimal = 0
    Private _midPoint As Integer
    ''' <summary>
    ''' Pixels per unit of Value, 1 by default and 3 once ResizeControl sees a DPI of 192 or more.
    ''' </summary>
    Private _tickMarkLength As Integer = 1
    Private _startCount As Decimal = 0
    Private _firstRun As Boolean = True

    Public Property StartCount() As Decimal
        Get
            Return _startCount
        End Get
        Set(ByVal value As Decimal)
            _startCount = value
            ' Find the center of the control
            _midPoint = Me.Width / 2
        End Set
    End Property

    Public ReadOnly Property TotalTurns() As Decimal
        Get
            ' Span between Machine.COUNTMAX and Machine.COUNTMIN divided by Machine.CPT;
            ' FormatNumber rounds it to one decimal as a string, which is converted back to
            ' Decimal.
            Return FormatNumber((Machine.COUNTMAX - Machine.COUNTMIN) / Machine.CPT, 1)
        End Get
    End Property

    Public Property Value() As Decimal
        Get

        End Get

        Set(ByVal newValue As Decimal)
            ' Ignore the left-over counts, only want 1/10's turn resolution
            newValue = Math.Round(newValue, 1)

            ' See if we have a new max
            If newValue < _lhMax Then
                _lhMax = newValue
            End If
            If newValue > _rhMax Then
                _rhMax = newValue
            End If

            peakcount = peakcount + 1

            ' With Width 240, ResizeControl sets _midPoint to 118; a reading of 12.34 rounds to
            ' 12.3, so a 6-pixel panel gets Left 118 + 12.3 - 3 = 127.3, stored as 127.
            pnlPos.Left = (_midPoint + (newValue * _tickMarkLength)) - pnlPos.Width / 2

            pnlRHMax.Left = (_midPoint + (_rhMax * _tickMarkLength)) - pnlRHMax.Width / 2
            pnlLHMax.Left = (_midPoint + (_lhMax * _tickMarkLength)) - pnlLHMax.Width / 2

            ' When both extremes have equal magnitude, neither branch runs and the previous peak
            ' is kept.
            If Math.Abs(_lhMax) > Math.Abs(_rhMax) Then
                pPeakValue = _lhMax
            ElseIf Math.Abs(_lhMax) < Math.Abs(_rhMax) Then
                pPeakValue = _rhMax
            End If

            lblLH.Text = _lhMax
            lblRH.Text = _rhMax

        End Set
    End Property

    Public Property Caption() As String
        Get
            Return pCaption
        End Get
        Set(ByVal value As String)
            ' An empty caption hides the zero label and whitens the background. Any other caption
            ' shows it on black, the labels' text then white.
            If pCaption <> value Then
                lblZero.Text = value
                If value = "" Then
                    lblZero.Visible = False
                    Me.BackColor = Color.White

                Else
                    lblZero.Visible = True
                    Me.BackColor = Color.Black

                End If
                lblZero.ForeColor = If(value = "", Color.Black, Color.White)
                lblLH.ForeColor = lblZero.ForeColor
                lblRH.ForeColor = lblZero.ForeColor

                pCaption = value
            End If
        End Set
    End Property

    Public ReadOnly Property PeakValue() As Integer
        Get
            Return pPeakValue
        End Get
    End Property

    ' This is called during "ZeroOut" to reset 
    Public Sub Reset()
        _lhMax = 0
        _rhMax = 0
        pPeakValue = 0
        peakcount = 0
        ' Called after the extremes are zeroed, so all three markers return to centre and both
        ' labels show 0.
        Value = 0

    End Sub

    Private Sub TurnGauge_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ResizeControl()
    End Sub

    ' This is called during OnResize to make sure all the controls are positioned, even if missing from the designer
    Public Sub ResizeControl()
        pnlLHMax.Height = Me.Height
        pnlRHMax.Height = Me.Height
        pnlPos.Height = Me.Height

        lblZero.Top = 3
        lblZero.Height = Me.Height - 6
        lblZero.Left = (Me.Width / 2) - (lblZero.Width / 2)

        lblLH.Height = Me.Height - 6
        lblLH.Left = 2

        lblRH.Height = Me.Height - 6
        lblRH.Left = Me.Width - lblRH.Width + 3

        ' StartCount also writes _midPoint, using Width / 2; whichever of the two runs last
        ' decides the centre.
        _midPoint = (Me.Width / 2) - 2

        pnlLHMax.Left = _midPoint - pnlLHMax.Width / 2
        pnlRHMax.Left = _midPoint - pnlRHMax.Width / 2
        pnlPos.Left = _midPoint - pnlPos.Width / 2

        ' The Static font is built once per gauge and reused on later resizes; nothing lowers
        ' _tickMarkLength back to 1.
        If Machine.DPI >= 192 Then
            Static lblfont As New Font("Tahoma", 12, FontStyle.Regular)
            lblZero.Font = lblfont
            lblLH.Font = lblfont
            lblRH.Font = lblfont
            _tickMarkLength = 3
        End If


    End Sub

End Class
