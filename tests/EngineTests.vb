''' <summary>
''' Runs the copy engine's functions without the forms. FSW_dowatch starts a watch thread for a
''' slot. FSW_evalfile takes the file message left in DQueMsg, matches it against that slot's folder
''' and specs, and starts a task. TSK_dofile runs a copy or reformat on a FmtThread slot. Results
''' show up as files in output folders and as messages on FileNameQue, which the tests drain with
''' TakeMessages, usually after WaitTask has joined the task thread.
''' </summary>
Public Class EngineTests

    ''' <summary>
    ''' Queues a type 12 message for a file in the watched folder of slot 0 as FSWClass would, and
    ''' evaluates it into task slot 1 as FswQueTmr does.
    ''' </summary>
    Private Function Evaluate(ByVal inDir As String, ByVal name As String) As Integer
        File.WriteAllText(Path.Combine(inDir, name), name)
        ' FSW_evalfile reads the message from the shared DQueMsg; Minx 0 ties it to watch slot 0,
        ' and the extension keeps its dot.
        DQueMsg = New FileNameQueMsg With {.Minx = 0, .Mtyp = FSWcr, .FilePath = inDir, .FileName = Path.GetFileNameWithoutExtension(name), .FileExtension = Path.GetExtension(name)}
        Dim rtn As Integer = FSW_evalfile(1)
        ' Only a 0 return starts a task thread; -2, as for an unmatched file with folder copy off,
        ' leaves nothing to wait for.
        If rtn = 0 Then WaitTask(1)
        Return rtn
    End Function

    <Fact>
    Public Sub WatchedFileMatchesItsSpecAndIsNamedByItsRules()
        FreshDatabase()
        Dim inDir As String = NewFolder()
        Dim outDir(5) As String
        For i As Integer = 1 To 5
            outDir(i) = NewFolder()
        Next
        Dim folder As InFolderDef = NewInFolder(inDir)
        folder.IF_processaction = 1
        ' These folder-level naming rules are used for OTHER.DAT, which no spec matches, and not
        ' for the matched files.
        folder.IF_append = 1
        folder.IF_appendtext = "NSF"
        filcpyDB.InFolderAdd(folder)
        AddOutFolder(inDir, inDir, outDir(5))
        ' The specs are upper case and abxd.txt still matches AB?D.TXT, so the test expects
        ' matching to ignore case.
        Dim specs As FileSpecDef() = {NewSpec(inDir, "*.TXT"), NewSpec(inDir, "REP*"), NewSpec(inDir, "AB?D.TXT"), NewSpec(inDir, "EXACT.TXT")}
        specs(0).FS_append = 1
        specs(0).FS_appendtext = "SUF"
        specs(1).FS_append = 2
        specs(1).FS_appendtext = "PRE"
        specs(2).FS_name23mod = "231"
        specs(2).FS_appenddate = 1
        specs(3).FS_append = 3
        specs(3).FS_appendtext = "NEW"
        For i As Integer = 0 To 3
            filcpyDB.FileSpecAdd(specs(i))
            AddOutFolder(inDir, specs(i).FS_spec, outDir(i + 1))
        Next
        Assert.Equal("", FSW_dowatch(0, inDir))
        Try
            Dim today As Date = Now
            Assert.Equal(0, Evaluate(inDir, "NOTE.TXT"))
            ' Append mode 1 puts the text before the extension, so NOTE.TXT becomes NOTE.SUF.TXT;
            ' mode 2 puts it in front and mode 3 replaces the name.
            Assert.True(File.Exists(Path.Combine(outDir(1), "NOTE.SUF.TXT")))
            ' REPORT.TXT matches *.TXT too; the later row wins.
            Assert.Equal(0, Evaluate(inDir, "REPORT.TXT"))
            Assert.True(File.Exists(Path.Combine(outDir(2), "PRE.REPORT.TXT")))
            Assert.Equal(0, Evaluate(inDir, "abxd.txt"))
            ' With name23mod 231 and appenddate set, characters two and three (bx) give way to the
            ' two-digit day, and the yyyyMMdd date goes before the extension, with the original
            ' case kept.
            Assert.Equal({"a" & Format(today, "dd") & "d." & Format(today, "yyyyMMdd") & ".txt"}, Directory.GetFiles(outDir(3)).Select(AddressOf Path.GetFileName))
            Assert.Equal(0, Evaluate(inDir, "EXACT.TXT"))
            Assert.True(File.Exists(Path.Combine(outDir(4), "NEW.TXT")))
            Assert.Equal(1, Directory.GetFiles(outDir(1)).Length)

            Assert.Equal(-2, Evaluate(inDir, "OTHER.DAT"))
            ' FSW_evalfile uses the loaded entry in WatchINDBTBL, so setting folder copy there
            ' alone changes the outcome.
            WatchINDBTBL(0).IF_copy = 1
            Assert.Equal(0, Evaluate(inDir, "OTHER.DAT"))
            Assert.True(File.Exists(Path.Combine(outDir(5), "OTHER.NSF.DAT")))
        Finally
            WatchObj(0).endthread = True
        End Try
    End Sub

    <Fact>
    Public Sub ManualTaskCopiesToEveryOutputFolder()
        FreshDatabase()
        Dim inFile As String = Path.Combine(NewFolder(), "ORDERS.TXT")
        File.WriteAllText(inFile, "ORDER 1" & vbCrLf)
        ManualFSpecOutFolders = {NewFolder(), NewFolder()}
        Dim spec As FileSpecDef = NewSpec(MANUALinfolder, "*.TXT")

        ' With the fourth argument 0, the source is removed after a good copy, as the check below
        ' shows.
        Assert.Equal(0, TSK_dofile(0, MANUALinfolder, 0, 0, inFile, "ORDERS.OUT.TXT", spec))
        Dim msgs As List(Of FileNameQueMsg) = WaitTask(0)

        For Each outDir As String In ManualFSpecOutFolders
            Assert.Equal("ORDER 1" & vbCrLf, File.ReadAllText(Path.Combine(outDir, "ORDERS.OUT.TXT")))
        Next
        Assert.False(File.Exists(inFile))
        Assert.Equal("TASK(0) Completed OK", msgs.Last().FileName & " " & msgs.Last().FileExtension)
        Assert.Equal("", FmtInFile(0))
    End Sub

    <Theory>
    <InlineData(0)>
    <InlineData(1)>
    Public Sub MissingOutputFolderCountsAsError(ByVal reformat As Integer)
        FreshDatabase()
        Dim inFile As String = Path.Combine(NewFolder(), "ORDERS.TXT")
        File.WriteAllText(inFile, "ORDER 1" & vbCrLf)
        Dim outDir As String = NewFolder()
        ' The second folder does not exist; TSK_dofile still returns 0, so the missing folder is
        ' only found while the task runs.
        ManualFSpecOutFolders = {outDir, Path.Combine(outDir, "GONE")}
        Dim spec As FileSpecDef = NewSpec(MANUALinfolder, "*.TXT")
        ' CR LF in and out makes the reformat run copy the record as it is, so both cases expect
        ' the same output.
        spec.FS_incr = 1
        spec.FS_outcr = 1

        Assert.Equal(0, TSK_dofile(0, MANUALinfolder, reformat, 1, inFile, "ORDERS.TXT", spec))
        Dim msgs As List(Of FileNameQueMsg) = WaitTask(0)

        Assert.Equal("ORDER 1" & vbCrLf, File.ReadAllText(Path.Combine(outDir, "ORDERS.TXT")))
        Assert.True(File.Exists(inFile))
        Assert.Equal("with errors(1) encountered", msgs.Last().FileExtension)
    End Sub

    ''' <summary>
    ''' With Delete File set, a task whose only output folder is missing keeps its source: the copy
    ''' skips the folder, and the reformat traps and renames the source to .ERROR.
    ''' </summary>
    <Theory>
    <InlineData(0)>
    <InlineData(1)>
    Public Sub FailedTaskDoesNotDeleteItsSource(ByVal reformat As Integer)
        FreshDatabase()
        Dim inDir As String = NewFolder()
        File.WriteAllText(Path.Combine(inDir, "ORDERS.TXT"), "ORDER 1" & vbCrLf)
        ManualFSpecOutFolders = {Path.Combine(inDir, "GONE")}
        Dim spec As FileSpecDef = NewSpec(MANUALinfolder, "*.TXT")
        spec.FS_incr = 1

        Assert.Equal(0, TSK_dofile(0, MANUALinfolder, reformat, 0, Path.Combine(inDir, "ORDERS.TXT"), "ORDERS.TXT", spec))
        WaitTask(0)

        Assert.Equal("ORDER 1" & vbCrLf, File.ReadAllText(Directory.GetFiles(inDir).Single()))
    End Sub

    <Fact>
    Public Sub TaskWithoutOutputFoldersIsNotStarted()
        FreshDatabase()
        Dim inFile As String = Path.Combine(NewFolder(), "ORDERS.TXT")
        File.WriteAllText(inFile, "ORDER 1")

        ' Slot 2, given a plain folder with no output rows for it, has no output folder, so the
        ' task is refused before any thread starts.
        Assert.NotEqual(0, TSK_dofile(2, Path.GetDirectoryName(inFile), 0, 0, inFile, "ORDERS.TXT", NewSpec("/IN/A", "*.TXT")))

        Assert.Equal(TSKerr, TakeMessages().Single().Mtyp)
        Assert.True(File.Exists(inFile))
        Assert.True(String.IsNullOrEmpty(FmtInFile(2)))
    End Sub

    <Fact>
    Public Sub WatchThreadStartsAndEnds()
        FreshDatabase()
        Dim inDir As String = NewFolder()
        filcpyDB.InFolderAdd(NewInFolder(inDir))

        ' A folder with no input folder row is refused with a message instead of an empty string.
        Assert.NotEqual("", FSW_dowatch(3, NewFolder()))
        Assert.Equal("", FSW_dowatch(3, inDir))
        Dim deadline As Date = Now.AddSeconds(10)
        Do While FileNameQue.Count = 0 And Now < deadline
            Threading.Thread.Sleep(50)
        Loop
        Dim first As FileNameQueMsg = TakeMessages().First()
        Assert.Equal(New FileNameQueMsg With {.Minx = 3, .Mtyp = FSWmsg, .FilePath = inDir, .FileName = "..START", .FileExtension = ""}, first)

        WatchObj(3).endthread = True
        Assert.True(WatchThread(3).Join(10000))
        Dim last As FileNameQueMsg = TakeMessages().Last()
        Assert.Equal(FSWwrn, last.Mtyp)
        Assert.Equal("..END Thread Cmd", last.FileName)
    End Sub

End Class
