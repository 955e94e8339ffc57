''' <summary>
''' Checks filcpyDB's add, find, modify and delete calls on the input folder, file spec and output
''' folder tables, each test on a fresh database copy from FreshDatabase. The tests expect Add, Mod
''' and Delete to return the number of rows they touched, 0 when none matches. Find returns 1 and
''' fills the passed entry from its key fields, or -1 when none matches. Failures return -1 with a
''' message that starts with the method's name, read through GetLastExceptionMsg.
''' </summary>
Public Class DatabaseTests

    <Fact>
    Public Sub InputFolderRoundTrip()
        FreshDatabase()
        Dim ent As InFolderDef = NewInFolder("/IN/A")
        ent.IF_processaction = 2
        ent.IF_copy = 1
        ent.IF_append = 3
        ent.IF_appendtext = "NEW"
        ent.IF_appenddate = 1
        ent.IF_name23mod = "231"
        ent.IF_xtrastr1 = "X1"
        ent.IF_xtrastr2 = "X2"
        Assert.Equal(1, filcpyDB.InFolderAdd(ent))
        ' The second folder is what remains after the delete below, so the table count there is 1.
        Assert.Equal(1, filcpyDB.InFolderAdd(NewInFolder("/IN/B")))

        Dim found As New InFolderDef With {.IF_folder = "/IN/A"}
        Assert.Equal(1, filcpyDB.InFolderFind(found))
        ' Every field set above must read back unchanged, the find being keyed on IF_folder alone.
        Assert.Equal(ent, found)

        ent.IF_type = 1
        ent.IF_appendtext = "OLD"
        Assert.Equal(1, filcpyDB.InFolderMod(ent))
        found = New InFolderDef With {.IF_folder = "/IN/A"}
        filcpyDB.InFolderFind(found)
        Assert.Equal(ent, found)
        ' An unknown folder modifies no row and counts as 0, not as an error.
        Assert.Equal(0, filcpyDB.InFolderMod(NewInFolder("/IN/UNKNOWN")))

        Assert.Equal(1, filcpyDB.InFolderDelete("/IN/A"))
        Assert.Equal(-1, filcpyDB.InFolderFind(found))
        Assert.Equal(1, filcpyDB.GetAllTableEntries(DB_defines.INFOLDERS_TBL).Rows.Count)
    End Sub

    <Fact>
    Public Sub FileSpecRoundTrip()
        FreshDatabase()
        Dim spec As FileSpecDef = NewSpec("/IN/A", "*.TXT")
        spec.FS_append = 1
        spec.FS_appendtext = "SUF"
        spec.FS_appenddate = 1
        spec.FS_name23mod = "231"
        spec.FS_xtrastr3 = "X3"
        spec.FS_reformat = 1
        spec.FS_inrec = 10
        spec.FS_incr = 1
        spec.FS_inlf = 1
        spec.FS_outrec = 20
        spec.FS_outcr = 1
        spec.FS_outlf = 1
        Assert.Equal(1, filcpyDB.FileSpecAdd(spec))
        ' A second spec in the same folder and one in another give the by-folder calls below
        ' something to filter out.
        Assert.Equal(1, filcpyDB.FileSpecAdd(NewSpec("/IN/A", "REP*")))
        Assert.Equal(1, filcpyDB.FileSpecAdd(NewSpec("/IN/B", "*.TXT")))

        Dim found As New FileSpecDef With {.FS_folder = "/IN/A", .FS_spec = "*.TXT"}
        Assert.Equal(1, filcpyDB.FileSpecFind(found))
        Assert.Equal(spec, found)
        spec.FS_outrec = 80
        Assert.Equal(1, filcpyDB.FileSpecMod(spec))
        filcpyDB.FileSpecFind(found)
        Assert.Equal(80, found.FS_outrec)

        Assert.Equal(2, filcpyDB.FileSpecFindAllByInFolder("/IN/A").Rows.Count)
        Assert.Equal(1, filcpyDB.FileSpecDeleteByInFolderFileSpec("/IN/A", "REP*"))
        Assert.Equal({"*.TXT"}, filcpyDB.FileSpecFindAllByInFolder("/IN/A").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("FS_spec"))))
        Assert.Equal(1, filcpyDB.FileSpecDeleteAllByInFolder("/IN/A"))
        Assert.Equal(0, filcpyDB.FileSpecFindAllByInFolder("/IN/A").Rows.Count)
        Assert.Equal(1, filcpyDB.FileSpecFindAllByInFolder("/IN/B").Rows.Count)
    End Sub

    <Fact>
    Public Sub OutputFolderRoundTrip()
        FreshDatabase()
        AddOutFolder("/IN/A", "*.TXT", "/OUT/1")
        AddOutFolder("/IN/A", "*.TXT", "/OUT/2")
        ' An owner equal to the folder itself keeps this row apart from the *.TXT rows, so the
        ' owner-based deletes below leave it until DeleteAllByFolder.
        AddOutFolder("/IN/A", "/IN/A", "/OUT/3")
        AddOutFolder("/IN/B", "*.TXT", "/OUT/4")

        Assert.Equal({"/OUT/1", "/OUT/2"}, filcpyDB.OutFolderFindAllByFolderOwner("/IN/A", "*.TXT").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("OF_outfolder"))))
        Dim found As New OutFolderDef With {.OF_folder = "/IN/A", .OF_owner = "/IN/A", .OF_outfolder = "/OUT/3"}
        Assert.Equal(1, filcpyDB.OutFolderFindByFolderOwnerOutFolder(found))
        Assert.Equal("", found.OF_xtrastr1)
        found.OF_outfolder = "/OUT/9"
        ' The find is keyed on folder, owner and output folder together, so a different output
        ' folder misses.
        Assert.Equal(-1, filcpyDB.OutFolderFindByFolderOwnerOutFolder(found))

        Assert.Equal(1, filcpyDB.OutFolderDeleteByFolderOwnerOutfolder("/IN/A", "*.TXT", "/OUT/1"))
        Assert.Equal(1, filcpyDB.OutFolderFindAllByFolderOwner("/IN/A", "*.TXT").Rows.Count)
        Assert.Equal(1, filcpyDB.OutFolderDeleteByFolderOwner("/IN/A", "*.TXT"))
        Assert.Equal(1, filcpyDB.OutFolderFindAllByFolderOwner("/IN/A", "/IN/A").Rows.Count)
        Assert.Equal(1, filcpyDB.OutFolderDeleteAllByFolder("/IN/A"))
        Assert.Equal(1, filcpyDB.GetAllTableEntries(DB_defines.OUTFOLDERS_TBL).Rows.Count)
    End Sub

    <Fact>
    Public Sub ErrorsAreReportedNotThrown()
        Dim db As New FCF_accessDB()
        DB_defines.DBdirectory = NewFolder()
        ' The new folder holds no database file, so opening fails and is reported as -1 rather
        ' than thrown.
        Assert.Equal(-1, db.OpenDB())
        Assert.StartsWith("OpenDB: ", db.exceptionmessage)

        Dim dir As String = FreshDatabase()
        ' A table name carrying a second statement is refused, returning Nothing instead of a
        ' table.
        Assert.Null(filcpyDB.GetAllTableEntries("IF_TBL; DELETE * from IF_TBL"))
        Assert.Contains("invalid table name", filcpyDB.GetLastExceptionMsg())

        ' Without its file the next add fails, as the connection refuses a Data Source file that
        ' does not exist.
        File.Delete(Path.Combine(dir, "FileCopyFormatDB.mdb"))
        Assert.Equal(-1, filcpyDB.InFolderAdd(NewInFolder("/IN/A")))
        Assert.StartsWith("InFolderAdd: ", filcpyDB.GetLastExceptionMsg())
        ' Reading the message clears it, so a second read gives an empty string.
        Assert.Equal("", filcpyDB.GetLastExceptionMsg())
    End Sub

End Class
