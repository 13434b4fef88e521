<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataTransfer
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim fDTresources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DataTransfer))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.flashDT = New System.Windows.Forms.TabPage
        Me.PictureBoxDTFlashException = New System.Windows.Forms.PictureBox
        Me.lblDT1 = New System.Windows.Forms.Label
        Me.lblDT2 = New System.Windows.Forms.Label
        Me.lblDT3 = New System.Windows.Forms.Label
        Me.eventList = New System.Windows.Forms.ListBox
        Me.PictureBoxDTComplete = New System.Windows.Forms.PictureBox
        Me.PictureBoxDTFlashCopyingFiles = New System.Windows.Forms.PictureBox
        Me.PictureBoxDTFlashNoTransfer = New System.Windows.Forms.PictureBox
        Me.PictureBoxDTFlashPendingtransfer = New System.Windows.Forms.PictureBox
        Me.PictureBoxDTWatingtoeject = New System.Windows.Forms.PictureBox
        Me.PictureBoxDTNoflashnotransfer = New System.Windows.Forms.PictureBox
        Me.PictureBoxDTNoflashpendingtransfer = New System.Windows.Forms.PictureBox
        Me.PictureOptionTabDTBase = New System.Windows.Forms.PictureBox
        Me.PBDTTabBG = New System.Windows.Forms.PictureBox
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.flashDT.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.flashDT)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(240, 252)
        Me.TabControl1.TabIndex = 79
        '
        'flashDT
        '
        Me.flashDT.Controls.Add(Me.PictureBoxDTFlashException)
        Me.flashDT.Controls.Add(Me.lblDT1)
        Me.flashDT.Controls.Add(Me.lblDT2)
        Me.flashDT.Controls.Add(Me.lblDT3)
        Me.flashDT.Controls.Add(Me.eventList)
        Me.flashDT.Controls.Add(Me.PictureBoxDTComplete)
        Me.flashDT.Controls.Add(Me.PictureBoxDTFlashCopyingFiles)
        Me.flashDT.Controls.Add(Me.PictureBoxDTFlashNoTransfer)
        Me.flashDT.Controls.Add(Me.PictureBoxDTFlashPendingtransfer)
        Me.flashDT.Controls.Add(Me.PictureBoxDTWatingtoeject)
        Me.flashDT.Controls.Add(Me.PictureBoxDTNoflashnotransfer)
        Me.flashDT.Controls.Add(Me.PictureBoxDTNoflashpendingtransfer)
        Me.flashDT.Controls.Add(Me.PictureOptionTabDTBase)
        Me.flashDT.Controls.Add(Me.PBDTTabBG)
        Me.flashDT.Location = New System.Drawing.Point(0, 0)
        Me.flashDT.Name = "flashDT"
        Me.flashDT.Size = New System.Drawing.Size(240, 229)
        Me.flashDT.Text = "Flash Transfer"
        '
        'PictureBoxDTFlashException
        '
        Me.PictureBoxDTFlashException.BackColor = System.Drawing.Color.White
        Me.PictureBoxDTFlashException.Image = CType(fDTresources.GetObject("PictureBoxDTFlashException.Image"), System.Drawing.Image)
        Me.PictureBoxDTFlashException.Location = New System.Drawing.Point(19, 35)
        Me.PictureBoxDTFlashException.Name = "PictureBoxDTFlashException"
        Me.PictureBoxDTFlashException.Size = New System.Drawing.Size(200, 93)
        Me.PictureBoxDTFlashException.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxDTFlashException.Visible = False
        '
        'lblDT1
        '
        Me.lblDT1.BackColor = System.Drawing.Color.Transparent
        Me.lblDT1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lblDT1.Location = New System.Drawing.Point(0, 147)
        Me.lblDT1.Name = "lblDT1"
        Me.lblDT1.Size = New System.Drawing.Size(240, 20)
        Me.lblDT1.Visible = False
        '
        'lblDT2
        '
        Me.lblDT2.BackColor = System.Drawing.Color.Transparent
        Me.lblDT2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lblDT2.Location = New System.Drawing.Point(0, 167)
        Me.lblDT2.Name = "lblDT2"
        Me.lblDT2.Size = New System.Drawing.Size(240, 20)
        '
        'lblDT3
        '
        Me.lblDT3.BackColor = System.Drawing.Color.Transparent
        Me.lblDT3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lblDT3.Location = New System.Drawing.Point(0, 190)
        Me.lblDT3.Name = "lblDT3"
        Me.lblDT3.Size = New System.Drawing.Size(240, 40)
        '
        'eventList
        '
        Me.eventList.Location = New System.Drawing.Point(11, 123)
        Me.eventList.Name = "eventList"
        Me.eventList.Size = New System.Drawing.Size(216, 30)
        Me.eventList.TabIndex = 98
        Me.eventList.Visible = False
        '
        'PictureBoxDTComplete
        '
        Me.PictureBoxDTComplete.BackColor = System.Drawing.Color.White
        Me.PictureBoxDTComplete.Image = CType(fDTresources.GetObject("PictureBoxDTComplete.Image"), System.Drawing.Image)
        Me.PictureBoxDTComplete.Location = New System.Drawing.Point(19, 35)
        Me.PictureBoxDTComplete.Name = "PictureBoxDTComplete"
        Me.PictureBoxDTComplete.Size = New System.Drawing.Size(200, 93)
        Me.PictureBoxDTComplete.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxDTComplete.Visible = False
        '
        'PictureBoxDTFlashCopyingFiles
        '
        Me.PictureBoxDTFlashCopyingFiles.BackColor = System.Drawing.Color.Transparent
        Me.PictureBoxDTFlashCopyingFiles.Image = CType(fDTresources.GetObject("PictureBoxDTFlashCopyingFiles.Image"), System.Drawing.Image)
        Me.PictureBoxDTFlashCopyingFiles.Location = New System.Drawing.Point(19, 35)
        Me.PictureBoxDTFlashCopyingFiles.Name = "PictureBoxDTFlashCopyingFiles"
        Me.PictureBoxDTFlashCopyingFiles.Size = New System.Drawing.Size(200, 93)
        Me.PictureBoxDTFlashCopyingFiles.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxDTFlashCopyingFiles.Visible = False
        '
        'PictureBoxDTFlashNoTransfer
        '
        Me.PictureBoxDTFlashNoTransfer.BackColor = System.Drawing.Color.Transparent
        Me.PictureBoxDTFlashNoTransfer.Image = CType(fDTresources.GetObject("PictureBoxDTFlashNoTransfer.Image"), System.Drawing.Image)
        Me.PictureBoxDTFlashNoTransfer.Location = New System.Drawing.Point(19, 35)
        Me.PictureBoxDTFlashNoTransfer.Name = "PictureBoxDTFlashNoTransfer"
        Me.PictureBoxDTFlashNoTransfer.Size = New System.Drawing.Size(200, 93)
        Me.PictureBoxDTFlashNoTransfer.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxDTFlashNoTransfer.Visible = False
        '
        'PictureBoxDTFlashPendingtransfer
        '
        Me.PictureBoxDTFlashPendingtransfer.BackColor = System.Drawing.Color.Transparent
        Me.PictureBoxDTFlashPendingtransfer.Image = CType(fDTresources.GetObject("PictureBoxDTFlashPendingtransfer.Image"), System.Drawing.Image)
        Me.PictureBoxDTFlashPendingtransfer.Location = New System.Drawing.Point(19, 35)
        Me.PictureBoxDTFlashPendingtransfer.Name = "PictureBoxDTFlashPendingtransfer"
        Me.PictureBoxDTFlashPendingtransfer.Size = New System.Drawing.Size(200, 93)
        Me.PictureBoxDTFlashPendingtransfer.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxDTFlashPendingtransfer.Visible = False
        '
        'PictureBoxDTWatingtoeject
        '
        Me.PictureBoxDTWatingtoeject.BackColor = System.Drawing.Color.Transparent
        Me.PictureBoxDTWatingtoeject.Image = CType(fDTresources.GetObject("PictureBoxDTWatingtoeject.Image"), System.Drawing.Image)
        Me.PictureBoxDTWatingtoeject.Location = New System.Drawing.Point(19, 35)
        Me.PictureBoxDTWatingtoeject.Name = "PictureBoxDTWatingtoeject"
        Me.PictureBoxDTWatingtoeject.Size = New System.Drawing.Size(200, 93)
        Me.PictureBoxDTWatingtoeject.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxDTWatingtoeject.Visible = False
        '
        'PictureBoxDTNoflashnotransfer
        '
        Me.PictureBoxDTNoflashnotransfer.BackColor = System.Drawing.Color.Transparent
        Me.PictureBoxDTNoflashnotransfer.Image = CType(fDTresources.GetObject("PictureBoxDTNoflashnotransfer.Image"), System.Drawing.Image)
        Me.PictureBoxDTNoflashnotransfer.Location = New System.Drawing.Point(19, 35)
        Me.PictureBoxDTNoflashnotransfer.Name = "PictureBoxDTNoflashnotransfer"
        Me.PictureBoxDTNoflashnotransfer.Size = New System.Drawing.Size(200, 93)
        Me.PictureBoxDTNoflashnotransfer.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxDTNoflashnotransfer.Visible = False
        '
        'PictureBoxDTNoflashpendingtransfer
        '
        Me.PictureBoxDTNoflashpendingtransfer.BackColor = System.Drawing.Color.Transparent
        Me.PictureBoxDTNoflashpendingtransfer.Image = CType(fDTresources.GetObject("PictureBoxDTNoflashpendingtransfer.Image"), System.Drawing.Image)
        Me.PictureBoxDTNoflashpendingtransfer.Location = New System.Drawing.Point(19, 35)
        Me.PictureBoxDTNoflashpendingtransfer.Name = "PictureBoxDTNoflashpendingtransfer"
        Me.PictureBoxDTNoflashpendingtransfer.Size = New System.Drawing.Size(200, 93)
        Me.PictureBoxDTNoflashpendingtransfer.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxDTNoflashpendingtransfer.Visible = False
        '
        'PictureOptionTabDTBase
        '
        Me.PictureOptionTabDTBase.BackColor = System.Drawing.Color.Transparent
        Me.PictureOptionTabDTBase.Image = CType(fDTresources.GetObject("PictureOptionTabDTBase.Image"), System.Drawing.Image)
        Me.PictureOptionTabDTBase.Location = New System.Drawing.Point(11, 28)
        Me.PictureOptionTabDTBase.Name = "PictureOptionTabDTBase"
        Me.PictureOptionTabDTBase.Size = New System.Drawing.Size(216, 108)
        Me.PictureOptionTabDTBase.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'PBDTTabBG
        '
        Me.PBDTTabBG.Image = CType(fDTresources.GetObject("PBDTTabBG.Image"), System.Drawing.Image)
        Me.PBDTTabBG.Location = New System.Drawing.Point(0, 0)
        Me.PBDTTabBG.Name = "PBDTTabBG"
        Me.PBDTTabBG.Size = New System.Drawing.Size(240, 300)
        Me.PBDTTabBG.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'btnExit
        '
        Me.btnExit.Enabled = False
        Me.btnExit.Location = New System.Drawing.Point(11, 258)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(94, 27)
        Me.btnExit.TabIndex = 80
        Me.btnExit.Text = "Exit Vitals"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(132, 258)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(85, 27)
        Me.btnCancel.TabIndex = 81
        Me.btnCancel.Text = "Back"
        '
        'DataTransfer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "DataTransfer"
        Me.Size = New System.Drawing.Size(240, 300)
        Me.TabControl1.ResumeLayout(False)
        Me.flashDT.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents flashDT As System.Windows.Forms.TabPage
    Friend WithEvents lblDT3 As System.Windows.Forms.Label
    Friend WithEvents eventList As System.Windows.Forms.ListBox
    Friend WithEvents PictureBoxDTComplete As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxDTFlashCopyingFiles As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxDTFlashNoTransfer As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxDTFlashPendingtransfer As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxDTWatingtoeject As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxDTNoflashnotransfer As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxDTNoflashpendingtransfer As System.Windows.Forms.PictureBox
    Friend WithEvents PictureOptionTabDTBase As System.Windows.Forms.PictureBox
    Friend WithEvents PBDTTabBG As System.Windows.Forms.PictureBox
    Friend WithEvents lblDT2 As System.Windows.Forms.Label
    Friend WithEvents lblDT1 As System.Windows.Forms.Label
    Friend WithEvents PictureBoxDTFlashException As System.Windows.Forms.PictureBox
End Class
