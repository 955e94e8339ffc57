' The tests share the program's module state (filcpyDB, the queues, the slots), so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module TestSupport

    ''' <summary>
    ''' A new, empty folder whose whole path is upper case, as Form3 hands folders on.
    ''' </summary>
    Public Function NewFolder() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "FCF" & Guid.NewGuid().ToString("N").ToUpper())
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    ''' <summary>
    ''' A fresh copy of the shipped database in a new folder, opened as InitTimer opens it, and empty queues.
    ''' </summary>
    Public Function FreshDatabase() As String
        Dim dir As String = NewFolder()
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "FileCopyFormatDB.mdb"), Path.Combine(dir, "FileCopyFormatDB.mdb"))
        DB_defines.DBdirectory = dir
        Assert.Equal(0, filcpyDB.OpenDB())
        TakeMessages()
        TaskFileNameQue.Clear()
        Return dir
    End Function

    ''' <summary>
    ''' An input folder entry as Form1's Add makes it, with auto-start set.
    ''' </summary>
    Public Function NewInFolder(ByVal folder As String) As InFolderDef
        Dim ent As New InFolderDef With {.IF_folder = folder, .IF_type = 2, .IF_appendtext = "", .IF_name23mod = "230", .IF_xtrastr1 = "", .IF_xtrastr2 = ""}
        Return ent
    End Function

    ''' <summary>
    ''' A file spec as Form2 saves it, with no naming or reformat option set.
    ''' </summary>
    Public Function NewSpec(ByVal folder As String, ByVal spec As String) As FileSpecDef
        Dim ent As New FileSpecDef With {.FS_folder = folder, .FS_spec = spec, .FS_appendtext = "", .FS_name23mod = "230", .FS_xtrastr1 = "", .FS_xtrastr2 = "", .FS_xtrastr3 = ""}
        Return ent
    End Function

    Public Sub AddOutFolder(ByVal folder As String, ByVal owner As String, ByVal outfolder As String)
        Dim ent As New OutFolderDef With {.OF_folder = folder, .OF_owner = owner, .OF_outfolder = outfolder, .OF_xtrastr1 = "", .OF_xtrastr2 = ""}
        Assert.Equal(1, filcpyDB.OutFolderAdd(ent))
    End Sub

    ''' <summary>
    ''' Every message queued for Form1's log so far, oldest first; the queue is left empty.
    ''' </summary>
    Public Function TakeMessages() As List(Of FileNameQueMsg)
        Dim msgs As New List(Of FileNameQueMsg)
        Do While FileNameQue.Count > 0
            msgs.Add(CType(FileNameQue.Dequeue(), FileNameQueMsg))
        Loop
        Return msgs
    End Function

    ''' <summary>
    ''' Waits for the task in slot to finish and returns the messages queued by then.
    ''' </summary>
    Public Function WaitTask(ByVal slot As Integer) As List(Of FileNameQueMsg)
        Assert.True(FmtThread(slot).Join(60000), "task " & slot & " did not finish")
        Return TakeMessages()
    End Function

End Module
