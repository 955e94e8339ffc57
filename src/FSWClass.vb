''' <summary>
''' Watches one folder for files to process and reports them as FileNameQueMsg items on the shared
''' FileNameQue. Dispatch runs the whole life cycle on the calling thread. It queues a start marker
''' and starts a FileSystemWatcher whose Created and Renamed handlers queue new files. It then
''' queues each file already present and polls until endthread is set or the folder vanishes, ending
''' with an ..END or ..ERROR message. Every message carries MyIndex as Minx, so a reader of the
''' queue can tell watchers apart, and every file passes the same extension and attribute filter
''' before it is queued.
''' </summary>
Public Class FSWClass

    ''' <summary>
    ''' Copied into Minx of every message; stays -1 unless set before Dispatch runs.
    ''' </summary>
    Public MyIndex As Integer = -1
    ''' <summary>
    ''' Folder to watch; read at start and again on each existence check, so it must be set before
    ''' Dispatch is called.
    ''' </summary>
    Public FSWpath As String = ""
    ''' <summary>
    ''' Stop flag polled by Dispatch about every two seconds; Dispatch also sets it itself when the
    ''' folder disappears.
    ''' </summary>
    Public endthread As Boolean = False
    Private FSWObj As IO.FileSystemWatcher


    ''' <summary>
    ''' The filter skips .ERROR and .WRKTMP extensions in any letter case, directories, and system,
    ''' offline, compressed or encrypted files, and it requires the Archive bit to be set; only a
    ''' file that passes is queued as FSWcr.
    ''' </summary>
    Private Sub FSW_Created(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs)
        Dim minfof As IO.FileInfo
        minfof = New IO.FileInfo(e.FullPath)
        If (StrComp(minfof.Extension, ".ERROR", CompareMethod.Text) <> 0) And (StrComp(minfof.Extension, ".WRKTMP", CompareMethod.Text) <> 0) AndAlso _
        (minfof.Attributes And IO.FileAttributes.Directory) <> IO.FileAttributes.Directory AndAlso _
        (minfof.Attributes And IO.FileAttributes.System) <> IO.FileAttributes.System AndAlso _
        (minfof.Attributes And IO.FileAttributes.Offline) <> IO.FileAttributes.Offline AndAlso _
        (minfof.Attributes And IO.FileAttributes.Compressed) <> IO.FileAttributes.Compressed AndAlso _
        (minfof.Attributes And IO.FileAttributes.Encrypted) <> IO.FileAttributes.Encrypted AndAlso _
        (minfof.Attributes And IO.FileAttributes.Archive) = IO.FileAttributes.Archive Then
            Dim emsg As FileNameQueMsg
            emsg = New FileNameQueMsg
            emsg.Minx = Me.MyIndex
            emsg.Mtyp = FSWcr  'event
            emsg.FilePath = minfof.DirectoryName
            ' Name without extension: for report.txt the length is 10 minus 4 for .txt, so Mid
            ' keeps the first 6 characters, report. A name with no extension keeps its full
            ' length.
            emsg.FileName = Mid(minfof.Name, 1, minfof.Name.Length - minfof.Extension.Length)
            emsg.FileExtension = minfof.Extension
            FileNameQue.Enqueue(emsg)
        End If

    End Sub

    ''' <summary>
    ''' Same filter and message as FSW_Created but typed FSWrn; e.FullPath is the new name, so the
    ''' file is reported under the name it was renamed to.
    ''' </summary>
    Private Sub FSW_Renamed(ByVal sender As Object, ByVal e As System.IO.RenamedEventArgs)
        Dim minfof As IO.FileInfo
        minfof = New IO.FileInfo(e.FullPath)
        If (StrComp(minfof.Extension, ".ERROR", CompareMethod.Text) <> 0) And (StrComp(minfof.Extension, ".WRKTMP", CompareMethod.Text) <> 0) AndAlso _
        (minfof.Attributes And IO.FileAttributes.Directory) <> IO.FileAttributes.Directory AndAlso _
        (minfof.Attributes And IO.FileAttributes.System) <> IO.FileAttributes.System AndAlso _
        (minfof.Attributes And IO.FileAttributes.Offline) <> IO.FileAttributes.Offline AndAlso _
        (minfof.Attributes And IO.FileAttributes.Compressed) <> IO.FileAttributes.Compressed AndAlso _
        (minfof.Attributes And IO.FileAttributes.Encrypted) <> IO.FileAttributes.Encrypted AndAlso _
        (minfof.Attributes And IO.FileAttributes.Archive) = IO.FileAttributes.Archive Then
            Dim emsg As FileNameQueMsg
            emsg = New FileNameQueMsg
            emsg.Minx = Me.MyIndex
            emsg.Mtyp = FSWrn 'event
            emsg.FilePath = minfof.DirectoryName
            emsg.FileName = Mid(minfof.Name, 1, minfof.Name.Length - minfof.Extension.Length)
            emsg.FileExtension = minfof.Extension
            FileNameQue.Enqueue(emsg)
        End If

    End Sub

    ''' <summary>
    ''' Like the Created handler, but before queueing as FSWcg it opens and closes the file; if the
    ''' open throws, for example because another process still holds the file or it is gone, the
    ''' exception is swallowed and nothing is queued.
    ''' </summary>
    Private Sub FSW_Changed(ByVal source As Object, ByVal e As IO.FileSystemEventArgs)
        Dim minfof As IO.FileInfo
        minfof = New IO.FileInfo(e.FullPath)
        If (StrComp(minfof.Extension, ".ERROR", CompareMethod.Text) <> 0) And (StrComp(minfof.Extension, ".WRKTMP", CompareMethod.Text) <> 0) AndAlso _
        (minfof.Attributes And IO.FileAttributes.Directory) <> IO.FileAttributes.Directory AndAlso _
        (minfof.Attributes And IO.FileAttributes.System) <> IO.FileAttributes.System AndAlso _
        (minfof.Attributes And IO.FileAttributes.Offline) <> IO.FileAttributes.Offline AndAlso _
        (minfof.Attributes And IO.FileAttributes.Compressed) <> IO.FileAttributes.Compressed AndAlso _
        (minfof.Attributes And IO.FileAttributes.Encrypted) <> IO.FileAttributes.Encrypted AndAlso _
        (minfof.Attributes And IO.FileAttributes.Archive) = IO.FileAttributes.Archive Then
            Try
                Dim emsg As FileNameQueMsg
                emsg = New FileNameQueMsg
                emsg.Minx = Me.MyIndex
                emsg.Mtyp = FSWcg  'event
                emsg.FilePath = minfof.DirectoryName
                emsg.FileName = Mid(minfof.Name, 1, minfof.Name.Length - minfof.Extension.Length)
                emsg.FileExtension = minfof.Extension
                Dim strm1 As IO.FileStream
                strm1 = minfof.Open(IO.FileMode.Open)
                strm1.Close()
                FileNameQue.Enqueue(emsg)
            Catch ex As Exception
                'do nothing
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Blocks until endthread is set or the folder disappears. The "..START" marker comes first,
    ''' then existing files. The watcher starts before the listing, so no file created meanwhile is
    ''' missed, and its events can arrive among the existing files.
    ''' </summary>
    Public Sub Dispatch()
        Dim blinker As Integer = 0
        Dim emsg As FileNameQueMsg
        emsg = New FileNameQueMsg
        emsg.Minx = Me.MyIndex
        emsg.Mtyp = FSWmsg  'dbg
        emsg.FilePath = FSWpath
        emsg.FileName = ""
        emsg.FileExtension = ""
        Try
            Dim finfo As IO.DirectoryInfo
            finfo = New IO.DirectoryInfo(FSWpath)
            ' A missing folder skips the watcher entirely and yields only the ..END Initially
            ' Exists=False message.
            If finfo.Exists Then
                emsg.FileName = "..START"
                FileNameQue.Enqueue(emsg)
                System.Threading.Thread.Sleep(1)

                FSWObj = New IO.FileSystemWatcher
                With FSWObj
                    ' Events stay off while the properties are set and are switched on only at the
                    ' last step. An empty Filter matches all file names, and
                    ' NotifyFilters.FileName limits events to name changes such as create and
                    ' rename.
                    .EnableRaisingEvents = False
                    .Filter = ""
                    .Path = FSWpath
                    .IncludeSubdirectories = False
                    AddHandler .Created, AddressOf FSW_Created
                    AddHandler .Renamed, AddressOf FSW_Renamed
                    .NotifyFilter = IO.NotifyFilters.FileName
                    .EnableRaisingEvents = True
                End With
                ' Only top-level files are listed, matching IncludeSubdirectories = False for the
                ' watcher.
                For Each fi1 As IO.FileInfo In finfo.GetFiles()
                    If (StrComp(fi1.Extension, ".ERROR", CompareMethod.Text) <> 0) And (StrComp(fi1.Extension, ".WRKTMP", CompareMethod.Text) <> 0) AndAlso _
                (fi1.Attributes And IO.FileAttributes.Directory) <> IO.FileAttributes.Directory AndAlso _
                (fi1.Attributes And IO.FileAttributes.System) <> IO.FileAttributes.System AndAlso _
                (fi1.Attributes And IO.FileAttributes.Offline) <> IO.FileAttributes.Offline AndAlso _
                (fi1.Attributes And IO.FileAttributes.Compressed) <> IO.FileAttributes.Compressed AndAlso _
                (fi1.Attributes And IO.FileAttributes.Encrypted) <> IO.FileAttributes.Encrypted AndAlso _
                (fi1.Attributes And IO.FileAttributes.Archive) = IO.FileAttributes.Archive Then
                        emsg.Minx = Me.MyIndex
                        emsg.Mtyp = FSWin 'existing file
                        emsg.FilePath = fi1.DirectoryName
                        emsg.FileName = Mid(fi1.Name, 1, fi1.Name.Length - fi1.Extension.Length)
                        emsg.FileExtension = fi1.Extension
                        FileNameQue.Enqueue(emsg)
                        System.Threading.Thread.Sleep(1)
                    End If
                Next fi1
                ' Fields are reset here, but they are only queued when the loop ends with one of
                ' the ..END messages, which therefore carry FSWpath and an empty extension.
                emsg.Minx = Me.MyIndex
                emsg.Mtyp = FSWmsg  'dbg
                emsg.FilePath = FSWpath
                emsg.FileName = ""
                emsg.FileExtension = ""
                ' Each pass sleeps 1999 ms, so a stop request is noticed within about two seconds.
                ' The folder is rechecked when blinker exceeds 15, that is every 16 passes: 16 ×
                ' 1999 = 31984 ms, roughly 32 seconds.
                Do While Not endthread
                    System.Threading.Thread.Sleep(1999)
                    blinker += 1
                    ' Checking endthread here avoids an existence check when a stop was requested
                    ' during the sleep.
                    If blinker > 15 And Not endthread Then
                        blinker = 0
                        finfo = New IO.DirectoryInfo(FSWpath)
                        If Not finfo.Exists Then
                            emsg.Minx = Me.MyIndex
                            emsg.Mtyp = FSWwrn 'terminate
                            emsg.FileName = "..END Closed Exists=False"   'search string
                            FileNameQue.Enqueue(emsg)
                            ' Setting the flag ends the loop, which then also queues ..END Thread
                            ' Cmd, so a vanished folder produces two ..END messages.
                            endthread = True
                        End If
                    End If
                Loop
                FSWObj.EnableRaisingEvents = False
                emsg.Minx = Me.MyIndex
                emsg.Mtyp = FSWwrn 'terminate
                emsg.FileName = "..END Thread Cmd"   'search string
                FileNameQue.Enqueue(emsg)
            Else
                emsg.Minx = Me.MyIndex
                emsg.Mtyp = FSWwrn 'terminate
                emsg.FileName = "..END Initially Exists=False"   'search string
                FileNameQue.Enqueue(emsg)
            End If
        Catch ex As Exception
            ' Any exception in setup, listing or polling lands here; the text goes in
            ' FileExtension because FileName holds the fixed ..ERROR Trap marker.
            emsg.Minx = Me.MyIndex
            emsg.Mtyp = FSWerr 'if an error
            emsg.FilePath = FSWpath
            emsg.FileName = "..ERROR Trap "   'error string
            emsg.FileExtension = ex.Message  'error message
            FileNameQue.Enqueue(emsg)
        End Try
        ' Runs after both normal and error exits. FSWObj is Nothing when the folder was missing at
        ' start or the error came before the watcher was built. Handlers are detached before
        ' Dispose, and any failure here is ignored.
        Try
            If FSWObj IsNot Nothing Then
                FSWObj.EnableRaisingEvents = False
                RemoveHandler FSWObj.Created, AddressOf FSW_Created
                RemoveHandler FSWObj.Renamed, AddressOf FSW_Renamed
                FSWObj.Dispose()
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
