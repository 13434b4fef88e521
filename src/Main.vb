''' <summary>
''' Starts the application: it finds the app path, loads settings and translations, then runs fMain
''' until it closes. Afterwards it closes any open serial port and GPS link, disposes the form and
''' unlocks the database, each in its own Try so that one failure cannot skip the rest.
''' </summary>
Module Main

    Public frmMain As fMain

    Public messageShown As Boolean = False

    Sub Main()
        GetAppPath()
        Settings.GetSettings(True)
        LoadTranslationFile()

        frmMain = New fMain

        Application.Run(frmMain) 'Run the main form.

        Try
            If frmMain.Controller.SerialPort.IsOpen Then
                frmMain.Controller.SerialPort.Close()
            End If
        Catch ex As Exception

        End Try

        Try
            If frmMain.GpsControl1.Connected Then
                frmMain.GpsControl1.CloseGPS()
            End If
        Catch ex As Exception

        End Try

        Try
            frmMain.Dispose()
            frmMain = Nothing
        Catch ex As Exception

        End Try

        Try
            UnlockDatabase()
        Catch ex As Exception

        End Try
    End Sub

End Module
