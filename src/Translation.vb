' Loads the key=value pairs of strings.<currentLang>.txt into dictCurrentLang and its inverse
' dictReverseLang. Translate and ReverseTranslate then look text up in either direction, falling
' back to the text they were given.
Option Compare Text

Imports System.IO

Module Translation

    Public Property TranslationFileLoaded() As Boolean
        Get
            Return _loaded
        End Get
        Set(value As Boolean)
            _loaded = value
        End Set
    End Property
    Private _loaded As Boolean = False
    ''' <summary>
    ''' On a missing or unreadable file it shows a message and returns False; _loaded stays False,
    ''' so a later call tries again.
    ''' </summary>
    Public Function LoadTranslationFile() As Boolean
        If _loaded Then
            Return True
        End If
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim line As String
            Dim lineNumber As Integer = 0
            Dim filepath, altpath As String
            Dim objReader As StreamReader
            filepath = "strings." & currentLang & ".txt"
            altpath = "strings." & currentLang & ".bak"
            filepath = AppPath & mGlobal.version & "\" & filepath
            altpath = AppPath & mGlobal.version & "\" & altpath

            ' A .bak file, if present, is passed to FileMoveSafe with the .txt path as destination
            ' before reading.
            If File.Exists(altpath) Then
                FileMoveSafe(altpath, filepath)
            End If

            If File.Exists(filepath) Then
                objReader = New StreamReader(filepath, System.Text.Encoding.Default)
                dictCurrentLang = New Dictionary(Of String, String)
                dictReverseLang = New Dictionary(Of String, String)

                line = objReader.ReadLine()
                While Not (line Is Nothing)
                    lineNumber += 1
                    Try
                        If InStr(1, line, "=") <> 0 And InStr(1, line, "=") <> 1 Then
                            ' Only the first two parts are used: "Save=Guardar" maps Save to
                            ' Guardar and Guardar back to Save.
                            Dim arr() As String = line.Split(CChar("="))
                            ' A repeated key or value makes Add throw and the line is skipped, but
                            ' a forward entry added before a reverse clash stays.
                            dictCurrentLang.Add(arr(0), arr(1))
                            dictReverseLang.Add(arr(1), arr(0))
                        End If

                    Catch ex As Exception

                    Finally
                        line = objReader.ReadLine()
                    End Try
                End While
                objReader.Close()
                _loaded = True
                Cursor.Current = Cursors.Default
                Return True
            Else
                Throw New Exception
            End If
        Catch ex As Exception
            MessageBox.Show(Translate("Unable to read the appropriate language file.") & " " & Translate("Please synchronize device with Vitals Desktop."))
        End Try
        Cursor.Current = Cursors.Default
    End Function
    Public Function Translate(ByVal Caption As String) As String
        Try
            ' Returns Caption unchanged when it has no entry or no file was loaded.
            Translate = dictCurrentLang(Caption)

        Catch ex As Exception
            Return Caption
        End Try
    End Function
    Public Function ReverseTranslate(ByVal Caption As String) As String
        Try
            ReverseTranslate = dictReverseLang(Caption)
        Catch ex As Exception
            Return Caption
        End Try
    End Function

End Module
