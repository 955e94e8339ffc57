' Copies or reformats one source file into each of a list of output folders, then flags or deletes
' the source and reports the result. Dispatch is the entry point: it checks that the source
' exists, then either calls formatfile (reformat into a work file, then copy that file to every
' folder) or calls copyfile once per existing folder, and tallies failures in a local count. Both
' helpers return 0 on success, -1 on an error and 1 when the source stayed unavailable through
' every retry, which Dispatch treats as a requeue. Progress and status flow through shared arrays
' indexed by TSKindex and through the FileNameQue and TaskFileNameQue queues, with TskFile
' refilled before each enqueue.
Imports System.Threading
Imports Microsoft.VisualBasic
Imports System.IO
Imports System.Data.OleDb

Public Class TaskClass
    ''' <summary>
    ''' Index into the shared per-task arrays FmtInSz, FmtInPtr, FmtOutFile, FmtInFile and
    ''' FmtQueMsg, so it must be set before Dispatch runs.
    ''' </summary>
    Public TSKindex As Integer = 0

    Public inpathfilename As String = ""
    ''' <summary>
    ''' After processing, 1 clears the source's Archive and Offline flags, 2 sets Offline, and any
    ''' other value deletes the source when no step failed.
    ''' </summary>
    Public processaction As Integer = 0
    Public outfilename As String = ""
    Public outfolders() As String
    ''' <summary>
    ''' True sends the run through formatfile, which writes one reformatted file and copies it to
    ''' every folder; False copies the source unchanged with copyfile.
    ''' </summary>
    Public formatit As Boolean = False
    ''' <summary>
    ''' Fixed input record length in characters; used only when incr is not 1, and must then be
    ''' positive.
    ''' </summary>
    Public inrecsz As Integer = 0
    ''' <summary>
    ''' 1 means the input is line-delimited and read with LineInput; 0 means fixed-length records of
    ''' inrecsz characters.
    ''' </summary>
    Public incr As Integer = 0
    Public inlf As Integer = 0
    ''' <summary>
    ''' 0 right-trims each record; a larger value pads short records with spaces and truncates long
    ''' ones to this length.
    ''' </summary>
    Public outrecsz As Integer = 0
    ''' <summary>
    ''' 1 ends each output record with a line break (PrintLine); any other value writes the records
    ''' back to back (Print).
    ''' </summary>
    Public outcr As Integer = 0
    Public outlf As Integer = 0
    ''' <summary>
    ''' Current destination path; Dispatch and formatfile rewrite it for each folder, and copyfile
    ''' reads it.
    ''' </summary>
    Dim outpathfilename As String = ""

    ''' <summary>
    ''' Last caught exception message, carried into the retry warnings and the final failure
    ''' message.
    ''' </summary>
    Dim errstr As String = ""
    ''' <summary>
    ''' The source file. FileInfo.MoveTo updates this object's path, so after a move to ".ERROR" the
    ''' later attribute changes and delete act on the renamed file.
    ''' </summary>
    Dim f_input As FileInfo
    Dim f_output As FileInfo
    ''' <summary>
    ''' One message structure reused for every status, warning and error enqueued to FileNameQue.
    ''' </summary>
    Dim TskFile As FileNameQueMsg
    Public Sub Dispatch()
        ' Clears this task's progress slots before work starts; taskdone clears the file names
        ' again at the end, even when the source is missing.
        FmtInSz(TSKindex) = 0
        FmtInPtr(TSKindex) = 0
        FmtOutFile(TSKindex) = ""
        TskFile.Minx = 0
        TskFile.Mtyp = TSKmsg
        TskFile.FilePath = Me.inpathfilename
        TskFile.FileName = ""
        TskFile.FileExtension = ""
        Thread.Sleep(10)

        f_input = New FileInfo(inpathfilename)
        If f_input.Exists = False Then

            TskFile.Minx = 0
            TskFile.Mtyp = TSKerr
            TskFile.FilePath = Me.inpathfilename
            TskFile.FileName = "ERR: TASK(" + CStr(Me.TSKindex) + ") file does NOT exist"
            TskFile.FileExtension = ""
            FileNameQue.Enqueue(TskFile)
            GoTo taskdone
        End If

        Dim cnt As Integer = 0
        ' Default destination in the first folder. formatfile builds its work-file name from it,
        ' while the copy loop below replaces it per folder.
        outpathfilename = Me.outfolders(0) + "\" + Me.outfilename

        Dim lx As Integer
        ' rtn keeps only the latest helper result, while cnt accumulates failures across all
        ' folders.
        Dim rtn As Integer 'copy back ok = 0, copy back error = -1, copy back requeue=1

        If formatit = True Then
transform:
            ' In format mode progress is measured in source bytes; formatfile later switches it to
            ' a folder count for its copy phase.
            FmtInSz(TSKindex) = f_input.Length
            rtn = formatfile()
            If rtn < 0 Then
                ' A negative formatfile result counts as one error, however many folders were
                ' missing inside it.
                cnt = cnt + 1
            End If
            GoTo availcheck
        End If

        lx = 0
        ' In copy mode FmtInSz holds the number of folders and FmtInPtr the number processed so
        ' far.
        FmtInSz(TSKindex) = outfolders.Length
        While lx < outfolders.Length
            Dim d_test As New IO.DirectoryInfo(outfolders(lx))
            If d_test.Exists = True Then
                'do backup test file
                Me.outpathfilename = Me.outfolders(lx) + "\" + Me.outfilename
                lx = lx + 1
                FmtOutFile(TSKindex) = Me.outpathfilename
                rtn = copyfile()
                If rtn < 0 Then
                    cnt = cnt + 1
                ElseIf rtn > 0 Then
                    ' A requeue result stops the loop, so later folders are skipped and the source
                    ' is neither flagged nor deleted.
                    GoTo availcheck
                End If
                FmtInPtr(TSKindex) = lx
                Thread.Sleep(10)
            Else
                'folder not found then error
                lx = lx + 1
                ' A missing folder counts as a failure without an attempted copy, which also
                ' prevents the source from being deleted.
                cnt = cnt + 1
            End If
        End While

availcheck:
        ' The source is flagged or deleted unless the run is being requeued. An error result (-1)
        ' still reaches this step, though the source is deleted only when no copy failed.
        If rtn <= 0 Then
            If Me.processaction = 1 Then
                ' Xor is applied only after the flag is confirmed set, so it always clears and
                ' never sets the flag.
                If (f_input.Attributes And FileAttributes.Archive) Then
                    f_input.Attributes = f_input.Attributes Xor FileAttributes.Archive
                End If
                If (f_input.Attributes And FileAttributes.Offline) Then
                    f_input.Attributes = f_input.Attributes Xor FileAttributes.Offline
                End If
            ElseIf Me.processaction = 2 Then
                f_input.Attributes = f_input.Attributes Or FileAttributes.Offline
            ElseIf cnt = 0 Then
                ' Any processaction other than 1 or 2 deletes the source once every copy was made.
                f_input.Delete()
            End If
        End If

        TskFile.Minx = 0
        TskFile.Mtyp = TSKmsg
        TskFile.FilePath = inpathfilename
        ' With errors the message reports the failure count; a requeue additionally puts this
        ' task's original queue entry back on TaskFileNameQue.
        If (cnt > 0) Or (rtn > 0) Then
            TskFile.FileExtension = ""
            If cnt > 0 Then
                FmtStatERR = FmtStatERR + 1
                TskFile.FileName = "TASK(" + CStr(Me.TSKindex) + ") Completed"
                TskFile.FileExtension = TskFile.FileExtension + "with errors(" + CStr(cnt) + ") encountered"

                If rtn > 0 Then
                    TskFile.FileExtension = TskFile.FileExtension + "and Requeued"
                    FmtStatREQ = FmtStatREQ + 1
                    TaskFileNameQue.Enqueue(FmtQueMsg(TSKindex))
                End If
            Else
                If rtn > 0 Then
                    TskFile.FileName = "TASK(" + CStr(Me.TSKindex) + ") ReQueued"
                    TskFile.FileExtension = "for File= " + inpathfilename
                    FmtStatREQ = FmtStatREQ + 1
                    TaskFileNameQue.Enqueue(FmtQueMsg(TSKindex))
                End If
            End If
        Else
            ' Reached only when cnt is 0 and rtn is 0 or less, so the run counts as successful.
            FmtStatOK = FmtStatOK + 1
            TskFile.FileName = "TASK(" + CStr(Me.TSKindex) + ") Completed"
            TskFile.FileExtension = "OK"
        End If
        'to display status message on the form
        FileNameQue.Enqueue(TskFile)
taskdone:
        FmtOutFile(TSKindex) = ""
        FmtInFile(TSKindex) = ""
    End Sub


    Private Function copyfile() As Integer
        Dim chksrcfn As String
        Dim cnt As Integer

        Try
            ' CompareMethod.Text makes the check case-insensitive, so "C:\A.TXT" and "c:\a.txt"
            ' are treated as the same file and nothing is copied.
            If StrComp(Me.inpathfilename, Me.outpathfilename, CompareMethod.Text) = 0 Then
                TskFile.Minx = 0
                TskFile.Mtyp = TSKerr
                TskFile.FilePath = inpathfilename
                TskFile.FileName = "ERR: TASK(" + CStr(Me.TSKindex) + ") copy file source equals destination"
                TskFile.FileExtension = ""
                'to display status message on the form
                FileNameQue.Enqueue(TskFile)
                Return -1
            End If

            ' Temporary name used to rename the source and back; the rename fails while another
            ' process holds the file, which makes it an in-use test before copying.
            chksrcfn = inpathfilename + ".OPENCHK"

tryop:
            cnt = 0
            ' Up to eight attempts (cnt 0 to 7). Waits before retries are 10 s, 20 s, 30 s for
            ' retries 3 to 5 and 60 s for retries 6 and 7, 240 s in total.
            Do
                If cnt > 0 Then
                    TskFile.Minx = 0
                    TskFile.Mtyp = TSKwrn
                    TskFile.FilePath = Me.inpathfilename
                    TskFile.FileName = "WRN: TASK(" + CStr(Me.TSKindex) + ") copy fail - retry(" + CStr(cnt) + ")"
                    TskFile.FileExtension = errstr
                    'to display status message on the form
                    FileNameQue.Enqueue(TskFile)
                    Select Case cnt
                        Case 1
                            Thread.Sleep(10000)
                        Case 2
                            Thread.Sleep(20000)
                        Case 3, 4, 5
                            Thread.Sleep(30000)
                        Case Else
                            Thread.Sleep(60000)
                    End Select
                End If

                Try
                    f_output = New FileInfo(outpathfilename)
                    If f_output.Exists = True Then
                        ' Removes an earlier copy first, since CopyTo without the overwrite
                        ' argument fails when the destination exists.
                        f_output.Delete()
                    End If
                    ' Offline is set around the rename and the copy; both the loop exit path and
                    ' the failure path clear it again below.
                    f_input.Attributes = f_input.Attributes Or FileAttributes.Offline
                    f_input.MoveTo(chksrcfn)
                    f_input.Attributes = f_input.Attributes Or FileAttributes.Offline
                    f_input.MoveTo(inpathfilename)
                    f_input.Attributes = f_input.Attributes Or FileAttributes.Offline
                    f_input.CopyTo(outpathfilename)
                    ' Leaves the loop with cnt unchanged, so cnt greater than 7 after the loop
                    ' means every attempt failed.
                    Exit Do
                Catch exx As Exception
                    errstr = exx.Message
                End Try

                cnt = cnt + 1
            Loop While cnt <= 7

            If (f_input.Attributes And FileAttributes.Offline) Then
                f_input.Attributes = f_input.Attributes Xor (FileAttributes.Offline)
            End If

            If cnt > 7 Then
                TskFile.Minx = 0
                TskFile.Mtyp = TSKerr
                TskFile.FilePath = Me.inpathfilename
                TskFile.FileExtension = errstr
                ' The message text is matched to tell a sharing conflict from other failures;
                ' either way 1 is returned, so Dispatch requeues the file.
                If InStr(errstr, " used by another ", CompareMethod.Text) > 0 Then
                    TskFile.FileName = "ERR: TASK(" + CStr(Me.TSKindex) + ") copy fail - file in use - try again later"
                Else
                    TskFile.FileName = "ERR: TASK(" + CStr(Me.TSKindex) + ") copy fail - attempts(" + CStr(cnt) + ")"
                End If
                'to display status message on the form
                FileNameQue.Enqueue(TskFile)
                Return 1
            End If

            f_output = New FileInfo(outpathfilename)

            ' Re-reads the destination to confirm the copy exists before reporting success.
            If Not f_output.Exists Then
                TskFile.Minx = 0
                TskFile.Mtyp = TSKerr
                TskFile.FilePath = inpathfilename
                TskFile.FileName = "ERR: TASK(" + CStr(Me.TSKindex) + ") copy file was not copied, does not exist"
                TskFile.FileExtension = outpathfilename
                'to display status message on the form
                FileNameQue.Enqueue(TskFile)
                Return -1
            End If

            ' The copy can carry the Offline flag set on the source during the attempt, so it is
            ' cleared on the destination.
            If (f_output.Attributes And FileAttributes.Offline) Then
                f_output.Attributes = f_output.Attributes Xor (FileAttributes.Offline)
            End If
            Return 0
        Catch ex As Exception
            TskFile.Minx = 0
            TskFile.Mtyp = TSKerr
            TskFile.FilePath = Me.inpathfilename
            TskFile.FileName = "ERR: TASK(" + CStr(Me.TSKindex) + ") copy file trap"
            TskFile.FileExtension = ex.Message
            'to display status message on the form
            FileNameQue.Enqueue(TskFile)
            ' Any error outside the retry loop renames the source with ".ERROR" appended and
            ' clears its Archive flag; failures during that rename are ignored.
            GoTo move2error
        End Try
        Return 0

move2error:
        Try
            f_input.MoveTo(Me.inpathfilename & ".ERROR")
            If (f_input.Attributes And FileAttributes.Archive) Then
                f_input.Attributes = f_input.Attributes Xor (FileAttributes.Archive)
            End If
        Catch ex As Exception

        End Try
        Return -1
    End Function

    Private Function formatfile() As Integer
        Dim chksz As Integer = 0
        Dim errfn As String
        Dim f_dest As FileInfo
        Dim rtn As Integer
        Dim fl1inbuf As String = ""
        Dim flName As String = ""
        Dim flExt As String = ""
        Dim lx As Integer
        Dim wrkFile As String = ""
        Dim err As Integer
        errfn = ""

        ' An empty source cannot be sampled or split into records, so it fails with -1 and is not
        ' requeued.
        If f_input.Length <= 0 Then
            TskFile.Minx = 0
            TskFile.Mtyp = TSKerr
            TskFile.FilePath = inpathfilename
            TskFile.FileName = "ERR: TASK(" + CStr(Me.TSKindex) + ") file is zero bytes"
            TskFile.FileExtension = ""
            FileNameQue.Enqueue(TskFile)
            Return -1
        End If
        ' Without a delimiter the only way to split records is inrecsz, so both being unset is
        ' rejected.
        If incr = 0 And inrecsz <= 0 Then
            TskFile.Minx = 0
            TskFile.Mtyp = TSKerr
            TskFile.FilePath = inpathfilename
            TskFile.FileName = "ERR: TASK(" + CStr(Me.TSKindex) + ") input file - record size=0 and no delimiters"
            TskFile.FileExtension = ""
            FileNameQue.Enqueue(TskFile)
            Return -1
        End If

        Try
            flName = f_input.Name
            flExt = f_input.Extension
            ' The work file sits next to the first destination and is copied from there to each
            ' folder, then deleted.
            wrkFile = Me.outpathfilename + ".WRKTMP"

            FmtOutFile(TSKindex) = wrkFile
            err = 0

            Do
                If err > 0 Then
                    TskFile.Minx = 0
                    TskFile.Mtyp = TSKwrn
                    TskFile.FilePath = Me.inpathfilename
                    TskFile.FileName = "WRN: TASK(" + CStr(Me.TSKindex) + ") open file fail - retry(" + CStr(err) + ")"
                    TskFile.FileExtension = errstr
                    'to display status message on the form
                    FileNameQue.Enqueue(TskFile)
                    Select Case err
                        Case 1
                            Thread.Sleep(10000)
                        Case 2
                            Thread.Sleep(20000)
                        Case 3, 4, 5
                            Thread.Sleep(30000)
                        Case Else
                            Thread.Sleep(60000)
                    End Select
                End If

                Try
                    f_output = New FileInfo(wrkFile)
                    If f_output.Exists = True Then
                        f_output.Delete()
                    End If
                    ' File number 1 is opened with LockRead to test access; the same retry
                    ' schedule as copyfile applies, and exhausting it returns 1 for a requeue.
                    FileOpen(1, Me.inpathfilename, OpenMode.Binary, OpenAccess.Read, OpenShare.LockRead)
                    Exit Do
                Catch exx As Exception
                    errstr = exx.Message
                End Try

                err = err + 1
            Loop While err <= 7

            If err > 7 Then
                TskFile.Minx = 0
                TskFile.Mtyp = TSKerr
                TskFile.FilePath = Me.inpathfilename
                TskFile.FileExtension = errstr
                If InStr(errstr, " used by another ", CompareMethod.Text) > 0 Then
                    TskFile.FileName = "ERR: TASK(" + CStr(Me.TSKindex) + ") open fail - file in use - try again later"
                Else
                    TskFile.FileName = "ERR: TASK(" + CStr(Me.TSKindex) + ") open fail - attempts(" + CStr(err) + ")"
                End If
                'to display status message on the form
                FileNameQue.Enqueue(TskFile)
                Return 1
            End If


            ' Samples at most 4096 characters. Below that the last byte is left out, e.g. a
            ' 100-byte file gives a 99-character sample, so a single trailing terminator byte is
            ' not seen.
            If f_input.Length < 4096 Then
                chksz = f_input.Length
                If chksz > 1 Then
                    chksz = chksz - 1
                End If
            Else
                chksz = 4096
            End If
            fl1inbuf = InputString(1, chksz)
            FileClose(1)
            ' Writing the sample out and reading one line back lets LineInput find the first line
            ' break in it.
            FileOpen(1, wrkFile, OpenMode.Output)
            Print(1, fl1inbuf)
            FileClose(1)
            FileOpen(1, wrkFile, OpenMode.Input)
            fl1inbuf = LineInput(1)
            FileClose(1)
            f_output = New FileInfo(wrkFile)
            f_output.Delete()
            If incr = 1 Then
                If fl1inbuf.Length = chksz Then
                    TskFile.Minx = 0
                    TskFile.Mtyp = TSKerr
                    TskFile.FilePath = inpathfilename
                    TskFile.FileName = "ERR: TASK(" + CStr(Me.TSKindex) + ") input file delimiter specified but not found"
                    TskFile.FileExtension = ""
                    FileNameQue.Enqueue(TskFile)
                    Return -1
                End If
            Else
                If fl1inbuf.Length < chksz Then
                    TskFile.Minx = 0
                    TskFile.Mtyp = TSKerr
                    TskFile.FilePath = inpathfilename
                    TskFile.FileName = "ERR: TASK(" + CStr(Me.TSKindex) + ") input file delimiter found but not specified"
                    TskFile.FileExtension = ""
                    FileNameQue.Enqueue(TskFile)
                    Return -1
                End If
            End If
            ' Reopens the source in Input mode so LineInput and InputString read it as text, with
            ' the work file as number 2.
            FileOpen(1, Me.inpathfilename, OpenMode.Input, OpenAccess.Read, OpenShare.LockRead)
            FileOpen(2, wrkFile, OpenMode.Output)

            chksz = 0
            Do While EOF(1) <> True
                If incr = 1 Then
                    fl1inbuf = LineInput(1)
                    ' Adds 2 per line for the stripped terminator, so FmtInPtr approximates the
                    ' bytes read.
                    chksz = chksz + 2
                    If Me.outrecsz > fl1inbuf.Length Then
                        If Me.outcr = 1 Then
                            ' Pads with spaces to the output length, e.g. outrecsz 10 and line
                            ' "ABC" write "ABC" and seven spaces.
                            PrintLine(2, fl1inbuf, SPC(Me.outrecsz - fl1inbuf.Length))
                        Else
                            Print(2, fl1inbuf, SPC(Me.outrecsz - fl1inbuf.Length))
                        End If
                    ElseIf Me.outrecsz = 0 Then
                        If Me.outcr = 1 Then
                            PrintLine(2, RTrim(fl1inbuf))
                        Else
                            Print(2, RTrim(fl1inbuf))
                        End If
                    Else
                        If Me.outcr = 1 Then
                            PrintLine(2, Left(fl1inbuf, Me.outrecsz))
                        Else
                            Print(2, Left(fl1inbuf, Me.outrecsz))
                        End If
                    End If
                    chksz = chksz + fl1inbuf.Length
                Else
                    ' Reads the next inrecsz characters as one record, regardless of any line
                    ' breaks inside them.
                    fl1inbuf = InputString(1, Me.inrecsz)
                    If Me.outrecsz > Me.inrecsz Then
                        If Me.outcr = 1 Then
                            PrintLine(2, fl1inbuf, SPC(Me.outrecsz - Me.inrecsz))
                        Else
                            Print(2, fl1inbuf, SPC(Me.outrecsz - Me.inrecsz))
                        End If
                    ElseIf Me.outrecsz = 0 Then
                        If outcr = 1 Then
                            PrintLine(2, RTrim(fl1inbuf))
                        Else
                            Print(2, RTrim(fl1inbuf))
                        End If
                    Else
                        If Me.outcr = 1 Then
                            PrintLine(2, Left(fl1inbuf, Me.outrecsz))
                        Else
                            Print(2, Left(fl1inbuf, Me.outrecsz))
                        End If
                    End If
                    chksz = chksz + Me.inrecsz
                End If
                ' Progress is published per record so the shared counter tracks the loop against
                ' FmtInSz.
                FmtInPtr(TSKindex) = chksz
            Loop

            FileClose(1)
            FileClose(2)

            f_output = New FileInfo(wrkFile)
            rtn = 0
            ' Copies the finished work file to every existing folder; each missing folder lowers
            ' rtn by one, so a negative result means at least one folder was skipped.
            If f_output.Exists = True Then
                lx = 0
                FmtInPtr(TSKindex) = 0
                FmtInSz(TSKindex) = outfolders.Length
                While lx < outfolders.Length
                    Dim d_test As New IO.DirectoryInfo(outfolders(lx))
                    If d_test.Exists = True Then
                        Me.outpathfilename = Me.outfolders(lx) + "\" + Me.outfilename
                        lx = lx + 1
                        FmtOutFile(TSKindex) = Me.outpathfilename
                        FmtInPtr(TSKindex) = lx
                        f_dest = New FileInfo(outpathfilename)
                        If f_dest.Exists = True Then
                            f_dest.Delete()
                        End If
                        Thread.Sleep(10)
                        f_output.CopyTo(outpathfilename)
                    Else
                        'folder not found then error
                        lx = lx + 1
                        rtn = rtn - 1
                    End If
                End While
                ' The work file is deleted after the copies, so it does not remain next to the
                ' first destination.
                f_output.Delete()
            Else
                TskFile.Minx = 0
                TskFile.Mtyp = TSKerr
                TskFile.FilePath = Me.inpathfilename
                TskFile.FileName = "ERR: TASK(" + CStr(Me.TSKindex) + ") formatted file does NOT exist for additional folder copies"
                TskFile.FileExtension = wrkFile
                FileNameQue.Enqueue(TskFile)
                rtn = -1
            End If

            Return rtn
        Catch ex As Exception
            TskFile.Minx = 0
            TskFile.Mtyp = TSKerr
            TskFile.FilePath = Me.inpathfilename
            TskFile.FileName = "ERR: TASK(" + CStr(Me.TSKindex) + ") format file trap"
            TskFile.FileExtension = ex.Message
            'to display status message on the form
            FileNameQue.Enqueue(TskFile)
            GoTo move2error
        End Try
        Return 0

move2error:
        ' Closes every file opened with FileOpen so that file numbers 1 and 2 are released before
        ' the source is renamed.
        FileSystem.Reset()
        Try
            errfn = Me.inpathfilename & ".ERROR"
            ' Renaming with ".ERROR" appended takes the source out of its original name; any
            ' failure here is ignored and -1 is still returned.
            f_input.MoveTo(errfn)
            If (f_input.Attributes And FileAttributes.Archive) Then
                f_input.Attributes = f_input.Attributes Xor (FileAttributes.Archive)
            End If
        Catch ex As Exception

        End Try
        Return -1
    End Function

End Class
