' Watches input folders, hands detected files to worker slots 1 to 9, runs one manual formatting
' job in slot 0, and shows a rolling message log. InitTimer_Tick does the startup once the form
' has been activated: it checks the licence state, opens the database, fills the folder list from
' IF_TBL, restores the saved checkbox settings and starts both timers. Watch threads and tasks
' post status and file events to the shared FileNameQue. FswQueTmr_Tick logs those messages, moves
' file events onto TaskFileNameQue, and gives at most one queued file per tick to a free slot.
' ActivityTmr_Tick polls the slot arrays FmtInFile, FmtInSz and FmtInPtr under tmrMutx to colour
' the slot buttons, draw progress and finish a close that is waiting for busy slots.
Option Explicit On

Imports System.IO
Imports System.Threading
Imports System.Math
Imports Microsoft.VisualBasic
Imports System.Management

''' <summary>
''' The fields below are shared by all the handlers. While do_load is True, the checkbox, list and
''' radio-button handlers ignore their events, so that controls set during startup do not write
''' settings back or change the database.
''' </summary>
Public Class Form1
    ' *****************************************
    ' GLOBALS
    ' *****************************************
    Dim do_load As Boolean = True
    ''' <summary>
    ''' Scratch holder for each setting read in InitTimer_Tick; only "Y", in any case, counts as on.
    ''' </summary>
    Dim regvalue As String = "N"
    ''' <summary>
    ''' True while watches started by do_autostart are active. It decides whether the button starts
    ''' or stops the watches, and it makes FormClosing stop them first.
    ''' </summary>
    Dim auto_running As Boolean = False
    ''' <summary>
    ''' Path picked in findfileBTN_Click. An empty string means no file, and the manual checks test
    ''' for that with Length.
    ''' </summary>
    Dim selected_file As String = ""
    ''' <summary>
    ''' Index from 0 to 9 of the slot whose file, sizes and progress bar ActivityTmr_Tick displays;
    ''' it comes from the Tag of the clicked radio button.
    ''' </summary>
    Dim activity_select As Integer = 0
    ''' <summary>
    ''' Set when a close is asked for while slots are busy. It stops FswQueTmr from dispatching
    ''' files or queuing file events, and it lets ActivityTmr_Tick close the form once no slot is
    ''' busy.
    ''' </summary>
    Dim terminate As Boolean = False
    ''' <summary>
    ''' oldday and newday let FswQueTmr_Tick reset the daily OK, error and request counters when the
    ''' first message of a new day arrives.
    ''' </summary>
    Dim oldday As Integer = 0
    Dim newday As Integer = 0
    ''' <summary>
    ''' In this form the Mutex is used only as the object of SyncLock, not through WaitOne, to guard
    ''' reads and claims of the slot arrays.
    ''' </summary>
    Dim tmrMutx As New Mutex
    ''' <summary>
    ''' Set by the Activated event. InitTimer_Tick does nothing until it is True, and RB_Click
    ''' ignores clicks before then.
    ''' </summary>
    Dim StartApplication As Boolean = False
    ''' <summary>
    ''' Working directory captured at startup; LimitedUsage starts the activation wizard from it.
    ''' </summary>
    Dim mydir As String = ""
    ' ********************************************************
    ' Routine to check number of days left in trial period.
    ' ********************************************************
    Private Function LimitedUsage(ByVal terminate As Boolean) As Integer
        ' Returns -6 when activation is needed, -1 when the validator reports fewer than one day,
        ' and 0 otherwise. Callers treat any negative result as a reason not to start work.
        Dim days_count As Integer
        Dim msgdat As String
        Dim aaa As New Licensor.Licensor
        aaa.ServiceMode = True
        ' The same call yields either a count of days or a negative status, so the tests below
        ' must run in this order.
        days_count = aaa.ValidateKey("FCR")
        msgdat = Trim$(aaa.ErrorMsg)
        ' -6 is tested before the general below-one test; otherwise it would fall into the expired
        ' branch and the activation prompt would never appear.
        If days_count = -6 Then
            Me.Text = "FILE COPY and REFORMAT > Activation Required"
            If MsgBox("Please activate FILE COPY and REFORMAT by running FILE COPY and REFORMAT Web Activation in the program group" & vbCrLf & "Do you want to run it now?", MsgBoxStyle.YesNo, "FILE COPY and REFORMAT ACTIVATION REQUIRED!") = MsgBoxResult.Yes Then
                Try
                    ' The wizard is launched from mydir without waiting for it (Wait is False). If
                    ' the launch throws, for example because the executable is absent, a plain
                    ' message is shown instead.
                    Shell(mydir & "\ActivationWizard.exe FCR", Microsoft.VisualBasic.AppWinStyle.NormalFocus, False)
                Catch ex As Exception
                    MsgBox("Please activate FILE COPY and REFORMAT by running File Copy and Reformat Web Activation in the program group", MsgBoxStyle.OkOnly, "FILE COPY and REFORMAT ACTIVATION REQUIRED!")
                End Try
            End If
            Return -6
        ElseIf days_count < 1 Then
            Me.Text = "FILE COPY and REFORMAT > Trial Days Left= 0"
            MsgBox(msgdat, MsgBoxStyle.Exclamation, "FILE COPY and REFORMAT Activation Expired")
            Return -1
        ElseIf days_count < 999 Then
            Me.Text = "FILE COPY and REFORMAT > Trial Days Left= " & days_count
        End If
        Return 0
    End Function
    ' ********************************************************
    ' INITIATE AUTO-START for all watch folder threads
    ' ********************************************************
    Private Sub do_autostart()
        ' Starts a watch for each IF_TBL row whose IF_type is above 1, the value
        ' InFolderCLV_ItemChecked stores for a checked folder. The button switches to Stop Watch
        ' only when at least one watch started.
        Dim infoldertable As DataTable
        Dim InFolderRow As DataRow
        Dim watchindx As Integer
        Dim work As FileNameQueMsg

        ' Do nothing if the licence check fails, so no watch threads start.
        If LimitedUsage(False) < 0 Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        autostartBTN.Text = "Please Wait..."
        autostartBTN.ForeColor = Color.Black
        autostartBTN.BackColor = Color.White
        ' Lets the "Please Wait..." look repaint before the database read and the watch starts
        ' hold up the UI thread.
        Application.DoEvents()
        infoldertable = filcpyDB.GetAllTableEntries("IF_TBL")
        watchindx = 0
        ' Status message of type FSWmsg. FswQueTmr_Tick lists this type only when DBGwatchCB is
        ' checked.
        work = New FileNameQueMsg
        work.Minx = 0
        work.Mtyp = FSWmsg
        work.FilePath = "Auto-Watch Input Folder="
        If Not infoldertable Is Nothing Then
            If infoldertable.Rows.Count > 0 Then
                Dim ix As Integer = infoldertable.Rows.Count
                Dim ty As Integer
                If ix > 0 Then
                    ' Walks the rows from last to first.
                    While ix > 0
                        ix = ix - 1
                        InFolderRow = infoldertable.Rows(ix)
                        ty = InFolderRow("IF_type")
                        If ty > 1 Then
                            work.FileName = InFolderRow("IF_folder")
                            ' FSW_dowatch gets the current slot index. An empty result counts as a
                            ' started watch and moves watchindx to the next slot. A non-empty
                            ' result is kept in the message and leaves watchindx unchanged, so the
                            ' next folder is tried in the same slot.
                            work.FileExtension = FSW_dowatch(watchindx, work.FileName)
                            If work.FileExtension.Length = 0 Then
                                watchindx = watchindx + 1
                            End If
                            ' One message per auto-start folder reports that folder's result on
                            ' the log.
                            FileNameQue.Enqueue(work)
                        End If
                    End While
                End If

            End If
        End If
        ' While watches run, the folder list and the add, delete and modify buttons are disabled,
        ' so folder definitions cannot be changed under running watches.
        If watchindx > 0 Then
            auto_running = True
            autostartBTN.Text = "Stop Watch"
            autostartBTN.ForeColor = Color.White
            autostartBTN.BackColor = Color.OrangeRed
            addBTN.Enabled = False
            delBTN.Enabled = False
            modBTN.Enabled = False
            InFolderCLV.Enabled = False
            work.FilePath = "Auto-Watch Start DONE:"
            work.FileName = watchindx & " Input Folders Started"
            work.FileExtension = ""
        Else
            autostartBTN.Text = "Start Watch"
            autostartBTN.ForeColor = Color.Black
            autostartBTN.BackColor = Color.Cyan
            addBTN.Enabled = True
            delBTN.Enabled = True
            modBTN.Enabled = True
            InFolderCLV.Enabled = True
            work.FilePath = "Auto-Watch Start DONE:"
            work.FileName = "No Input Folders Started"
            work.FileExtension = ""
        End If
        ' Final summary message, posted after the per-folder messages.
        FileNameQue.Enqueue(work)
        Me.Cursor = Cursors.Default
    End Sub
    ' ********************************************************
    ' TERMINATE ALL WATCH FOLDER THREADS
    ' ********************************************************
    Private Sub do_autostop(ByVal msgok As Boolean)
        ' Works in two passes over all 100 watch slots. The first pass asks each watch object to
        ' end through endthread; the second, after a pause, aborts any thread still alive and
        ' clears the slot.
        Dim watchindx As Integer
        Me.Cursor = Cursors.WaitCursor
        autostartBTN.Text = "Please Wait..."
        autostartBTN.ForeColor = Color.Black
        autostartBTN.BackColor = Color.White
        Application.DoEvents()
        watchindx = 0
        While watchindx < 100
            If WatchObj(watchindx) Is Nothing = False Then
                WatchObj(watchindx).endthread = True
            End If
            watchindx = watchindx + 1
            Application.DoEvents()
        End While
        ' The 1.9 second pause gives the threads time to see endthread and exit by themselves
        ' before any is aborted.
        Thread.Sleep(1900)
        Application.DoEvents()
        watchindx = 0
        While watchindx < 100
            ' Exceptions from checking or aborting a thread are swallowed, so the loop still
            ' clears every remaining slot.
            Try
                If WatchThread(watchindx) Is Nothing = False Then
                    If WatchThread(watchindx).IsAlive Then
                        WatchThread(watchindx).Abort()
                    End If
                End If
            Catch ex As Exception
            End Try
            ' The watch object is cleared whether or not a thread existed, so do_autostart can
            ' fill slots again from 0.
            WatchObj(watchindx) = Nothing
            watchindx = watchindx + 1
        End While
        autostartBTN.Text = "Start Watch"
        autostartBTN.ForeColor = Color.Black
        autostartBTN.BackColor = Color.Cyan
        addBTN.Enabled = True
        delBTN.Enabled = True
        modBTN.Enabled = True
        InFolderCLV.Enabled = True
        Me.Cursor = Cursors.Default
        ' FormClosing passes False to stop the watches without a message box.
        If msgok Then MsgBox("Input Folder Watches Stopped")
        ' auto_running is cleared only after the controls are restored; the next button click then
        ' starts the watches again.
        auto_running = False
    End Sub
    ' ********************************************************
    ' AUTO-START/STOP button click
    ' ********************************************************
    Private Sub autostartBTN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles autostartBTN.Click
        ' The one button toggles between starting and stopping, based on auto_running.
        If auto_running = False Then
            do_autostart()
        Else
            do_autostop(True)
        End If
    End Sub
    ' ********************************************************
    ' ADD a new watch folder button click
    ' ********************************************************
    Private Sub addBTN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles addBTN.Click
        Dim frm3 As Form3
        Dim infolderdef As New DB_defines.InFolderDef
        Dim res As Integer
        ' Form3Response is a shared value read after the dialog closes. It is cleared first so
        ' that an empty value afterwards means no folder was chosen.
        Form3Response = ""
        ' A count above 99 means 100 folders are already listed, the same number as the watch
        ' slots scanned in do_autostop.
        If InFolderCLV.Items.Count > 99 Then
            MsgBox("Input Folder Limit of " & 100 & " reached")
            Exit Sub
        End If
        frm3 = New Form3
        frm3.desctext = "Select a new INPUT folder to add using the BROWSE button"
        frm3.titletext = "Add a new INPUT folder"
        frm3.folderTyp = 0
        frm3.func = 0
        frm3.ShowDialog()
        If Form3Response.Length = 0 Then
            MsgBox("Add Not Done: No input folder entered!")
            Exit Sub
        End If
        infolderdef.IF_folder = Form3Response
        ' IF_type 1 means listed but not auto-started: InitTimer_Tick shows rows above 0 and
        ' checks only rows above 1.
        infolderdef.IF_type = 1
        infolderdef.IF_append = 0
        infolderdef.IF_appenddate = 0
        infolderdef.IF_appendtext = ""
        infolderdef.IF_copy = 0
        infolderdef.IF_name23mod = 0
        infolderdef.IF_processaction = 0
        infolderdef.IF_xtrastr1 = ""
        infolderdef.IF_xtrastr2 = ""
        ' A result of 1 means the row was added; any other value shows the database's last
        ' exception text.
        res = filcpyDB.InFolderAdd(infolderdef)
        If res = 1 Then
            Dim ibx As ListViewItem
            ibx = New ListViewItem(Form3Response)
            ' The new item appears at the top, unchecked, which matches IF_type 1.
            InFolderCLV.Items.Insert(0, ibx)
        Else
            Dim ermsg As String
            ermsg = filcpyDB.GetLastExceptionMsg
            MsgBox("ADD ERROR: " & ermsg)
        End If
    End Sub
    ' ********************************************************
    ' ON ACTIVATE allow the init timer to start the application
    ' ********************************************************
    Private Sub Form1_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' *** This event is called when the form is activated. 
        StartApplication = True
    End Sub
    ' ***************************************************
    ' EXITING APPLICATION
    ' ***************************************************
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' *** This event is called when the form is closing. 
        Dim res As MsgBoxResult
        ' Stops any watches quietly, then counts busy slots, meaning non-empty FmtInFile entries
        ' among all ten. If none is busy the close goes ahead; otherwise the user chooses to abort
        ' now, close when done, or stay open.
        Dim indx, fmtcnt As Integer
        Me.Cursor = Cursors.Default
        If auto_running = True Then
            do_autostop(False)
        End If
        indx = 0
        fmtcnt = 0
        While indx < 10
            ' Slot 0, the manual job, counts as busy too.
            If FmtInFile(indx).Length > 0 Then fmtcnt = fmtcnt + 1
            indx = indx + 1
        End While
        If fmtcnt > 0 Then
            res = MsgBox("All Input Folders being Watched have been stopped" & vbCrLf _
                         & "However, there are still tasks at work" & vbCrLf _
                         & "YES = Cancel TASKS now and terminate!" & vbCrLf _
                         & "NO = Terminate after TASKS are finished" & vbCrLf _
                         & "CANCEL = Cancel termination", _
                         MsgBoxStyle.YesNoCancel, "Terminate Condition Encountered")
            ' terminate being True also takes this branch. After an earlier No answer, a second
            ' close attempt with slots still busy aborts at once whatever button is pressed.
            If res = MsgBoxResult.Yes Or terminate = True Then
                terminate = True
                ' *** YES = terminate now
                FswQueTmr.Enabled = False
                If auto_running = True Then     ' <-- auto-watch must be stopped other wise the file NAME QUEUE can never empty
                    do_autostop(True)
                End If
                ' Both queues are emptied, so pending files and messages are dropped.
                TaskFileNameQue.Clear()
                FileNameQue.Clear()
                indx = 0
                While indx < 10
                    ' Only busy slots are aborted; idle slots keep their thread objects.
                    If FmtInFile(indx).Length > 0 Then
                        If FmtThread(indx) Is Nothing = False Then
                            FmtThread(indx).Abort()
                        End If
                    End If
                    indx = indx + 1
                End While
            ElseIf res = MsgBoxResult.No Then
                ' *** KEEP the FORM WINDOW open until the tasks are finished
                e.Cancel = True
                ' From here FswQueTmr_Tick stops dispatching and queuing file events.
                ' ActivityTmr_Tick calls Me.Close once no slot is busy; this handler then finds
                ' nothing busy and lets the close go ahead.
                terminate = True
                ' Every control that could start new manual or watch work is disabled while
                ' waiting.
                autostartBTN.Enabled = False
                addBTN.Enabled = False
                modBTN.Enabled = False
                delBTN.Enabled = False
                selectformatBTN.Enabled = False
                findfileBTN.Enabled = False
                Do_it.Enabled = False
                InFolderCLV.Enabled = False
                If auto_running = True Then
                    do_autostop(True)
                End If
                ' Queued but unstarted files are dropped and only running slots finish.
                ' FileNameQue is left so their messages still appear.
                TaskFileNameQue.Clear()
                '*** tries to empty the queue and when queue is empty, the terminate will close the form
            Else
                ' *** KEEP the FORM WINDOW open
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' *** This event is called when the form is loaded. 
        do_load = True
        ' InitTimer_Tick sets these same values again before startup work begins.
        auto_running = False
        oldday = Now().Day
        newday = Now().Day
        ' CurDir is taken at load time; a later change of the working directory does not affect
        ' the wizard path.
        mydir = CurDir()
    End Sub
    ' *** REMOVE WATCH FOLDER DB - DELETE
    Private Sub delBTN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles delBTN.Click
        ' Each selected folder's file specs and output folders are deleted before the folder row
        ' itself, and then its list item is removed.
        Dim ibx As ListViewItem
        Dim selectedcollection As System.Windows.Forms.ListView.SelectedListViewItemCollection
        selectedcollection = InFolderCLV.SelectedItems
        If selectedcollection.Count = 0 Then
            MsgBox("Delete Not Done: No input folder selected!")
        Else
            For Each ibx In selectedcollection
                ' Rows that refer to the folder are removed first, keyed by the folder path shown
                ' in the list.
                filcpyDB.FileSpecDeleteAllByInFolder(ibx.Text)
                filcpyDB.OutFolderDeleteAllByFolder(ibx.Text)
                filcpyDB.InFolderDelete(ibx.Text)
                ' The item is deselected before it is removed from the list.
                ibx.Selected = False
                ibx.Remove()
            Next
        End If
    End Sub
    ' *** MODIFY WATCH FOLDER DB
    Private Sub modBTN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles modBTN.Click
        ' Opens one modal Form2 per selected folder, in turn.
        Dim frm2 As Form2
        Dim ibx As ListViewItem
        Dim selectedcollection As System.Windows.Forms.ListView.SelectedListViewItemCollection
        Form3Response = ""
        selectedcollection = InFolderCLV.SelectedItems
        If selectedcollection.Count = 0 Then
            MsgBox("Modify Not Entered: No input folder selected!")
        Else
            For Each ibx In selectedcollection
                frm2 = New Form2
                ' folderTyp 2 is passed for a checked (auto-start) folder and 1 otherwise, the
                ' same values InFolderCLV_ItemChecked writes to IF_type.
                If ibx.Checked = False Then
                    frm2.folderTyp = 1
                Else
                    frm2.folderTyp = 2
                End If
                frm2.infoldertxt = ibx.Text
                ' The folder path serves both as the displayed text and as the identifier.
                frm2.infolderID = ibx.Text
                frm2.ShowDialog()
                ibx.Selected = False
            Next
        End If
    End Sub
    ' *** SELECT the FORMATING for manual INPUT files
    Private Sub selectformatBTN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles selectformatBTN.Click
        ' Opens Form2 for the manual folder, then reads the shared ManualFSpec and
        ' ManualFSpecOutFolders after the dialog closes. Do_it is enabled only when a spec, at
        ' least one output folder and a selected file are all present, the same conditions
        ' findfileBTN_Click and Do_it_Click check.
        Dim frm2 As Form2
        frm2 = New Form2
        frm2.folderTyp = 0
        frm2.infoldertxt = selected_file
        frm2.infolderID = MANUALinfolder
        frm2.ShowDialog()
        ' Nothing and an empty spec both count as no selection and give the same message.
        If ManualFSpec.FS_spec Is Nothing Then
            MsgBox("No File Spec Selected")
        ElseIf ManualFSpec.FS_spec.Length > 0 Then
            Dim work As New FileNameQueMsg
            work.Minx = 0
            work.Mtyp = MANmsg
            work.FilePath = "Selected File Spec="
            work.FileName = ManualFSpec.FS_spec
            If ManualFSpecOutFolders Is Nothing Then
                MsgBox("No Output Folders for File Spec= " & ManualFSpec.FS_spec)
                work.FileExtension = "No Output Folders"
                Do_it.Enabled = False
            ElseIf ManualFSpecOutFolders.Length < 1 Then
                MsgBox("No Output Folders for File Spec= " & ManualFSpec.FS_spec)
                work.FileExtension = "No Output Folders"
                Do_it.Enabled = False
            ElseIf selected_file.Length = 0 Then
                Do_it.Enabled = False
                work.FileExtension = "No File Selected"
            Else
                Do_it.Enabled = True
                work.FileExtension = "Ready To Process File= " & selected_file
            End If
            ' Each outcome is logged as a manual message so the log shows why Do_it is or is not
            ' enabled.
            FileNameQue.Enqueue(work)
        Else
            MsgBox("No File Spec Selected")
        End If
    End Sub

    ' ********************************************************
    ' SELECT FILE BUTTON CLICK: open file dialogue to select a
    ' manual file for formating.
    ' ********************************************************
    Private Sub findfileBTN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles findfileBTN.Click
        ' A cancelled dialog or an empty name leaves the earlier selection unchanged.
        OpenFileDLG.FileName = ""
        OpenFileDLG.Filter = "All Files (*.*)|*.*"
        OpenFileDLG.InitialDirectory = "c:\"
        If OpenFileDLG.ShowDialog() = DialogResult.OK Then
            If OpenFileDLG.FileName.Length > 0 Then
                ' The file choice is kept even if the checks below leave Do_it disabled; picking a
                ' spec later can then enable it.
                selected_file = OpenFileDLG.FileName
                SelFilLBL.Text = selected_file
                Dim work As New FileNameQueMsg
                work.Minx = 0
                work.Mtyp = MANmsg
                work.FilePath = "Selected File="
                work.FileName = selected_file
                ' Checked in the same order as selectformatBTN_Click: spec first, then output
                ' folders.
                If ManualFSpec.FS_spec Is Nothing Then
                    Do_it.Enabled = False
                    work.FileExtension = "No File Spec Selected"
                ElseIf ManualFSpec.FS_spec.Length = 0 Then
                    Do_it.Enabled = False
                    work.FileExtension = "No File Spec Selected"
                ElseIf ManualFSpecOutFolders Is Nothing Then
                    MsgBox("No Output Folders for File Spec= " & ManualFSpec.FS_spec)
                    Do_it.Enabled = False
                    work.FileExtension = "File Spec= " & ManualFSpec.FS_spec & " has No Output Folders"
                ElseIf ManualFSpecOutFolders.Length < 1 Then
                    MsgBox("No Output Folders for File Spec= " & ManualFSpec.FS_spec)
                    Do_it.Enabled = False
                    work.FileExtension = "File Spec= " & ManualFSpec.FS_spec & " has No Output Folders"
                Else
                    Do_it.Enabled = True
                    work.FileExtension = "Ready To Process using File Spec= " & ManualFSpec.FS_spec
                End If
                FileNameQue.Enqueue(work)
            End If
        End If
    End Sub
    ' ********************************************************
    ' PROCESS BUTTON CLICKED: processing of manual formating
    ' ********************************************************
    Private Sub Do_it_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Do_it.Click
        Dim mfile As String
        Dim qfile As IO.FileInfo
        ' The licence check runs again on each click, not only at startup.
        If LimitedUsage(False) < 0 Then
            Exit Sub
        End If
        ' Only one manual job at a time: slot 0 is busy while FmtInFile(0) holds a name.
        If FmtInFile(0).Length > 0 Then
            MsgBox("NOT DONE: Manual thread is busy with file " & FmtInFile(0) & "Try again later!")
            Return
        ElseIf ManualFSpec.FS_spec Is Nothing Then
            MsgBox("NOT DONE: a File Spec must be selected")
            Return
        ElseIf ManualFSpec.FS_spec.Length = 0 Then
            MsgBox("NOT DONE: a File Spec must be selected")
            Return
        ElseIf ManualFSpecOutFolders Is Nothing Then
            MsgBox("NOT DONE: File Spec " & ManualFSpec.FS_spec & " does not have any output folders")
            Return
        ElseIf ManualFSpecOutFolders.Length = 0 Then
            MsgBox("NOT DONE: File Spec " & ManualFSpec.FS_spec & " does not have any output folders")
            Return
        ElseIf selected_file.Length = 0 Then
            MsgBox("NOT DONE: a file must be selected")
            Return
        End If
        ' The file's existence is checked at click time. A file that has gone away also clears the
        ' selection and its label.
        qfile = New IO.FileInfo(selected_file)
        If qfile.Exists Then
            Dim outfilebase As String
            Dim infileext As String
            Dim nowtim As DateTime
            Dim msgx As FileNameQueMsg
            If MsgBox( _
                "Process File Name= " & selected_file & vbCrLf _
                & "  using File Spec= " & ManualFSpec.FS_spec & vbCrLf _
                & "     and its associated output folders?", _
                MsgBoxStyle.YesNo, _
                "Confirmation Required") = MsgBoxResult.Yes Then
                ' ActivityTmr is paused while the job is set up, and RB0 turns cyan to mark slot 0
                ' as busy.
                ActivityTmr.Enabled = False
                RB0.BackColor = Color.Cyan
                infileext = qfile.Extension
                ' Base name without its extension. Example: "D12345.ab.txt" gives the extension
                ' ".txt" and mfile "D12345.ab".
                mfile = Mid$(qfile.Name, 1, qfile.Name.Length - infileext.Length)
                nowtim = Now()
                Dim offout() As String
                Dim offlen As Integer
                Dim offin As Integer
                ' With name23mod "231" and FS_append below 3, characters 2 and 3 of the first
                ' dot-separated part are replaced by today's day. Example, on the 7th: "D12345.ab"
                ' becomes "D07" & "3" & "45" & ".ab" = "D07345.ab". A first part shorter than four
                ' characters keeps only its first letter: "AB" becomes "A07". FS_append 3 skips
                ' this rewrite because that mode replaces the whole name anyway.
                If ManualFSpec.FS_append < 3 And StrComp(ManualFSpec.FS_name23mod, "231", vbTextCompare) = 0 Then
                    If mfile.Length > 0 Then
                        offout = mfile.Split("."c)
                        offlen = offout.Length
                        offin = 0
                        If offlen > 0 Then
                            outfilebase = Mid(offout(0), 1, 1)        '*** get department prefix
                            outfilebase = outfilebase & Format(nowtim.Day, "00")
                            If offout(0).Length > 3 Then          '*** dept+day+week if length >= 4
                                outfilebase = outfilebase & Mid(offout(0), 4, 1) 'get week no eg: 3 or 4
                                If offout(0).Length > 4 Then
                                    outfilebase = outfilebase & Mid(offout(0), 5)
                                End If
                            End If
                            ' The remaining dot-separated parts are joined back unchanged.
                            offin = offin + 1
                            While offin < offlen
                                outfilebase = outfilebase & "."
                                outfilebase = outfilebase & offout(offin)
                                offin = offin + 1
                            End While
                        Else
                            outfilebase = mfile & Format(nowtim.Day, "00")
                        End If
                    Else
                        ' An empty base, as for a file named ".cfg", becomes just the two-digit
                        ' day, for example "07".
                        outfilebase = mfile & Format(nowtim.Day, "00")
                    End If
                Else
                    ' In all other cases the base name is kept as it is.
                    outfilebase = mfile
                End If
                ' FS_append 1 adds the text as a suffix, 2 as a prefix and 3 replaces the name;
                ' nothing happens if the text is empty. Example with text "X" and base
                ' "D07345.ab": 1 gives "D07345.ab.X", 2 gives "X.D07345.ab", 3 gives "X".
                If ManualFSpec.FS_append > 0 And ManualFSpec.FS_appendtext.Length > 0 Then
                    If ManualFSpec.FS_append = 1 Then
                        outfilebase = outfilebase & "."
                        outfilebase = outfilebase & ManualFSpec.FS_appendtext
                    ElseIf ManualFSpec.FS_append = 2 Then
                        outfilebase = ManualFSpec.FS_appendtext & "." & outfilebase
                    ElseIf ManualFSpec.FS_append = 3 Then
                        outfilebase = ManualFSpec.FS_appendtext
                    End If
                End If
                ' The current date is added after a dot as four-digit year, month and day, for
                ' example "report" becomes "report.YYYYMMDD". The original extension is added back
                ' only in the TSK_dofile call.
                If ManualFSpec.FS_appenddate > 0 Then
                    outfilebase = outfilebase & "."
                    outfilebase = outfilebase & Format(nowtim.Year, "0000")
                    outfilebase = outfilebase & Format(nowtim.Month, "00")
                    outfilebase = outfilebase & Format(nowtim.Day, "00")
                End If
                msgx = New FileNameQueMsg
                msgx.Minx = 0
                msgx.Mtyp = MANmsg
                msgx.FilePath = "start task for user file="
                msgx.FileName = selected_file
                msgx.FileExtension = "using file spec= " & ManualFSpec.FS_spec
                ' The start of the job is logged before the task call.
                FileNameQue.Enqueue(msgx)
                ' TSK_dofile receives slot 0, the manual folder id, the spec's reformat setting,
                ' the process action from ManualIFspec, the source path and the built name plus
                ' the original extension. The call runs inside the same lock the timers hold while
                ' they read and claim slots.
                SyncLock tmrMutx
                    ' ********************************************************************************************************************************************************
                    TSK_dofile(0, MANUALinfolder, ManualFSpec.FS_reformat, ManualIFspec.IF_processaction, selected_file, outfilebase & infileext, ManualFSpec)
                    ' ********************************************************************************************************************************************************
                End SyncLock
                ' The display switches to slot 0 and ActivityTmr restarts, so the new job's
                ' progress shows at once.
                RB0.Checked = True
                activity_select = 0
                ActivityTmr.Enabled = True
            Else
                Exit Sub
            End If
        Else
            MsgBox("NOT DONE: a file " & selected_file & " does not exist")
            selected_file = ""
            SelFilLBL.Text = ""
        End If

    End Sub
    ' ********************************************************
    ' SELECT DISPLAY LIST FOR Watch threads.
    ' ********************************************************
    Private Sub RB_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles RB1.Click, RB2.Click, RB3.Click, RB4.Click, RB5.Click, _
                     RB6.Click, RB7.Click, RB8.Click, RB9.Click, RB0.Click
        ' Clicks are ignored until startup has finished, which requires both StartApplication and
        ' a cleared do_load.
        Dim rba As RadioButton
        If StartApplication = True Then
            If do_load = False Then
                rba = CType(sender, RadioButton)
                ActivityTmr.Enabled = False
                ' The button's Tag must hold a slot number from 0 to 9; it indexes the slot arrays
                ' in ActivityTmr_Tick.
                activity_select = CInt(rba.Tag)
                ' A short interval gives a quick first refresh for the newly selected slot.
                ActivityTmr.Interval = 283
                ActivityTmr.Enabled = True
            End If
        End If
    End Sub
    ' ********************************************************
    ' TIMER TICK to show current activity when activated: used to
    ' display activity in each of the watch threads.
    ' ********************************************************
    Private Sub ActivityTmr_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActivityTmr.Tick
        ' The timer is off during the tick and on again at the end, so ticks cannot overlap. When
        ' the form closes from here it stays off.
        Dim indx, busycnt As Integer
        Dim pct As Integer
        Dim err As Exception
        ActivityTmr.Enabled = False
        indx = 0
        busycnt = 0
        While indx < 10
            SyncLock tmrMutx
                ' An idle slot gets a grey button and its size and position reset to zero; busycnt
                ' counts the slots still holding a file name and drives the close test below.
                If FmtInFile(indx).Length = 0 Then
                    Select Case indx
                        Case 0 : RB0.BackColor = Color.LightGray
                        Case 1 : RB1.BackColor = Color.LightGray
                        Case 2 : RB2.BackColor = Color.LightGray
                        Case 3 : RB3.BackColor = Color.LightGray
                        Case 4 : RB4.BackColor = Color.LightGray
                        Case 5 : RB5.BackColor = Color.LightGray
                        Case 6 : RB6.BackColor = Color.LightGray
                        Case 7 : RB7.BackColor = Color.LightGray
                        Case 8 : RB8.BackColor = Color.LightGray
                        Case 9 : RB9.BackColor = Color.LightGray
                    End Select
                    FmtInSz(indx) = 0
                    FmtInPtr(indx) = 0
                Else
                    busycnt = busycnt + 1
                End If
            End SyncLock
            indx = indx + 1
        End While

        ' *** HANDLE the display for only the selected radio button
        If FmtInFile(activity_select).Length = 0 Then
            ' While the shown slot is idle, the refresh slows by 50 ms per tick until it reaches
            ' 2454 ms. From 454 ms that takes 40 idle ticks.
            If ActivityTmr.Interval < 2454 Then
                ActivityTmr.Interval = ActivityTmr.Interval + 50
            End If
            selfileLBL.Text = ""
            OdirLBL.Text = ""
            curfilsizeLBL.Text = ""
            newfilsizeLBL.Text = ""
            ProgressBar1.Value = 0
        Else
            ' A busy shown slot gets a fixed 454 ms refresh.
            ActivityTmr.Interval = 454
            selfileLBL.Text = FmtInFile(activity_select)
            OdirLBL.Text = FmtOutFile(activity_select)
            curfilsizeLBL.Text = CStr(FmtInSz(activity_select))
            newfilsizeLBL.Text = CStr(FmtInPtr(activity_select))
            Try
                If FmtInSz(activity_select) > 0 Then
                    ' Percent done is position divided by size. Example: 1000 of 40000 gives 2.5,
                    ' which CInt rounds to 2 (it rounds halves to even), and the floor raises it
                    ' to 3 so a started job always shows some progress.
                    pct = CInt((FmtInPtr(activity_select) / FmtInSz(activity_select)) * 100)
                    If pct < 3 Then
                        pct = 3
                    End If
                Else
                    pct = 0
                End If
            Catch err
                ' Any exception in the calculation shows 90 instead of stopping the timer.
                pct = 90
            End Try
            ' The bar value is kept between 0 and 100.
            If pct > 99 Then
                ProgressBar1.Value = 100
            ElseIf pct < 1 Then
                ProgressBar1.Value = 0
            Else
                ProgressBar1.Value = pct
            End If
        End If
        ' *** on terminate force auto thread to stop
        ' *** force a close only of the terminate condition is met
        ' *** in form closing routine
        If terminate = True Then
            ' Messages are pumped before the busy count decides whether the waiting close can go
            ' ahead.
            Application.DoEvents()
            If busycnt = 0 Then
                ' All ten slots idle: the close requested earlier now completes, and Exit Sub
                ' leaves this timer disabled.
                Me.Close()
                Exit Sub
            End If
        End If
        ActivityTmr.Enabled = True
    End Sub
    ' ********************************************************
    ' TIMER TICK. Queued files get launched as tasks and the
    ' thread messages get displayed here.
    ' ********************************************************
    Private Sub FswQueTmr_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FswQueTmr.Tick
        ' Each tick does two things: it gives at most one queued file to a free slot from 1 to 9,
        ' then it handles at most one message from FileNameQue.
        Dim wfree As Boolean
        Dim wix As Integer
        Dim err As Exception
        Dim msg As String
        Dim nowtim As DateTime
        Dim dstr As String
        FswQueTmr.Enabled = False
        ' ****************************************************************
        ' GET NEW task based on the file name queue
        ' ****************************************************************
        If TaskFileNameQue.Count > 0 And terminate = False Then
            ' If every slot from 1 to 9 is busy, the file stays queued for a later tick.
            wix = 1
            While wix < 10
                wfree = True
                SyncLock tmrMutx
                    ' ************************************************************************************************
                    ' IS OUTPUT THREAD (No. FmtThread(0) used for the manual files processed thread) AVAILABLE again?
                    ' ************************************************************************************************
                    Try
                        If FmtThread(wix) Is Nothing = False Then
                            If FmtThread(wix).IsAlive = True Then
                                wfree = False
                            End If
                        End If
                    Catch err
                    End Try
                    ' A slot is free only when its thread is absent or no longer alive (wfree
                    ' stays True) and its file name, size and position are all cleared.
                    ' ActivityTmr zeroes the size and position of idle slots, so a finished slot
                    ' is only reused after ActivityTmr has run over it.
                    If wfree = True And FmtInFile(wix).Length = 0 And FmtInSz(wix) = 0 And FmtInPtr(wix) = 0 Then
                        ' DQueMsg is a shared variable, set just before FSW_evalfile is called
                        ' with only the slot index. A zero result keeps the message in FmtQueMsg
                        ' for that slot and turns its button cyan. Either way, the loop ends after
                        ' one dequeue.
                        DQueMsg = CType(TaskFileNameQue.Dequeue, FileNameQueMsg)
                        ' ****************************************************************************************
                        ' GENERATE a new task for a user file from the manual queue or from watch folder action
                        ' ****************************************************************************************
                        If FSW_evalfile(wix) = 0 Then
                            FmtQueMsg(wix) = DQueMsg
                            Select Case wix
                                Case 0 : RB0.BackColor = Color.Cyan
                                Case 1 : RB1.BackColor = Color.Cyan
                                Case 2 : RB2.BackColor = Color.Cyan
                                Case 3 : RB3.BackColor = Color.Cyan
                                Case 4 : RB4.BackColor = Color.Cyan
                                Case 5 : RB5.BackColor = Color.Cyan
                                Case 6 : RB6.BackColor = Color.Cyan
                                Case 7 : RB7.BackColor = Color.Cyan
                                Case 8 : RB8.BackColor = Color.Cyan
                                Case 9 : RB9.BackColor = Color.Cyan
                            End Select
                        End If
                        Exit While
                    End If
                    wix = wix + 1
                End SyncLock
            End While
            ' Pumps messages so the UI stays responsive between the two halves of the tick.
            Application.DoEvents()
        End If
        ' ****************************************************************
        ' COLLECT message from the message queue from various threads
        ' ****************************************************************
        If FileNameQue.Count > 0 Then
            ' The first message of a new day resets the three daily counters before they are
            ' displayed.
            nowtim = Now()
            newday = nowtim.Day
            If oldday <> newday Then
                oldday = newday
                FmtStatOK = 0
                FmtStatERR = 0
                FmtStatREQ = 0
            End If
            ' The counter labels refresh only when a message is handled.
            TskQueLBL.Text = CStr(TaskFileNameQue.Count)
            TskOkLBL.Text = CStr(FmtStatOK)
            TskErrLBL.Text = CStr(FmtStatERR)
            TskReqLBL.Text = CStr(FmtStatREQ)
            dstr = Format(nowtim, "HH:mm:ss")

            DQueMsg = CType(FileNameQue.Dequeue, FileNameQueMsg)
            ' Each log line reads "time type > path  name  extension", and the newest line goes at
            ' the top.
            msg = "> " & DQueMsg.FilePath & "  " & DQueMsg.FileName & "  " & DQueMsg.FileExtension
            ' Warnings and errors are always listed. Plain manual messages are always listed too,
            ' while plain watch and task messages need their debug box checked.
            Select Case DQueMsg.Mtyp
                Case MANmsg
                    ListView1.Items.Insert(0, dstr & " Manual MSG" & msg)
                    ListView1.Items(0).BackColor = Color.LightPink

                Case MANwrn
                    ListView1.Items.Insert(0, dstr & " Manual WRN" & msg)
                    ListView1.Items(0).BackColor = Color.Yellow

                Case MANerr
                    ListView1.Items.Insert(0, dstr & " Manual ERR" & msg)
                    ListView1.Items(0).ForeColor = Color.Yellow
                    ListView1.Items(0).BackColor = Color.OrangeRed

                Case FSWmsg
                    If DBGwatchCB.Checked Then
                        ListView1.Items.Insert(0, dstr & " FolderWatch MSG" & msg)
                        ListView1.Items(0).BackColor = Color.Cyan
                    End If
                Case FSWwrn
                    ListView1.Items.Insert(0, dstr & " FolderWatch WRN" & msg)
                    ListView1.Items(0).BackColor = Color.Yellow

                Case FSWerr
                    ListView1.Items.Insert(0, dstr & " FolderWatch ERR" & msg)
                    ListView1.Items(0).ForeColor = Color.Yellow
                    ListView1.Items(0).BackColor = Color.OrangeRed

                ' Types 11 to 14 are file events from the watch folders. They are passed on to the
                ' task queue only when Minx is not negative and the form is not terminating. The
                ' debug checkboxes control logging only, not whether the event is queued. Type 11,
                ' a file found when its watch starts, is listed and queued only when Process
                ' Current Files on Start is set.
                Case FSWin
                    If DQueMsg.Minx >= 0 And terminate = False And ProcessCurrentFilesOnStart Then
                        If DBGstartCB.Checked Then
                            ListView1.Items.Insert(0, dstr & " File LST(" & DQueMsg.Minx & ")" & msg)
                        End If
                        TaskFileNameQue.Enqueue(DQueMsg)
                    End If

                Case FSWcr
                    If DQueMsg.Minx >= 0 And terminate = False Then
                        If DBGfilesCB.Checked Then
                            ListView1.Items.Insert(0, dstr & " File NEW(" & DQueMsg.Minx & ")" & msg)
                        End If
                        TaskFileNameQue.Enqueue(DQueMsg)
                    End If

                Case FSWrn
                    If DQueMsg.Minx >= 0 And terminate = False Then
                        If DBGfilesCB.Checked Then
                            ListView1.Items.Insert(0, dstr & " File REN(" & DQueMsg.Minx & ")" & msg)
                        End If
                        TaskFileNameQue.Enqueue(DQueMsg)
                    End If

                Case FSWcg
                    If DQueMsg.Minx >= 0 And terminate = False Then
                        If DBGfilesCB.Checked Then
                            ListView1.Items.Insert(0, dstr & " File CHG(" & DQueMsg.Minx & ")" & msg)
                        End If
                        TaskFileNameQue.Enqueue(DQueMsg)
                    End If

                Case TSKmsg
                    If DBGtaskCB.Checked Then
                        ListView1.Items.Insert(0, dstr & " Task MSG" & msg)
                        ListView1.Items(0).BackColor = Color.Wheat
                    End If
                Case TSKwrn
                    ListView1.Items.Insert(0, dstr & " Task WRN" & msg)
                    ListView1.Items(0).BackColor = Color.Yellow

                Case TSKerr
                    ListView1.Items.Insert(0, dstr & " Task ERR" & msg)
                    ListView1.Items(0).ForeColor = Color.Yellow
                    ListView1.Items(0).BackColor = Color.OrangeRed

            End Select
            ' Only one line is added per tick, so removing index 1000 once the count passes 1000
            ' keeps the log at 1000 lines.
            If ListView1.Items.Count > 1000 Then
                ListView1.Items.RemoveAt(1000)
            End If
            ' While messages keep arriving, polling runs at 350 ms. When the queue is empty the
            ' interval grows by 50 ms per tick up to 2350 ms, which takes 40 idle ticks from 350.
            FswQueTmr.Interval = 350
            ActivityTmr.Interval = 454
        Else
            If FswQueTmr.Interval < 2350 Then
                FswQueTmr.Interval = FswQueTmr.Interval + 50
            End If
        End If
        ' The timer is re-enabled even while terminate is set, so the remaining messages are still
        ' shown; only the Yes path in FormClosing stops it.
        FswQueTmr.Enabled = True
    End Sub
    ' ********************************************************
    ' UPDATE AutoStart DB when INPUT folder checkbox changed
    ' ********************************************************
    Private Sub InFolderCLV_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles InFolderCLV.ItemChecked
        ' Checking a folder stores IF_type 2 (auto-start) and unchecking stores 1. The handler is
        ' ignored while do_load is True, when InitTimer_Tick sets the check marks itself.
        Dim indb1 As DB_defines.InFolderDef
        If do_load = False Then
            Dim infolder As String
            Dim checked As Boolean
            infolder = e.Item.Text
            checked = e.Item.Checked
            indb1 = New DB_defines.InFolderDef
            indb1.IF_folder = infolder
            Dim rec As Integer
            ' InFolderFind must report a row before the change is attempted. Only IF_folder is
            ' filled in before the find, and InFolderMod is then given that record with IF_type
            ' set.
            rec = filcpyDB.InFolderFind(indb1)
            If rec > 0 Then
                If checked Then
                    indb1.IF_type = 2
                Else
                    indb1.IF_type = 1
                End If
                rec = filcpyDB.InFolderMod(indb1)
                If rec > 0 Then
                    MsgBox("Input Folder= " & infolder & " auto-start changed")
                Else
                    MsgBox("Input Folder= " & infolder & " auto-start NOT changed")
                End If
            Else
                MsgBox("Could NOT find " & infolder & " in database")
            End If
        End If
    End Sub
    ' ********************************************************
    ' UPDATE AutoStart REGISTRY KEY when checkbox changed/selected
    ' ********************************************************
    Private Sub StartUpAutoCB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartUpAutoCB.Click
        ' Ignored during startup. The saved value decides, at the next start, whether
        ' InitTimer_Tick calls do_autostart.
        If do_load Then Exit Sub
        If StartUpAutoCB.Checked Then
            Reg.SaveKey("", "AutoStartUp", "Y")
        Else
            Reg.SaveKey("", "AutoStartUp", "N")
        End If
    End Sub
    ' ********************************************************
    ' CLEAR SCREEN button click
    ' ********************************************************
    Private Sub ClrBTN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClrBTN.Click
        ' Resets the three counters and clears the log; the task queue count label is left as it
        ' is.
        FmtStatOK = 0
        FmtStatERR = 0
        FmtStatREQ = 0
        TskOkLBL.Text = CStr(FmtStatOK)
        TskErrLBL.Text = CStr(FmtStatERR)
        TskReqLBL.Text = CStr(FmtStatREQ)
        ListView1.Items.Clear()
    End Sub
    ' ********************************************************
    ' INITIAL TIMER - on load timer event to open DB and
    ' start enabled watch folders.
    ' ********************************************************
    Private Sub InitTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InitTimer.Tick
        ' Runs only once: it waits for the form's first activation and then disables itself.
        Dim limuse As Integer
        If StartApplication = False Then Exit Sub
        InitTimer.Enabled = False
        do_load = True
        auto_running = False
        oldday = Now().Day
        newday = Now().Day
        mydir = CurDir()
        ' ***************************************
        ' check runtime days remaining
        ' ***************************************
        limuse = LimitedUsage(False)

        ' ***************************************
        ' attempt to open database
        ' ***************************************
        DB_defines.DBdirectory = Reg.GetKey("", "DBpath", CurDir())
        ' If the open fails and the file is missing, the user may browse for it. A found file's
        ' directory is tried again; the application ends if that also fails, and the new path is
        ' saved if it works. Declining the browse, or failing to open a file that does exist, also
        ' ends the application.
        If (filcpyDB.OpenDB < 0) Then
            MsgBox(filcpyDB.exceptionmessage & vbCrLf & "DataBase Directory = " & DB_defines.DBdirectory & vbCrLf & "DataBase File = FileCopyFormatDB.mdb", _
            MsgBoxStyle.OkOnly, "DB Open Error")
            ' ********* db file might have been renamed - prompt to locate it
            Dim checkDB As New FileInfo(DB_defines.DBdirectory & "\FileCopyFormatDB.mdb")
            If (checkDB.Exists = False) Then
                If MsgBox("Do you want to locate the database file now?", MsgBoxStyle.YesNo, "Locate FileCopyFormatDB.mdb") = MsgBoxResult.Yes Then
                    OpenFileDLG.FileName = ""
                    OpenFileDLG.Filter = "DB-File (FileCopyFormatDB.mdb)|FileCopyFormatDB.mdb"
                    OpenFileDLG.InitialDirectory = "c:\"
                    If OpenFileDLG.ShowDialog() = DialogResult.OK Then
                        If OpenFileDLG.FileName.Length > 0 Then
                            checkDB = New FileInfo(OpenFileDLG.FileName)
                            If checkDB.Exists Then
                                ' The trailing backslash is removed because the directory is later
                                ' joined with "\" and the file name. Example: a file in a drive
                                ' root gives "C:\", which becomes "C:".
                                If Mid$(checkDB.DirectoryName, checkDB.DirectoryName.Length, 1) = "\" Then
                                    DB_defines.DBdirectory = Mid$(checkDB.DirectoryName, 1, checkDB.DirectoryName.Length - 1)
                                Else
                                    DB_defines.DBdirectory = checkDB.DirectoryName
                                End If
                                If (filcpyDB.OpenDB < 0) Then
                                    MsgBox(filcpyDB.exceptionmessage & vbCrLf & "DataBase Directory = " & DB_defines.DBdirectory & vbCrLf & "DataBase File = FileCopyFormatDB.mdb", _
                                        MsgBoxStyle.OkOnly, "DB Open Error")
                                    End
                                End If
                                ' The working path is saved so the next start finds the database
                                ' directly.
                                Reg.SaveKey("", "DBpath", DB_defines.DBdirectory)
                            End If
                        End If
                    End If
                Else
                    End
                End If
            Else
                MsgBox("DB-File exists but errored on open" & vbCrLf & "DataBase Directory = " & _
                    DB_defines.DBdirectory & vbCrLf & "DataBase File = FileCopyFormatDB.mdb", _
                    MsgBoxStyle.OkOnly, "DB Open Error on Existing DB-File")
                End
            End If
        End If
        ' *************** ADD DB LOCATION MSG
        ListView1.Items.Insert(0, "DataBase FileCopyFormatDB.mdb located in " & DB_defines.DBdirectory)

        Dim indx As Integer
        Dim infoldertable As DataTable
        Dim inFolderRow As DataRow
        Dim inFolderStr As String
        Dim inFolderTyp As Integer
        ' No manual spec at startup, so the manual checks all report that none is selected.
        ManualFSpec.FS_spec = ""
        ' ****************** CLEAR Global file data ********************
        indx = 0
        ' Every slot starts idle. FswQueTmr_Tick only uses a slot whose name is empty and whose
        ' size and position are zero.
        While indx < 10
            FmtInFile(indx) = ""
            FmtInSz(indx) = 0
            FmtInPtr(indx) = 0
            FmtOutFile(indx) = ""
            indx = indx + 1
        End While
        ' ****************** get list of InFolders from DB and watch if auto-start
        infoldertable = filcpyDB.GetAllTableEntries("IF_TBL")
        If Not infoldertable Is Nothing Then
            ' Rows are walked backward and each is inserted at the top, so the list ends up in
            ' table order. Rows with IF_type 0 are left out, and rows above 1 are shown checked.
            indx = infoldertable.Rows.Count
            If indx > 0 Then
                While indx > 0
                    indx = indx - 1
                    inFolderRow = infoldertable.Rows(indx)
                    inFolderStr = inFolderRow("IF_folder")
                    inFolderTyp = inFolderRow("IF_type")
                    If inFolderTyp > 0 Then
                        InFolderCLV.Items.Insert(0, inFolderStr)
                        If inFolderTyp > 1 Then
                            InFolderCLV.Items(0).Checked = True
                        Else
                            InFolderCLV.Items(0).Checked = False
                        End If
                    End If
                End While
            End If
        Else
            MsgBox(filcpyDB.exceptionmessage & vbCrLf & "DataBase Directory = " & DB_defines.DBdirectory & vbCrLf & "DataBase File = FileCopyFormatDB.mdb", _
                MsgBoxStyle.OkOnly, "DB Error")
        End If
        ' The four display settings are read here. Each is compared without regard to case, and
        ' any value other than "Y" leaves its box unchecked.
        regvalue = Reg.GetKey("", "DisplayEnaStart", "N")
        If StrComp(regvalue, "Y", vbTextCompare) = 0 Then
            DBGstartCB.Checked = True
        End If
        regvalue = Reg.GetKey("", "DisplayEnaFiles", "N")
        If StrComp(regvalue, "Y", vbTextCompare) = 0 Then
            DBGfilesCB.Checked = True
        End If
        regvalue = Reg.GetKey("", "DisplayEnaWatch", "N")
        If StrComp(regvalue, "Y", vbTextCompare) = 0 Then
            DBGwatchCB.Checked = True
        End If
        regvalue = Reg.GetKey("", "DisplayEnaTask", "N")
        If StrComp(regvalue, "Y", vbTextCompare) = 0 Then
            DBGtaskCB.Checked = True
        End If
        regvalue = Reg.GetKey("", "AutoStartCurFiles", "N")
        If StrComp(regvalue, "Y", vbTextCompare) = 0 Then
            ' The shared flag is set together with the box. FswQueTmr_Tick reads it to decide
            ' whether files found when a watch starts are queued.
            ProcessCurrentCB.Checked = True
            ProcessCurrentFilesOnStart = True
        End If
        Application.DoEvents()
        ' ******************************************************
        ' START THREADS for timers for immediate vs lazy requests
        ' ******************************************************
        ActivityTmr.Enabled = True
        FswQueTmr.Enabled = True

        ' **************************************************************************************************
        '  START ALL checked-INFOLDERS on Auto Watch - get Auto-Start mode for this application instance
        ' ******************************************************
        regvalue = Reg.GetKey("", "AutoStartUp", "N")
        ' The auto-start setting is shown either way, but the watches start only if the licence
        ' check at the top was not negative.
        If StrComp(regvalue, "Y", vbTextCompare) = 0 Then
            StartUpAutoCB.Checked = True
            If limuse >= 0 Then
                do_autostart()
            End If
        End If
        ' Cleared last, so the checkbox, list and radio handlers begin to act only after startup
        ' has set every control.
        do_load = False
    End Sub
    ' ********************************************************
    ' UPDATE registry if current files are processed on start up
    ' ********************************************************
    Private Sub ProcessCurrentCB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProcessCurrentCB.Click
        ' Saves the setting and updates the shared flag at once, so the change applies to the next
        ' watch started, not only after a restart.
        If do_load Then Exit Sub
        If ProcessCurrentCB.Checked Then
            Reg.SaveKey("", "AutoStartCurFiles", "Y")
            ProcessCurrentFilesOnStart = True
        Else
            Reg.SaveKey("", "AutoStartCurFiles", "N")
            ProcessCurrentFilesOnStart = False
        End If
    End Sub
    ' ********************************************************
    ' UPDATE registry if DEBUG MESSAGES ENABLED on LOAD
    ' next time this application loads
    ' ********************************************************
    Private Sub DBGfilesCB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DBGfilesCB.Click
        ' Only the saved setting for the next start changes here. The log reads the checkbox
        ' itself, so the effect on display is immediate.
        If do_load Then Exit Sub
        If DBGfilesCB.Checked Then
            Reg.SaveKey("", "DisplayEnaFiles", "Y")
        Else
            Reg.SaveKey("", "DisplayEnaFiles", "N")
        End If
    End Sub
    ''' <summary>
    ''' Saved setting for task messages, which InitTimer_Tick applies at the next start.
    ''' </summary>
    Private Sub DBGtaskCB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DBGtaskCB.Click
        If do_load Then Exit Sub
        If DBGtaskCB.Checked Then
            Reg.SaveKey("", "DisplayEnaTask", "Y")
        Else
            Reg.SaveKey("", "DisplayEnaTask", "N")
        End If
    End Sub
    ''' <summary>
    ''' Saved setting for watch status messages, which InitTimer_Tick applies at the next start.
    ''' </summary>
    Private Sub DBGwatchCB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DBGwatchCB.Click
        If do_load Then Exit Sub
        If DBGwatchCB.Checked Then
            Reg.SaveKey("", "DisplayEnaWatch", "Y")
        Else
            Reg.SaveKey("", "DisplayEnaWatch", "N")
        End If
    End Sub
    ''' <summary>
    ''' Saved setting for listing the files found when a watch starts, which InitTimer_Tick applies
    ''' at the next start.
    ''' </summary>
    Private Sub DBGstartCB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DBGstartCB.Click
        If do_load Then Exit Sub
        If DBGstartCB.Checked Then
            Reg.SaveKey("", "DisplayEnaStart", "Y")
        Else
            Reg.SaveKey("", "DisplayEnaStart", "N")
        End If
    End Sub
End Class
