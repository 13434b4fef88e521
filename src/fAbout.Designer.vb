Imports Vitals_Mobile.mGlobal
Imports System.io
Imports System.Runtime.InteropServices
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fAbout
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblVitals As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lbNoActivityValves As System.Windows.Forms.ListBox
    Friend WithEvents chkValves As System.Windows.Forms.CheckBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblVitals = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbNoActivityValves = New System.Windows.Forms.ListBox()
        Me.chkValves = New System.Windows.Forms.CheckBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(38, 226)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(73, 23)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        '
        'lblVitals
        '
        Me.lblVitals.Location = New System.Drawing.Point(12, 10)
        Me.lblVitals.Name = "lblVitals"
        Me.lblVitals.Size = New System.Drawing.Size(214, 17)
        Me.lblVitals.Text = "Vitals Mobile™ - HC"
        Me.lblVitals.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(214, 19)
        Me.Label3.Text = "©2024 E.H. Evnezo Company"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbNoActivityValves
        '
        Me.lbNoActivityValves.Location = New System.Drawing.Point(7, 90)
        Me.lbNoActivityValves.Name = "lbNoActivityValves"
        Me.lbNoActivityValves.Size = New System.Drawing.Size(229, 128)
        Me.lbNoActivityValves.TabIndex = 5
        '
        'chkValves
        '
        Me.chkValves.Location = New System.Drawing.Point(5, 64)
        Me.chkValves.Name = "chkValves"
        Me.chkValves.Size = New System.Drawing.Size(231, 24)
        Me.chkValves.TabIndex = 8
        Me.chkValves.Text = "Show valves with no activities"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(133, 226)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(73, 23)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "Cancel"
        '
        'fAbout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(252, 257)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.chkValves)
        Me.Controls.Add(Me.lbNoActivityValves)
        Me.Controls.Add(Me.lblVitals)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnOK)
        Me.Menu = Me.mainMenu1
        Me.Name = "fAbout"
        Me.Text = "About"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
