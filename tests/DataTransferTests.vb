''' <summary>
''' The transfer by flash drive: "\Hard Disk\" is the folder /Hard Disk here, and the update
''' package goes to /VitalsMobileflashdt.cab.
''' </summary>
Public Class DataTransferTests
    Implements IDisposable

    Private Const FlashDrive As String = "/Hard Disk/"
    Private Const Package As String = "/VitalsMobileflashdt.cab"

    ''' <summary>
    ''' Dispose runs first to clear a flash folder or package left by an earlier test, and fDTstatus
    ''' is reset because it is Shared and outlives each program run in the test process.
    ''' </summary>
    Public Sub New()
        Dispose()
        ProgramRun.WriteData("valves.txt", {"ValveID^Location", "V1^Elm St"}, "activities.txt", {"ValveID^Date"})
        fMain.fDTstatus = fMain.FlashDTStatus.noflashnopendingtransfer
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Directory.Exists(FlashDrive) Then Directory.Delete(FlashDrive, True)
        File.Delete(Package)
    End Sub

    ''' <summary>
    ''' Opens the transfer screen with the flash drive present and clicks its picture to start the
    ''' copy; callers assert on the copied files right after, so the copy has finished by the time
    ''' the click returns.
    ''' </summary>
    Private Shared Function Transfer() As DataTransfer
        ProgramRun.Ui(Sub() frmMain.btnDataTransfer.PerformClick())
        Dim screen As DataTransfer = frmMain.DataTransfer1
        Assert.Same(screen, ProgramRun.Front())
        Assert.True(ProgramRun.Ui(Function() screen.PictureBoxDTFlashNoTransfer.Visible))
        ProgramRun.Raise(screen.PictureBoxDTFlashNoTransfer, "OnClick", EventArgs.Empty)
        Return screen
    End Function

    <Fact>
    Public Sub WithoutTheFlashDriveTheScreenSaysSo()
        Using run As New ProgramRun
            ProgramRun.Ui(Sub() frmMain.btnDataTransfer.PerformClick())
            Dim screen As DataTransfer = frmMain.DataTransfer1
            Assert.Equal(fMain.FlashDTStatus.noflashnopendingtransfer, fMain.fDTstatus)
            Assert.True(ProgramRun.Ui(Function() screen.PictureBoxDTNoflashnotransfer.Visible))
            Assert.False(ProgramRun.Ui(Function() screen.PictureBoxDTFlashNoTransfer.Visible Or screen.btnExit.Enabled))
            Assert.Equal("NO FLASH DRIVE", ProgramRun.Ui(Function() screen.lblDT2.Text))
        End Using
    End Sub

    <Fact>
    Public Sub ExportCopiesTheDataFilesAndExitEndsTheProgram()
        Directory.CreateDirectory(FlashDrive)
        Using run As New ProgramRun
            ' A controller at work pauses while the transfer screen is up.
            ProgramRun.Ui(Sub() frmMain.btnController.PerformClick())
            ' Leaving the controller through Menu while it is running makes its timer the one the
            ' transfer pauses.
            ProgramRun.Press(fMain.Controller.btnMenu)
            Dim screen As DataTransfer = Transfer()
            Assert.False(fMain.Controller.tmrControl.Enabled)

            Assert.Equal(fMain.FlashDTStatus.complete, fMain.fDTstatus)
            ' The export lands in a folder named after Settings.fDTID, with the data files under
            ' its Data subfolder.
            Dim copied As String = FlashDrive & Settings.fDTID & "/Data/"
            Assert.Equal(File.ReadAllText(ProgramRun.DataFolder & "valves.txt"), File.ReadAllText(copied & "valves.txt"))
            Assert.True(File.Exists(copied & "activities.txt"))
            Assert.True(ProgramRun.Ui(Function() screen.PictureBoxDTComplete.Visible And screen.btnExit.Enabled))
            Assert.False(ProgramRun.Ui(Function() fMain.GpsControl1.PictureBoxFlashIn.Visible))

            ' Back keeps a completed transfer's folders and restarts the controller.
            ProgramRun.Ui(Sub() screen.btnCancel.PerformClick())
            Assert.True(File.Exists(copied & "valves.txt"))
            Assert.True(fMain.Controller.tmrControl.Enabled)

            ' The status is set to complete so that the reopened screen enables Exit, and Exit's
            ' click makes Main return, which Ended waits up to 20 seconds for.
            fMain.fDTstatus = fMain.FlashDTStatus.complete
            ProgramRun.Ui(Sub() frmMain.btnDataTransfer.PerformClick())
            ProgramRun.Ui(Sub() screen.btnExit.PerformClick())
            Assert.True(run.Ended())
        End Using
    End Sub

    <Fact>
    Public Sub DesktopReplyFilesArriveAndItsPackageAsksForTheUpdate()
        ' A reply folder is named by a 14-digit time stamp, the device ID and "Desktop"; its data
        ' files replace the program's, and its .cab package goes to the Package path, not the data
        ' folder.
        Dim reply As String = FlashDrive & "20260101000000" & GetDeviceID() & "Desktop/"
        Directory.CreateDirectory(reply)
        File.WriteAllLines(reply & "valves.txt", {"ValveID^Location", "V9^From the desktop"})
        File.WriteAllText(reply & "VitalsMobileflashdt.cab", "package")
        Using run As New ProgramRun
            Transfer()
            Assert.Equal({"ValveID^Location", "V9^From the desktop"}, File.ReadAllLines(ProgramRun.DataFolder & "valves.txt"))
            Assert.Equal("package", File.ReadAllText(Package))
            Assert.False(File.Exists(ProgramRun.DataFolder & "VitalsMobileflashdt.cab"))
            ' The reply folder is deleted once it has been taken in, and the export to the fDTID
            ' folder still runs.
            Assert.False(Directory.Exists(reply))
            Assert.Equal(fMain.FlashDTStatus.completeinstallvm, fMain.fDTstatus)
            Assert.True(File.Exists(FlashDrive & Settings.fDTID & "/Data/valves.txt"))
        End Using
    End Sub

    <Fact>
    Public Sub AFailedCopyShowsTheExceptionAndBackRemovesItsFolders()
        Directory.CreateDirectory(FlashDrive)
        Using run As New ProgramRun
            ' The data folder cannot be read while the transfer runs.
            Directory.Move(ProgramRun.DataFolder, ProgramRun.Folder & "Data.away")
            Dim screen As DataTransfer
            ' The Finally moves the data folder back even if Transfer throws, so Dispose and later
            ' tests find it in place.
            Try
                screen = Transfer()
            Finally
                Directory.Move(ProgramRun.Folder & "Data.away", ProgramRun.DataFolder)
            End Try
            ' The status stays at flashcopying after the failure, so Exit remains disabled and the
            ' partial fDTID folder is left until Back removes it and resets the status.
            Assert.Equal(fMain.FlashDTStatus.flashcopying, fMain.fDTstatus)
            Assert.True(ProgramRun.Ui(Function() screen.PictureBoxDTFlashException.Visible And fMain.GpsControl1.PictureBoxFlashIn.Visible))
            Assert.False(ProgramRun.Ui(Function() screen.btnExit.Enabled))
            Assert.True(Directory.Exists(FlashDrive & Settings.fDTID))

            ProgramRun.Ui(Sub() screen.btnCancel.PerformClick())
            Assert.False(Directory.Exists(FlashDrive & Settings.fDTID))
            Assert.Equal(fMain.FlashDTStatus.noflashnopendingtransfer, fMain.fDTstatus)
        End Using
    End Sub

    <Fact>
    Public Sub ACopyThatFailsInASubfolderFails()
        ' The destination holds a file where the source has the folder trqfiles.
        Directory.CreateDirectory(FlashDrive & "from/trqfiles")
        File.WriteAllText(FlashDrive & "from/trqfiles/run.txt", "")
        Directory.CreateDirectory(FlashDrive & "to")
        File.WriteAllText(FlashDrive & "to/trqfiles", "")
        ' DirectoryCopy, with its third argument True, reports the failure in the subfolder as a
        ' False result instead of throwing.
        Assert.False(DataTransfer.DirectoryCopy(FlashDrive & "from", FlashDrive & "to", True))
    End Sub

End Class
