' Runs the flash drive exchange between the device's data folder and a drive seen at \Hard Disk\.
' Tapping the drive picture first takes in any desktop reply, clears this device's earlier folders
' on the drive, and then copies the data folder into a new transfer folder. Progress lives in the
' shared fMain.fDTstatus, which the handlers set and ShowStatus turns into labels, pictures and
' whether Exit is enabled. Back removes the folders of an unfinished transfer and restarts the
' Controller timer when the Controller opened this screen. Exit can install an update package
' brought by the reply, after renaming the data text files to .bak, and then closes the main form.
Imports System.IO
Imports OpenNETCF.WindowsCE.Notification
Imports System.Runtime.InteropServices
Imports OpenNETCF.IO.Serial
Imports Vitals_Mobile.SerialPort

Public Class DataTransfer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Const POWER_FORCE As Int32 = &H1000
    Const POWER_STATE_RESET As Int32 = 8388608
    ''' <summary>
    ''' SoftReset calls this with no state name, POWER_STATE_RESET as the state flags and
    ''' POWER_FORCE as the options.
    ''' </summary>
    Public Declare Function SetSystemPowerState Lib "Coredll" (ByVal psState As String, ByVal StateFlags As Integer, ByVal Options As Integer) As Int32

    Private Sub cboLimit_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        ' For any status outside these three, both folders named from fDTID are deleted with
        ' everything in them: the transfer folder and its Desktop twin.
        If (CType(Me.Parent, fMain).fDTstatus <> fMain.FlashDTStatus.noflashnopendingtransfer) And _
        (CType(Me.Parent, fMain).fDTstatus <> fMain.FlashDTStatus.flashnopendingtransfer) And _
        (CType(Me.Parent, fMain).fDTstatus <> fMain.FlashDTStatus.complete) Then
            If Directory.Exists("\Hard Disk\" & Settings.fDTID & "Desktop") Then
                Directory.Delete("\Hard Disk\" & Settings.fDTID & "Desktop", True)
            End If
            If Directory.Exists("\Hard Disk\" & Settings.fDTID) Then
                Directory.Delete("\Hard Disk\" & Settings.fDTID, True)
            End If

        End If

        lblDT1.Visible = False
        ' The status goes back to no drive whatever happened, so the next visit starts from that
        ' state.
        fMain.fDTstatus = fMain.FlashDTStatus.noflashnopendingtransfer
        ' The Controller timer is restarted only when the Controller opened this screen. The flag
        ' is cleared so that a later Back does not restart the timer again.
        If CType(Me.Parent, fMain).Controller.fromController = True Then
            CType(Me.Parent, fMain).Controller.tmrControl.Enabled = True
            CType(Me.Parent, fMain).Controller.fromController = False
        End If
        Me.SendToBack()


    End Sub

    Private Sub PBDTTabBG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub btnStartDT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

      
    End Sub
    ''' <summary>
    ''' Deletes every folder at the drive root whose name contains Settings.DeviceID, together with
    ''' its contents. Any error, such as a missing drive, ends the sweep silently.
    ''' </summary>
    Public Shared Sub DeleteOlderFolders()
        Try
            ' Get the subdirectories for the specified directory.
            Dim dir As New DirectoryInfo("\Hard Disk\")
            Dim dirs As DirectoryInfo() = dir.GetDirectories()

            If Not dir.Exists Then
                Throw New DirectoryNotFoundException( _
                    "Source directory does not exist or could not be found: " _
                    & "\Hard Disk\")
            End If
            For Each subdir As DirectoryInfo In dirs
                If subdir.Name.Contains(Settings.DeviceID) Then

                    Directory.Delete(subdir.FullName, True)
                End If
            Next

        Catch ex As Exception

        End Try
    End Sub

    ' This method is from the example in MSDN.

    Public Shared Function DirectoryCopy(ByVal sourceDirName As String, ByVal destDirName As String, ByVal copySubDirs As Boolean) As Boolean

        ' Returns False if an exception occurs at this level or in a subfolder, and the
        ' destination may then be partly copied.
        Try
            ' Get the subdirectories for the specified directory.
            Dim dir As New DirectoryInfo(sourceDirName)
            Dim dirs As DirectoryInfo() = dir.GetDirectories()

            If Not dir.Exists Then
                Throw New DirectoryNotFoundException( _
                    "Source directory does not exist or could not be found: " _
                    & sourceDirName)
            End If

            ' If the destination directory doesn't exist, create it. 
            If Not Directory.Exists(destDirName) Then
                ' CreateDirectory also creates missing parent folders. This is how the fallback
                ' transfer ID, whose folder was never created, can still receive the copy.
                Directory.CreateDirectory(destDirName)
            End If

            ' Get the files in the directory and copy them to the new location.
            Dim fileInfos As FileInfo() = dir.GetFiles
            ' Files at this level overwrite same-named files in the destination. For a source
            ' holding a.txt and sub\b.txt, the result is dest\a.txt and, with copySubDirs set,
            ' dest\sub\b.txt.
            For Each file As FileInfo In fileInfos
                Dim temppath As String = Path.Combine(destDirName, _
                    file.Name)
                file.CopyTo(temppath, True)
            Next


            If copySubDirs Then

                For Each subdir As DirectoryInfo In dirs
                    Dim temppath As String = Path.Combine(destDirName, _
                        subdir.Name)
                    ' The first subfolder that fails stops the loop, so its later siblings are not
                    ' copied and False passes up to the first caller.
                    If Not DirectoryCopy(subdir.FullName, temppath, _
                        copySubDirs) Then Return False
                Next
            End If


            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Private Sub DataTransfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Click

    End Sub

    ''' <summary>
    ''' Unless a transfer is copying or complete, the status follows whether the flash drive is in;
    ''' the picture of the status shows and the others hide.
    ''' </summary>
    Public Sub ShowStatus()
        ' Only statuses ordered below flashcopying follow the drive. A copying or finished status
        ' is kept even if the drive is gone.
        If fMain.fDTstatus < fMain.FlashDTStatus.flashcopying Then
            If Directory.Exists("\Hard Disk\") Then
                fMain.fDTstatus = fMain.FlashDTStatus.flashnopendingtransfer
            Else
                fMain.fDTstatus = fMain.FlashDTStatus.noflashnopendingtransfer
            End If
        End If
        ' flashcopying has no case here, so labels set by the tap handler, including TRANSFER
        ' FAILED, stay as they are.
        Select Case fMain.fDTstatus
            Case fMain.FlashDTStatus.noflashnopendingtransfer
                lblDT2.Text = Translation.Translate("NO FLASH DRIVE")
                lblDT3.Text = Translation.Translate("Insert the flash drive.")
            Case fMain.FlashDTStatus.flashnopendingtransfer
                lblDT2.Text = Translation.Translate("FLASH DRIVE IN")
                lblDT3.Text = Translation.Translate("Tap the picture to transfer.")
            Case fMain.FlashDTStatus.complete, fMain.FlashDTStatus.completeinstallvm
                lblDT2.Text = Translation.Translate("TRANSFER COMPLETE")
                lblDT3.Text = Translation.Translate("Remove the flash drive.")
        End Select
        PictureBoxDTNoflashnotransfer.Visible = (fMain.fDTstatus = fMain.FlashDTStatus.noflashnopendingtransfer)
        PictureBoxDTFlashNoTransfer.Visible = (fMain.fDTstatus = fMain.FlashDTStatus.flashnopendingtransfer)
        PictureBoxDTFlashCopyingFiles.Visible = (fMain.fDTstatus = fMain.FlashDTStatus.flashcopying)
        PictureBoxDTComplete.Visible = (fMain.fDTstatus >= fMain.FlashDTStatus.complete)
        ' This line can keep the exception picture on but never turn it on, and only while the
        ' copying picture shows, which is the failed-copy state.
        PictureBoxDTFlashException.Visible = PictureBoxDTFlashException.Visible And PictureBoxDTFlashCopyingFiles.Visible
        PictureBoxDTFlashPendingtransfer.Visible = False
        PictureBoxDTWatingtoeject.Visible = False
        PictureBoxDTNoflashpendingtransfer.Visible = False
        ' Exit is usable only while the complete picture shows, that is, once the status is
        ' complete or later.
        btnExit.Enabled = PictureBoxDTComplete.Visible
        fMain.GpsControl1.PictureBoxFlashIn.Visible = PictureBoxDTFlashCopyingFiles.Visible
    End Sub

    ''' <summary>
    ''' Takes in the desktop's reply folder, if the flash drive holds one: its files go into the
    ''' data folder, and the update package to the root folder.
    ''' </summary>
    Private Sub ReceiveDesktopReply()
        ' Matches any folder whose name ends in the device ID plus Desktop. Each match is merged
        ' into the data folder, and the update package it carries is moved to the root, where the
        ' tap handler and Exit look for it.
        For Each reply As String In Directory.GetDirectories("\Hard Disk\", "*" & Settings.DeviceID & "Desktop")
            DirectoryCopy(reply, AppPath & mGlobal.version, True)
            If File.Exists(AppPath & mGlobal.version & "\VitalsMobileflashdt.cab") Then
                FileMoveSafe(AppPath & mGlobal.version & "\VitalsMobileflashdt.cab", "\VitalsMobileflashdt.cab")
            End If
        Next
    End Sub

    Private Sub PictureBoxDTFlashNoTransfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxDTFlashNoTransfer.Click

        ' The reply has to be taken in before DeleteOlderFolders runs, because its folder name
        ' contains the device ID and would otherwise be deleted.
        ReceiveDesktopReply()
        DeleteOlderFolders()
        Try
            ' The transfer ID is the local time as yyyyMMddHHmmss followed by GetDeviceID(). It
            ' names the folder on the drive and the Desktop folder that Back removes.
            Settings.fDTID = Now.ToString("yyyyMMddHHmmss")

            Settings.fDTID += GetDeviceID()
            Directory.CreateDirectory("\Hard Disk\" & Settings.fDTID & "\Data")


        Catch ex As Exception
            ' If building the ID or creating its folder fails, the ID becomes the time, a fixed
            ' suffix and a digit from 0 to 8 taken from Rnd.
            Settings.fDTID = Now.ToString("yyyyMMddHHmmss") & "HC-100_EVNEZO" & Int(9 * Rnd())
        End Try
        Try


            lblDT1.Text = Translation.Translate("TRANSFER ID") & "  : " & Settings.fDTID
            lblDT1.Visible = True
            lblDT2.Text = Translation.Translate("COPYING FILES")
            lblDT3.Text = Translation.Translate("PLEASE WAIT ...")

            PictureBoxDTFlashNoTransfer.Visible = False
            PictureBoxDTFlashCopyingFiles.Visible = True
            fMain.fDTstatus = fMain.FlashDTStatus.flashcopying
            CType(Me.Parent, fMain).GpsControl1.PictureBoxFlashIn.Visible = True
            btnCancel.Text = "Cancel"
        Catch ex As Exception

        End Try

        ' A failed copy stays flashcopying, so that Back removes the partial folders.
        If DirectoryCopy(AppPath & mGlobal.version, "\Hard Disk\" & Settings.fDTID & "\Data", True) Then
            ' An update package at the root, such as one moved there by ReceiveDesktopReply, sets
            ' the status to completeinstallvm so that Exit will offer to install it.
            If File.Exists("\VitalsMobileflashdt.cab") Then
                fMain.fDTstatus = fMain.FlashDTStatus.completeinstallvm
            Else
                fMain.fDTstatus = fMain.FlashDTStatus.complete
            End If
            btnCancel.Text = "Back"
        Else
            lblDT2.Text = Translation.Translate("TRANSFER FAILED")
            lblDT3.Text = ""
            PictureBoxDTFlashException.Visible = True
        End If
        ' On success this shows the complete picture; on failure it keeps the failure labels and
        ' the exception picture.
        ShowStatus()
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        fMain.CleanUp()
        ' Installing needs both the completeinstallvm status and the package still present at the
        ' root.
        If fMain.fDTstatus = fMain.FlashDTStatus.completeinstallvm And File.Exists("\VitalsMobileflashdt.cab") Then
            ' DefaultButton2 makes No the preselected answer.
            If MsgBox("Vitals Mobile - HC needs to be updated. Continue?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                Dim processvm As New Process()
                Try
                    ' The data text files are renamed to .bak before the package runs. WaitForExit
                    ' blocks until the process ends, and any error skips the rest of the install
                    ' silently.
                    MakeBackupOfTxtFiles()

                    processvm.StartInfo.FileName = "\VitalsMobileflashdt.cab"
                    processvm.Start()
                    processvm.WaitForExit()


                Catch exp As Exception

                End Try
            End If
        End If


        ' The main form closes whether or not the update ran.
        frmMain.Close()


    End Sub

    ''' <summary>
    ''' Each of the seven data text files found in the data folder is moved to the same name with a
    ''' .bak extension; a file that does not exist is skipped.
    ''' </summary>
    Private Sub MakeBackupOfTxtFiles()
        Dim Sourcefile As String
        Dim Destinationfile As String

        Sourcefile = AppPath & mGlobal.version & "\activities.txt"
        Destinationfile = AppPath & mGlobal.version & "\activities.bak"
        If File.Exists(Sourcefile) Then
            FileMoveSafe(Sourcefile, Destinationfile)


        End If

        Sourcefile = AppPath & mGlobal.version & "\fields.txt"
        Destinationfile = AppPath & mGlobal.version & "\fields.bak"
        If File.Exists(Sourcefile) Then
            FileMoveSafe(Sourcefile, Destinationfile)


        End If

        Sourcefile = AppPath & mGlobal.version & "\gps.txt"
        Destinationfile = AppPath & mGlobal.version & "\gps.bak"
        If File.Exists(Sourcefile) Then
            FileMoveSafe(Sourcefile, Destinationfile)


        End If
        Sourcefile = AppPath & mGlobal.version & "\history.txt"
        Destinationfile = AppPath & mGlobal.version & "\history.bak"
        If File.Exists(Sourcefile) Then
            FileMoveSafe(Sourcefile, Destinationfile)


        End If


        Sourcefile = AppPath & mGlobal.version & "\remarks.txt"
        Destinationfile = AppPath & mGlobal.version & "\remarks.bak"
        If File.Exists(Sourcefile) Then
            FileMoveSafe(Sourcefile, Destinationfile)


        End If


        Sourcefile = AppPath & mGlobal.version & "\strings.English.txt"
        Destinationfile = AppPath & mGlobal.version & "\strings.English.bak"
        If File.Exists(Sourcefile) Then
            FileMoveSafe(Sourcefile, Destinationfile)


        End If
        Sourcefile = AppPath & mGlobal.version & "\valves.txt"
        Destinationfile = AppPath & mGlobal.version & "\valves.bak"

        If File.Exists(Sourcefile) Then
            FileMoveSafe(Sourcefile, Destinationfile)
        End If


    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim processvm As New Process()
        Try


            processvm.StartInfo.FileName = "\VitalsMobile.cab"
            processvm.Start()
            processvm.WaitForExit()


        Catch exp As Exception

        End Try
    End Sub
    Public Sub SoftReset()
        SetSystemPowerState(Nothing, POWER_STATE_RESET, POWER_FORCE)
    End Sub
End Class
