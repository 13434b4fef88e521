<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataForm
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblValveID = New System.Windows.Forms.Label
        Me.lstFields = New System.Windows.Forms.ListBox
        Me.lblDistance = New System.Windows.Forms.Label
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnController = New System.Windows.Forms.Button
        Me.btnMenu = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblValveID
        '
        Me.lblValveID.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblValveID.Location = New System.Drawing.Point(10, 8)
        Me.lblValveID.Name = "lblValveID"
        Me.lblValveID.Size = New System.Drawing.Size(220, 24)
        '
        'lstFields
        '
        Me.lstFields.Location = New System.Drawing.Point(10, 36)
        Me.lstFields.Name = "lstFields"
        Me.lstFields.Size = New System.Drawing.Size(220, 186)
        Me.lstFields.TabIndex = 0
        '
        'lblDistance
        '
        Me.lblDistance.Location = New System.Drawing.Point(10, 228)
        Me.lblDistance.Name = "lblDistance"
        Me.lblDistance.Size = New System.Drawing.Size(220, 20)
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(10, 258)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(68, 30)
        Me.btnSave.TabIndex = 1
        Me.btnSave.Text = "Save"
        '
        'btnController
        '
        Me.btnController.Location = New System.Drawing.Point(82, 258)
        Me.btnController.Name = "btnController"
        Me.btnController.Size = New System.Drawing.Size(80, 30)
        Me.btnController.TabIndex = 2
        Me.btnController.Text = "Controller"
        '
        'btnMenu
        '
        Me.btnMenu.Location = New System.Drawing.Point(166, 258)
        Me.btnMenu.Name = "btnMenu"
        Me.btnMenu.Size = New System.Drawing.Size(64, 30)
        Me.btnMenu.TabIndex = 3
        Me.btnMenu.Text = "Menu"
        '
        'DataForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.lblValveID)
        Me.Controls.Add(Me.lstFields)
        Me.Controls.Add(Me.lblDistance)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnController)
        Me.Controls.Add(Me.btnMenu)
        Me.Name = "DataForm"
        Me.Size = New System.Drawing.Size(240, 300)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblValveID As System.Windows.Forms.Label
    Friend WithEvents lstFields As System.Windows.Forms.ListBox
    Friend WithEvents lblDistance As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnController As System.Windows.Forms.Button
    Friend WithEvents btnMenu As System.Windows.Forms.Button

End Class
