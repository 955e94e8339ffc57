Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports System.IO
Public Module Module1

    Public Const CompanyName As String = "Example Vendor"

    Public Const MANUALinfolder = "*MANUAL*"
    Public Const MANUALtyp = 0 'Manual thread type upd;
    ''' <summary>
    ''' Message type codes fall in bands: 7-9 manual, 11-14 and 17-19 folder watch, 27-29 task. Mtyp
    ''' is the only type field a message carries, so values must stay unique across bands.
    ''' </summary>
    Public Const MANmsg = 7
    Public Const MANwrn = 8
    Public Const MANerr = 9
    Public Const FSWin = 11 'folder watch thread input msg
    Public Const FSWcr = 12 'file created
    Public Const FSWrn = 13 'file renamed
    Public Const FSWcg = 14 'file changed
    Public Const FSWmsg = 17   'since folder watch previously used 11 - 14 and 17-19 for reformatter messages we will retain those #
    Public Const FSWwrn = 18
    Public Const FSWerr = 19
    Public Const TSKmsg = 27    '...and the thread msg built them here in comments...
    Public Const TSKwrn = 28    '1 - process start watch (input folder name uid formatted below (see INFdefines comments))...
    Public Const TSKerr = 29    '     +"IF_uid"..."IF_folder"
    '2 - date time error
    '3 - directory sub-heading
    '4 - create/delete error
    '5 - directory error
    Public Structure FileNameQueMsg
        Public Minx As Integer
        Public Mtyp As Integer      'msg type
        Public FilePath As String
        Public FileName As String
        Public FileExtension As String
    End Structure
    ''' <summary>
    ''' FSW_evalfile, FSW_dotask and FSW_notfoundFS read this shared field rather than a parameter,
    ''' so it must hold the current message for the whole call, with Minx indexing the watch arrays.
    ''' </summary>
    Public DQueMsg As FileNameQueMsg    'used to "pop" messages from queue - what processing routine will use

    Public filcpyDB As New FCF_accessDB()

    Public TaskFileNameQue As New Queue()
    Public FileNameQue As New Queue()

    Public ProcessCurrentFilesOnStart As Boolean = False
    Public Form3Response As String = ""

    Public ManualIFspec As InFolderDef
    Public ManualFSpec As FileSpecDef

    Public Sub Main()
        ' Visual styles apply only to controls created after this call, so it stays before Form1
        ' is made.
        Application.EnableVisualStyles()
        Application.DoEvents()
        Application.Run(New Form1())
    End Sub
    Public ManualFSpecOutFolders() As String


    ''' <summary>
    ''' Arrays declared with this bound have 100 slots, indexes 0 to 99.
    ''' </summary>
    Public Const maxwatchthreads = 99   'threads that read input folder and process fsw thread messages
    Public WatchThread(maxwatchthreads) As System.Threading.Thread    'watch threads -  can have muliiple one for each folder specs
    Public WatchObj(maxwatchthreads) As FSWClass
    Public WatchINDBTBL(maxwatchthreads) As InFolderDef                  'folder definition record for each inputs
    Public WatchFSDBTBL(maxwatchthreads) As DataTable                 'file specs for file watcher records found for each input folder

    ''' <summary>
    ''' Arrays declared with this bound have 10 reformatter slots, indexes 0 to 9.
    ''' </summary>
    Public Const maxreformatters = 9    'reformatters comsume scanning results and execute tasks
    'reformatter thread work area instance counts and message data areas
    Public FmtStatOK As Integer = 0
    Public FmtStatERR As Integer = 0
    Public FmtStatREQ As Integer = 0

    Public FmtInFile(maxreformatters) As String
    Public FmtQueMsg(maxreformatters) As FileNameQueMsg
    Public FmtInSz(maxreformatters) As Long
    Public FmtInPtr(maxreformatters) As Long
    Public FmtOutFile(maxreformatters) As String

    Public FmtThread(maxreformatters) As System.Threading.Thread
    Public FmtObj(maxreformatters) As TaskClass                    'obj to create a refomat thread instance
    ''' <summary>
    ''' Builds the output name for the current DQueMsg, logs the start and returns the result of
    ''' TSK_dofile. Naming steps run in this order: day rename, then prefix, suffix or replace, then
    ''' date stamp, then the input extension Qext is added back.
    ''' </summary>
    Public Function FSW_dotask(ByVal taskindex As Integer, ByVal FSentry As FileSpecDef) As Integer
        Dim Qext As String = DQueMsg.FileExtension
        ' Now is read once so the day number and date stamp agree even if the call spans midnight.
        Dim Tnow As Date = Now
        Dim stmpary() As String
        Dim nary As Integer
        Dim xi As Integer
        Dim outfname As String

        '--------Build the output file name-----------
        '23 rename case; substitute current day number
        If FSentry.FS_append < 3 And StrComp(FSentry.FS_name23mod, "231", CompareMethod.Text) = 0 Then
            If DQueMsg.FileName.Length > 0 Then
                '------------original foldcpy format---------
                'FS_append hold the number of characters to drop from the first accessor of the con filename:
                '         n <= 3  fcon = d;proj=vjjjpppp.d01
                '         n = 4   fcon = dd;proj=vjjjpppp.d01
                'filnm = filename + 2 digit day number (formated from Now.day value)
                stmpary = DQueMsg.FileName.Split("."c)
                nary = stmpary.Length
                xi = 0
                If nary > 0 Then
                    'the rules: 1st extension is first character of file name
                    '           2nd extension is day fromating from now 01-31
                    '           all the rest recycled
                    outfname = Mid(stmpary(0), 1, 1) & Format(Tnow.Day, "00")
                    If stmpary(0).Length > 3 Then
                        outfname = outfname & Mid(stmpary(0), 4, 1)
                        If stmpary(0).Length > 4 Then
                            outfname = outfname & Mid(stmpary(0), 5)
                        End If
                    End If
                    ' Later dot parts are kept as they are: x.y.z on day 7 gives x07.y.z.
                    xi = xi + 1
                    While xi < nary
                        outfname = outfname & "." & stmpary(xi)
                        xi = xi + 1
                    End While
                Else
                    outfname = DQueMsg.FileName & Format(Tnow.Day, "00")
                End If
                '--------------change to add day of month do end--------
            Else
                ' An empty name becomes just the day number, such as 07.
                outfname = DQueMsg.FileName & Format(Tnow.Day, "00")
            End If
        Else
            outfname = DQueMsg.FileName
        End If


        '------------------ handle the preffix and suffix---------------
        'just use 3 cases nc-  no change, pf= preffix, sf= suffix
        If FSentry.FS_append > 0 And FSentry.FS_appendtext.Length > 0 Then
            If FSentry.FS_append = 1 Then   'suffix
                outfname = outfname & "." & FSentry.FS_appendtext
            ElseIf FSentry.FS_append = 2 Then
                outfname = FSentry.FS_appendtext & "." & outfname
            ElseIf FSentry.FS_append = 3 Then
                outfname = FSentry.FS_appendtext    'complete change of name
            End If
        End If

        'append yyyymmdd
        If FSentry.FS_appenddate > 0 Then
            ' Adds a dot and eight digits, year then month then day, after any prefix or suffix
            ' and before the extension.
            outfname = outfname & "." & Format(Tnow.Year, "0000") & Format(Tnow.Month, "00") & Format(Tnow.Day, "00")
        End If

        'launch task
        Dim emsg As New FileNameQueMsg()
        ' The log message fields carry text rather than a path: FilePath holds the label, FileName
        ' the full input path, FileExtension the spec.
        emsg.Minx = 0 'the tasks array instance that taskentrythreadback will take ownership of
        emsg.Mtyp = FSWmsg
        emsg.FilePath = "start task(" + CStr(taskindex) + ") input file="
        ' FileExtension is joined with no separator, so it must hold its own leading dot, if any.
        ' The same holds for the paths passed below.
        emsg.FileName = DQueMsg.FilePath & "\" & DQueMsg.FileName & DQueMsg.FileExtension
        emsg.FileExtension = "using file spec= " & FSentry.FS_spec
        ' Queued before the task runs, so the start is logged even if the task then fails.
        FileNameQue.Enqueue(emsg)


        ' The output name keeps the input extension: outfname plus Qext.
        Return TSK_dofile(taskindex, DQueMsg.FilePath, FSentry.FS_reformat, WatchINDBTBL(DQueMsg.Minx).IF_processaction, DQueMsg.FilePath + "\" + DQueMsg.FileName + DQueMsg.FileExtension, outfname + Qext, FSentry)

    End Function
    ''' <summary>
    ''' Starts a TaskClass thread on one file in slot taskindex, which FmtInFile then marks busy.
    ''' The manual slot takes the output folders Form2 handed back; a watched folder's task takes
    ''' the OF_TBL rows owned by the spec (by the folder itself for no-spec-found files). Returns
    ''' 0 when the task started, -1 when there is no output folder to copy to.
    ''' </summary>
    Public Function TSK_dofile(ByVal taskindex As Integer, ByVal infolder As String, ByVal reformat As Integer, ByVal processaction As Integer, ByVal inpathfilename As String, ByVal outfilename As String, ByVal FSentry As FileSpecDef) As Integer
        Dim task As New TaskClass
        If StrComp(infolder, MANUALinfolder) = 0 Then
            task.outfolders = ManualFSpecOutFolders
        Else
            Dim outDT As DataTable = filcpyDB.OutFolderFindAllByFolderOwner(FSentry.FS_folder, FSentry.FS_spec)
            If outDT IsNot Nothing AndAlso outDT.Rows.Count > 0 Then
                ReDim task.outfolders(outDT.Rows.Count - 1)
                For xi As Integer = 0 To outDT.Rows.Count - 1
                    task.outfolders(xi) = outDT.Rows(xi).Item("OF_outfolder")
                Next
            End If
        End If
        If task.outfolders Is Nothing OrElse task.outfolders.Length = 0 Then
            Dim emsg As New FileNameQueMsg()
            emsg.Minx = 0
            emsg.Mtyp = TSKerr
            emsg.FilePath = inpathfilename
            emsg.FileName = "ERR: TASK(" + CStr(taskindex) + ") no output folders"
            emsg.FileExtension = "for file spec= " & FSentry.FS_spec
            FileNameQue.Enqueue(emsg)
            Return -1
        End If
        task.TSKindex = taskindex
        task.inpathfilename = inpathfilename
        task.processaction = processaction
        task.outfilename = outfilename
        task.formatit = (reformat <> 0)
        task.inrecsz = FSentry.FS_inrec
        task.incr = FSentry.FS_incr
        task.inlf = FSentry.FS_inlf
        task.outrecsz = FSentry.FS_outrec
        task.outcr = FSentry.FS_outcr
        task.outlf = FSentry.FS_outlf
        FmtInFile(taskindex) = inpathfilename
        FmtObj(taskindex) = task
        FmtThread(taskindex) = New System.Threading.Thread(AddressOf task.Dispatch)
        FmtThread(taskindex).Start()
        Return 0
    End Function
    ''' <summary>
    ''' Starts the watch of one input folder in slot watchindx: its IF_TBL entry, its file specs,
    ''' and an FSWClass running Dispatch on a thread of its own. Returns "" when the watch started,
    ''' else the reason it did not.
    ''' </summary>
    Public Function FSW_dowatch(ByVal watchindx As Integer, ByVal folder As String) As String
        WatchINDBTBL(watchindx) = Nothing
        WatchINDBTBL(watchindx).IF_folder = folder
        If filcpyDB.InFolderFind(WatchINDBTBL(watchindx)) < 1 Then
            Return "not started: input folder not found in the database " & filcpyDB.GetLastExceptionMsg()
        End If
        WatchFSDBTBL(watchindx) = filcpyDB.FileSpecFindAllByInFolder(folder)
        If WatchFSDBTBL(watchindx) Is Nothing Then
            Return "not started: " & filcpyDB.GetLastExceptionMsg()
        End If
        WatchObj(watchindx) = New FSWClass
        WatchObj(watchindx).MyIndex = watchindx
        WatchObj(watchindx).FSWpath = folder
        WatchThread(watchindx) = New System.Threading.Thread(AddressOf WatchObj(watchindx).Dispatch)
        WatchThread(watchindx).Start()
        Return ""
    End Function
    ''' <summary>
    ''' Copies one file-spec row into a FileSpecDef. With Option Strict Off each column is converted
    ''' implicitly, so a DBNull in any column throws rather than giving an empty value.
    ''' </summary>
    Public Function FSW_foundFS(ByVal RW As DataRow) As FileSpecDef
        FSW_foundFS.FS_folder = RW.Item("FS_folder")
        FSW_foundFS.FS_spec = RW.Item("FS_spec")
        FSW_foundFS.FS_append = RW.Item("FS_append")
        FSW_foundFS.FS_appendtext = RW.Item("FS_appendtext")
        FSW_foundFS.FS_appenddate = RW.Item("FS_appenddate")
        FSW_foundFS.FS_name23mod = RW.Item("FS_name23mod")
        FSW_foundFS.FS_xtrastr1 = RW.Item("FS_xtrastr1")
        FSW_foundFS.FS_xtrastr2 = RW.Item("FS_xtrastr2")
        FSW_foundFS.FS_xtrastr3 = RW.Item("FS_xtrastr3")
        FSW_foundFS.FS_reformat = RW.Item("FS_reformat")
        FSW_foundFS.FS_inrec = RW.Item("FS_inrec")
        FSW_foundFS.FS_incr = RW.Item("FS_incr")
        FSW_foundFS.FS_inlf = RW.Item("FS_inlf")
        FSW_foundFS.FS_in1 = RW.Item("FS_in1")
        FSW_foundFS.FS_in2 = RW.Item("FS_in2")
        FSW_foundFS.FS_in3 = RW.Item("FS_in3")
        FSW_foundFS.FS_outrec = RW.Item("FS_outrec")
        FSW_foundFS.FS_outcr = RW.Item("FS_outcr")
        FSW_foundFS.FS_outlf = RW.Item("FS_outlf")
        FSW_foundFS.FS_out1 = RW.Item("FS_out1")
        FSW_foundFS.FS_out2 = RW.Item("FS_out2")
        FSW_foundFS.FS_out3 = RW.Item("FS_out3")
        Return FSW_foundFS
    End Function

    ''' <summary>
    ''' Fallback spec for files no row matched. Naming options come from the input folder record and
    ''' every reformat field is zero. FS_spec gets the folder name, so the start log shows where the
    ''' file came from.
    ''' </summary>
    Public Function FSW_notfoundFS() As FileSpecDef
        FSW_notfoundFS.FS_folder = WatchINDBTBL(DQueMsg.Minx).IF_folder
        FSW_notfoundFS.FS_spec = WatchINDBTBL(DQueMsg.Minx).IF_folder
        FSW_notfoundFS.FS_append = WatchINDBTBL(DQueMsg.Minx).IF_append
        FSW_notfoundFS.FS_appendtext = WatchINDBTBL(DQueMsg.Minx).IF_appendtext
        FSW_notfoundFS.FS_appenddate = WatchINDBTBL(DQueMsg.Minx).IF_appenddate
        FSW_notfoundFS.FS_name23mod = WatchINDBTBL(DQueMsg.Minx).IF_name23mod
        FSW_notfoundFS.FS_xtrastr1 = ""
        FSW_notfoundFS.FS_xtrastr2 = ""
        FSW_notfoundFS.FS_xtrastr3 = ""
        FSW_notfoundFS.FS_reformat = 0
        FSW_notfoundFS.FS_inrec = 0
        FSW_notfoundFS.FS_incr = 0
        FSW_notfoundFS.FS_inlf = 0
        FSW_notfoundFS.FS_in1 = 0
        FSW_notfoundFS.FS_in2 = 0
        FSW_notfoundFS.FS_in3 = 0
        FSW_notfoundFS.FS_outrec = 0
        FSW_notfoundFS.FS_outcr = 0
        FSW_notfoundFS.FS_outlf = 0
        FSW_notfoundFS.FS_out1 = 0
        FSW_notfoundFS.FS_out2 = 0
        FSW_notfoundFS.FS_out3 = 0
        Return FSW_notfoundFS
    End Function

    ''' <summary>
    ''' Scans the folder's spec rows from last to first and acts on the first match, so a later row
    ''' wins over an earlier one that also matches. All comparisons ignore case. Returns -2 when
    ''' nothing matches and the folder does not copy unmatched files.
    ''' </summary>
    Public Function FSW_evalfile(ByVal tskinx As Integer) As Integer
        Dim Tdx As Integer = WatchFSDBTBL(DQueMsg.Minx).Rows.Count
        Dim fskey As String
        Dim fsp As String
        Dim RW As DataRow

        If Tdx > 0 Then
            ' The key is name plus extension, so patterns must include the extension.
            fskey = DQueMsg.FileName & DQueMsg.FileExtension
            While Tdx > 0          'check file for qualifing file specs for this input folder
                Tdx = Tdx - 1      'hopefully this won't be too many otherwise consider preselect
                RW = WatchFSDBTBL(DQueMsg.Minx).Rows(Tdx)
                ' With a leading star the rest must end the key: *.txt matches report.txt. A
                ' pattern of only * matches any non-empty key, because the empty rest equals the
                ' empty tail.
                fsp = RW.Item("FS_spec")
                'now compare file specs with fskey
                If Mid(fsp, 1, 1) = "*" Then
                    'prefix wildcard ignore leading *
                    fsp = Mid(fsp, 2)
                    ' A rest as long as the key or longer can only match the key whole.
                    If fsp.Length < fskey.Length Then
                        If StrComp(fsp, Mid(fskey, fskey.Length - fsp.Length + 1), CompareMethod.Text) = 0 Then
                            Return FSW_dotask(tskinx, FSW_foundFS(RW))
                        End If
                    Else
                        If StrComp(fsp, fskey, CompareMethod.Text) = 0 Then
                            Return FSW_dotask(tskinx, FSW_foundFS(RW))
                        End If
                    End If

                ElseIf Mid(fsp, fsp.Length, 1) = "*" Then
                    'suffix wildcard ignore trailing *
                    fsp = Mid(fsp, 1, fsp.Length - 1)
                    ' With a trailing star the rest must start the key: rep* matches report.txt.
                    If fsp.Length < fskey.Length Then
                        If StrComp(fsp, Mid(fskey, 1, fsp.Length), CompareMethod.Text) = 0 Then
                            Return FSW_dotask(tskinx, FSW_foundFS(RW))
                        End If
                    Else
                        If StrComp(fsp, fskey, CompareMethod.Text) = 0 Then
                            Return FSW_dotask(tskinx, FSW_foundFS(RW))
                        End If
                    End If
                ElseIf fsp.Length = fskey.Length Then
                    ' A pattern without a star is tried only when its length equals the key's.
                    ' Each ? then takes the key's character at the same place.
                    If StrComp(fsp, fskey, CompareMethod.Text) = 0 Then
                        Return FSW_dotask(tskinx, FSW_foundFS(RW))
                    End If
                    'single character wildcard ?
                    Dim stmpary() As String
                    ' Example: AB?D.txt against abxd.txt splits to AB and D.txt and rebuilds
                    ' ABxD.txt, which matches because case is ignored.
                    stmpary = fsp.Split("?"c)
                    Dim nary As Integer = stmpary.Length
                    Dim tmp2 As String
                    Dim xi As Integer
                    If nary > 1 Then
                        nary = nary - 1
                        tmp2 = ""
                        xi = 0
                        While xi < nary
                            tmp2 = tmp2 & stmpary(xi)
                            tmp2 = tmp2 & Mid(fskey, tmp2.Length + 1, 1)
                            xi = xi + 1
                        End While
                        tmp2 = tmp2 & stmpary(xi)
                        If StrComp(tmp2, fskey, CompareMethod.Text) = 0 Then
                            Return FSW_dotask(tskinx, FSW_foundFS(RW))
                        End If
                    End If
                End If

            End While  ' end evaluate against FileSpecDef's 
        End If

        'see if input fsw options are set to copy files with no file spec match
        If WatchINDBTBL(DQueMsg.Minx).IF_copy > 0 Then  '=> yes
            ' Unmatched files are still processed when IF_copy is positive, using the folder's own
            ' naming options.
            Return FSW_dotask(tskinx, FSW_notfoundFS())
        Else
            Return -2   'ignore this file it did not qualify to be copied with no match
        End If

    End Function
End Module
