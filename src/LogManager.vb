' Appends timestamped messages to a per-user log file in a Galrolia\TAPI.workstation folder.
' addToLog serializes writers through one shared mutex, gets the path from getLogFile and the
' current length from getLogFileSize, rotates the file when it grows too large, and writes a
' creation header whenever the file is new. getLogFile builds on getDirPath, which creates the
' folders when missing. Constructing a LogManager only logs its argument.
Imports System.IO


Public Class LogManager
    Private Shared mutex As Threading.Mutex = New Threading.Mutex()
    Private Shared sFileName As String = "Log_OutlookPlugin_Galrolia.log"

    Public Sub New(ByVal sLog As String)

        addToLog(sLog)

    End Sub


    Public Shared Sub addToLog(ByVal msg As String)

        ' All calls wait on this one shared mutex, so entries from concurrent threads do not
        ' interleave; the Finally releases it even when writing fails.
        mutex.WaitOne()
        Dim sw As StreamWriter
        Dim nowDat As DateTime = DateTime.Now()

        Dim lfSize As Long
        Dim logFile As String

        Try

            logFile = getLogFile()
            lfSize = getLogFileSize()


            ' Above 500000 bytes the log is rotated, keeping at most one old file. For example,
            ' "Log_OutlookPlugin_Galrolia.log" becomes "Log_OutlookPlugin_Galrolia$" in the same
            ' folder. RenameFile takes a bare name, while DeleteFile takes the full path.
            If (lfSize > 500000) Then

                Try
                    My.Computer.FileSystem.DeleteFile(logFile.Replace(".log", "$"))
                Catch ex As FileNotFoundException
                End Try

                My.Computer.FileSystem.RenameFile(logFile, sFileName.Replace(".log", "$"))
                ' Setting -1 makes the next step treat the log as absent, so the fresh file gets
                ' its header.
                lfSize = -1
            End If

            If lfSize = -1 Then ' file not exist
                sw = New StreamWriter(logFile, append:=True)
                sw.WriteLine("File created At: " & vbCrLf & nowDat.ToString() & vbCrLf & vbCrLf)
                sw.Close()
            End If

            sw = New StreamWriter(logFile, True)
            sw.WriteLine("# At:" & nowDat.ToString() _
                        & vbCrLf & msg _
                        & vbCrLf)
            sw.Flush()
            sw.Close()

        Catch exc As IOException
            MsgBox(exc.ToString())
        Finally
            mutex.ReleaseMutex()
        End Try

    End Sub

    Public Shared Function getLogFileSize() As Long
        Try

            getLogFileSize = My.Computer.FileSystem.GetFileInfo(getLogFile()).Length
        Catch ex As FileNotFoundException
            ' A missing file reports -1, which addToLog reads as a file not yet created.
            getLogFileSize = -1
        End Try

    End Function

    Public Shared Function getLogFile() As String
        getLogFile = getDirPath() & "\" & sFileName
    End Function

    Public Shared Function getDirPath() As String

        getDirPath = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData()

        Dim i As Integer
        ' Finds the fourth backslash to keep the path up to it; for example
        ' C:\Users\X\AppData\Roaming gives C:\Users\X\AppData\.
        i = InStr(getDirPath, "\")
        i = InStr(i + 1, getDirPath, "\")
        i = InStr(i + 1, getDirPath, "\")
        i = InStr(i + 1, getDirPath, "\")

        getDirPath = Left(getDirPath, i)
        getDirPath = getDirPath & "Galrolia"

        If Not My.Computer.FileSystem.DirectoryExists(getDirPath) Then
            My.Computer.FileSystem.CreateDirectory(getDirPath)
        End If

        getDirPath = getDirPath & "\TAPI.workstation"

        If Not My.Computer.FileSystem.DirectoryExists(getDirPath) Then
            My.Computer.FileSystem.CreateDirectory(getDirPath)
        End If
    End Function

End Class
