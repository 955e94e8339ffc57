' Stores and reads folder-processing settings in the Jet (Access) file FileCopyFormatDB.mdb under
' DB_defines.DBdirectory, across the tables IF_TBL, FS_TBL and OF_TBL. OpenDB has to run first,
' because it sets the connection string that every later call reuses on the single DbConn. Each
' method then takes DB_defines.AccessMutex, runs one positional-parameter command and leaves the
' connection closed again. Caught database errors are not rethrown: the method returns -1 or
' Nothing and stores text that GetLastExceptionMsg hands back once.
Imports System.Data
Imports System.Data.OleDb

Public Class FCF_accessDB

    ''' <summary>
    ''' Holds only the most recent caught error, prefixed with the method name and the SQL or
    ''' connection string. A later success does not clear it, so a caller should read it right after
    ''' a -1 or Nothing result.
    ''' </summary>
    Public exceptionmessage As String = ""
    ''' <summary>
    ''' One connection per instance, reused by every method. Its ConnectionString stays empty until
    ''' OpenDB assigns it.
    ''' </summary>
    Dim DbConn As New OleDbConnection()

    ''' <summary>
    ''' Returns the stored message and resets it to empty, so a second call with no new failure
    ''' returns an empty string.
    ''' </summary>
    Public Function GetLastExceptionMsg() As String
        GetLastExceptionMsg = exceptionmessage
        exceptionmessage = ""
    End Function

    ''' <summary>
    ''' Returns 0 when a trial open and close both succeed, and -1 otherwise. That makes it both the
    ''' setup step and a check that the file can be reached.
    ''' </summary>
    Public Function OpenDB() As Integer
        ' A backslash and the fixed file name are appended to DBdirectory, so DBdirectory is
        ' expected to name the folder itself.
        Dim dbcmd As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DB_defines.DBdirectory & "\FileCopyFormatDB.mdb"
        OpenDB = 0
        ' AccessMutex is reached through the DB_defines type name, so every instance of this class
        ' locks the same object. Database work through this class is therefore serialized, even
        ' though each instance has its own DbConn.
        SyncLock DB_defines.AccessMutex
            Try
                ' The string is assigned under the lock, so no other method can be using DbConn
                ' while it changes. The connection is closed right after, so each later method
                ' must open it, or let a data adapter open it.
                DbConn.ConnectionString = dbcmd
                DbConn.Open()
                DbConn.Close()
            Catch e As Exception
                ' The connection string goes into the message so a wrong DBdirectory can be seen
                ' in the error text.
                exceptionmessage = "OpenDB: " & e.Message & " ConnectionString=" & dbcmd
                OpenDB = -1
            End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' Inserts one IF_TBL row built from ent. Returns the rows affected, which is 1 on success, or
    ''' -1 when the provider raises an OleDbException.
    ''' </summary>
    Public Function InFolderAdd(ByVal ent As DB_defines.InFolderDef) As Integer

        Dim Dbcommand As OleDbCommand
        Dim Ent_count As Integer
        ' The Jet OLE DB provider binds each ? by position, not by name. The Parameters.Add calls
        ' below must follow this column list exactly; the @ names are only labels.
        Dim sqlstr As String = "INSERT into IF_TBL (" & _
                           "IF_folder, IF_type, IF_processaction, IF_copy, IF_append, IF_appendtext, " & _
                           "IF_appenddate, IF_name23mod, IF_xtrastr1, IF_xtrastr2) " & _
                           "VALUES (" & _
                           "?,?,?,?,?,?,?,?,?,?" & _
                           ") "
        SyncLock DB_defines.AccessMutex
            Try
                ' DbConn is expected to be closed on entry. Each writer closes it again before
                ' leaving the lock so the next caller can open it.
                DbConn.Open()
                Dbcommand = New OleDbCommand(sqlstr, DbConn)
                Dbcommand.Connection = DbConn

                ' Text columns are sent as VarChar with the stated maximum length. Flag and code
                ' columns are sent as 16-bit SmallInt.
                Dbcommand.Parameters.Add("@IF_folder", OleDbType.VarChar, 255).Value = ent.IF_folder
                Dbcommand.Parameters.Add("@IF_type", OleDbType.SmallInt).Value = ent.IF_type
                Dbcommand.Parameters.Add("@IF_processaction", OleDbType.SmallInt).Value = ent.IF_processaction
                Dbcommand.Parameters.Add("@IF_copy", OleDbType.SmallInt).Value = ent.IF_copy
                Dbcommand.Parameters.Add("@IF_append", OleDbType.SmallInt).Value = ent.IF_append
                Dbcommand.Parameters.Add("@IF_appendtext", OleDbType.VarChar, 32).Value = ent.IF_appendtext
                Dbcommand.Parameters.Add("@IF_appenddate", OleDbType.SmallInt).Value = ent.IF_appenddate
                Dbcommand.Parameters.Add("@IF_name23mod", OleDbType.VarChar, 8).Value = ent.IF_name23mod
                Dbcommand.Parameters.Add("@IF_xtrastr1", OleDbType.VarChar, 50).Value = ent.IF_xtrastr1
                Dbcommand.Parameters.Add("@IF_xtrastr2", OleDbType.VarChar, 50).Value = ent.IF_xtrastr2

                ' ExecuteNonQuery reports how many rows the INSERT added.
                Ent_count = Dbcommand.ExecuteNonQuery()
            Catch e As OleDbException
                exceptionmessage = "InFolderAdd: " & e.Message & " CMD=" & sqlstr
                Ent_count = -1
            End Try
            ' Runs after both success and a caught error, so the shared connection is left closed
            ' for the next caller. The state is checked first because the failure may have come
            ' before Open succeeded.
            If DbConn.State <> ConnectionState.Closed Then DbConn.Close()
            ' The return value is set inside the lock, but the caller only sees it after the lock
            ' is released at End SyncLock.
            InFolderAdd = Ent_count
        End SyncLock
 
    End Function

    ''' <summary>
    ''' Rewrites every column of the IF_TBL rows whose IF_folder equals ent.IF_folder. Returns the
    ''' rows changed: 0 when none match, -1 on a caught OleDbException.
    ''' </summary>
    Public Function InFolderMod(ByVal ent As DB_defines.InFolderDef) As Integer

        ' The WHERE clause uses the same folder value that is written to IF_folder, so this update
        ' cannot rename a folder. With ent.IF_folder = "A", only rows already keyed "A" change,
        ' and their IF_folder stays "A".
        Dim sqlstr As String = "Update IF_TBL Set " & _
                           "IF_folder = ?, " & _
                           "IF_type = ?, " & _
                           "IF_processaction = ?, " & _
                           "IF_copy = ?, " & _
                           "IF_append = ?, " & _
                           "IF_appendtext = ?, " & _
                           "IF_appenddate = ?, " & _
                           "IF_name23mod = ?, " & _
                           "IF_xtrastr1 = ?, " & _
                           "IF_xtrastr2 = ? " & _
                           "WHERE IF_folder = ? "

        Dim Dbcommand As OleDbCommand
        Dim Ent_count As Integer
        SyncLock DB_defines.AccessMutex
            Try
                DbConn.Open()
                Dbcommand = New OleDbCommand(sqlstr, DbConn)

                Dbcommand.Parameters.Add("@IF_folder", OleDbType.VarChar, 255).Value = ent.IF_folder
                Dbcommand.Parameters.Add("@IF_type", OleDbType.SmallInt).Value = ent.IF_type
                Dbcommand.Parameters.Add("@IF_processaction", OleDbType.SmallInt).Value = ent.IF_processaction
                Dbcommand.Parameters.Add("@IF_copy", OleDbType.SmallInt).Value = ent.IF_copy
                Dbcommand.Parameters.Add("@IF_append", OleDbType.SmallInt).Value = ent.IF_append
                Dbcommand.Parameters.Add("@IF_appendtext", OleDbType.VarChar, 32).Value = ent.IF_appendtext
                Dbcommand.Parameters.Add("@IF_appenddate", OleDbType.SmallInt).Value = ent.IF_appenddate
                Dbcommand.Parameters.Add("@IF_name23mod", OleDbType.VarChar, 8).Value = ent.IF_name23mod
                Dbcommand.Parameters.Add("@IF_xtrastr1", OleDbType.VarChar, 50).Value = ent.IF_xtrastr1
                Dbcommand.Parameters.Add("@IF_xtrastr2", OleDbType.VarChar, 50).Value = ent.IF_xtrastr2

                ' The eleventh parameter binds to the WHERE placeholder. Binding is by position,
                ' so the repeated name does no harm, but this line must stay last.
                Dbcommand.Parameters.Add("@IF_folder", OleDbType.VarChar, 255).Value = ent.IF_folder
                Dbcommand.Connection = DbConn

                Ent_count = Dbcommand.ExecuteNonQuery()
            Catch e As OleDbException
                exceptionmessage = "InFolderMod: " & e.Message & " CMD=" & sqlstr
                Ent_count = -1
            End Try
            If DbConn.State <> ConnectionState.Closed Then DbConn.Close()
            InFolderMod = Ent_count
        End SyncLock
 
    End Function

    ''' <summary>
    ''' Looks up a row by ent.IF_folder and, on a match, overwrites ent (passed ByRef) with the
    ''' first row's columns. Returns the number of matching rows, or -1 when nothing matches or any
    ''' exception occurs.
    ''' </summary>
    Public Function InFolderFind(ByRef ent As DB_defines.InFolderDef) As Integer

        Dim sqlstr As String = "SELECT * from IF_TBL WHERE IF_folder = ? "

        Dim Dbcommand As OleDbCommand
        Dim myDs As New DataSet()
        Dim myDataAdapter As New OleDbDataAdapter()
        Dim E_Dt As DataTable
        Dim E_Row As DataRow

        SyncLock DB_defines.AccessMutex
            Try
                Dbcommand = New OleDbCommand(sqlstr, DbConn)
                ' Gives the SELECT up to 30 seconds before the provider reports a timeout.
                Dbcommand.CommandTimeout = 30

                Dbcommand.Parameters.Add("@IF_folder", OleDbType.VarChar, 255).Value = ent.IF_folder
                myDataAdapter.SelectCommand = Dbcommand
                ' No explicit Open is needed here: OleDbDataAdapter.Fill opens a closed connection
                ' itself and closes it again when done.
                myDataAdapter.Fill(myDs, "IF_TBL")
                E_Dt = myDs.Tables(0)
                ' No match returns -1, the same as an error, and leaves the message untouched. The
                ' caller must check GetLastExceptionMsg to tell the two apart. Exit Function
                ' leaves the SyncLock block, which releases the lock.
                If E_Dt.Rows.Count = 0 Then
                    InFolderFind = -1
                    Exit Function
                End If
                E_Row = E_Dt.Rows(0)

                ' Each column is converted implicitly to the type of its field. A value that
                ' cannot convert, such as DBNull into a string field, throws and lands in the
                ' catch, and the fields copied before it stay overwritten.
                ent.IF_folder = E_Row("IF_folder")
                ent.IF_type = E_Row("IF_type")
                ent.IF_processaction = E_Row("IF_processaction")
                ent.IF_copy = E_Row("IF_copy")
                ent.IF_append = E_Row("IF_append")
                ent.IF_appendtext = E_Row("IF_appendtext")
                ent.IF_appenddate = E_Row("IF_appenddate")
                ent.IF_name23mod = E_Row("IF_name23mod")
                ent.IF_xtrastr1 = E_Row("IF_xtrastr1")
                ent.IF_xtrastr2 = E_Row("IF_xtrastr2")

                ' If several rows share the folder, only the first is copied but the full count is
                ' returned. A result above 1 therefore means duplicates exist.
                InFolderFind = E_Dt.Rows.Count
            Catch e As Exception

                ' This catch takes every exception type, not just OleDbException, so conversion
                ' failures while copying columns are also reported as -1.
                exceptionmessage = "InFolderFind: " & e.Message & " CMD=" & sqlstr
                InFolderFind = -1

            End Try
        End SyncLock

    End Function

    ''' <summary>
    ''' Removes every IF_TBL row whose IF_folder equals folder. Returns how many were removed, 0
    ''' when none match, or -1 on a caught OleDbException.
    ''' </summary>
    Public Function InFolderDelete(ByVal folder As String) As Integer

        ' DELETE * FROM is the Jet SQL form; the * is accepted there and changes nothing about
        ' which rows go.
        Dim sqlstr As String = "DELETE * " & _
                               "from IF_TBL WHERE IF_folder = ? "

        Dim Dbcommand As OleDbCommand
        Dim Ent_count As Integer

        SyncLock DB_defines.AccessMutex
            Try
                DbConn.Open()
                Dbcommand = New OleDbCommand(sqlstr, DbConn)

                Dbcommand.Parameters.Add("@IF_folder", OleDbType.VarChar, 255).Value = folder
                Dbcommand.Connection = DbConn
                Ent_count = Dbcommand.ExecuteNonQuery()
            Catch e As OleDbException
                exceptionmessage = "InFolderDelete: " & e.Message & " CMD=" & sqlstr
                Ent_count = -1
            End Try
            If DbConn.State <> ConnectionState.Closed Then DbConn.Close()
            InFolderDelete = Ent_count
        End SyncLock

    End Function

    ''' <summary>
    ''' Inserts one FS_TBL row from ent, covering naming options plus the input and output record
    ''' settings. Returns 1 on success or -1 on a caught OleDbException.
    ''' </summary>
    Public Function FileSpecAdd(ByVal ent As DB_defines.FileSpecDef) As Integer

        Dim Dbcommand As OleDbCommand
        Dim Ent_count As Integer

        ' The statement has twenty-two placeholders, matched by the twenty-two Parameters.Add
        ' calls below in the same order. Adding a column means changing the column list, the
        ' placeholder count and the parameter order together.
        Dim sqlstr As String = "INSERT into FS_TBL (" & _
                       "FS_folder, FS_spec, FS_append, FS_appendtext, " & _
                       "FS_appenddate, FS_name23mod, FS_xtrastr1, FS_xtrastr2, FS_xtrastr3, FS_reformat, " & _
                       "FS_inrec, FS_incr, FS_inlf, FS_in1, FS_in2, FS_in3, " & _
                       "FS_outrec, FS_outcr, FS_outlf, FS_out1, FS_out2, FS_out3" & _
                       ") " & _
                       "VALUES (" & _
                       "?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?" & _
                       ") "

        SyncLock DB_defines.AccessMutex
            Try
                DbConn.Open()
                Dbcommand = New OleDbCommand(sqlstr, DbConn)
                Dbcommand.Connection = DbConn

                Dbcommand.Parameters.Add("@FS_folder", OleDbType.VarChar, 255).Value = ent.FS_folder
                Dbcommand.Parameters.Add("@FS_spec", OleDbType.VarChar, 64).Value = ent.FS_spec
                Dbcommand.Parameters.Add("@FS_append", OleDbType.SmallInt).Value = ent.FS_append
                Dbcommand.Parameters.Add("@FS_appendtext", OleDbType.VarChar, 32).Value = ent.FS_appendtext
                Dbcommand.Parameters.Add("@FS_appenddate", OleDbType.SmallInt).Value = ent.FS_appenddate
                Dbcommand.Parameters.Add("@FS_name23mod", OleDbType.VarChar, 8).Value = ent.FS_name23mod
                Dbcommand.Parameters.Add("@FS_xtrastr1", OleDbType.VarChar, 50).Value = ent.FS_xtrastr1
                Dbcommand.Parameters.Add("@FS_xtrastr2", OleDbType.VarChar, 50).Value = ent.FS_xtrastr2
                Dbcommand.Parameters.Add("@FS_xtrastr3", OleDbType.VarChar, 50).Value = ent.FS_xtrastr3
                Dbcommand.Parameters.Add("@FS_reformat", OleDbType.SmallInt).Value = ent.FS_reformat
                Dbcommand.Parameters.Add("@FS_inrec", OleDbType.SmallInt).Value = ent.FS_inrec
                Dbcommand.Parameters.Add("@FS_incr", OleDbType.SmallInt).Value = ent.FS_incr
                Dbcommand.Parameters.Add("@FS_inlf", OleDbType.SmallInt).Value = ent.FS_inlf
                Dbcommand.Parameters.Add("@FS_in1", OleDbType.SmallInt).Value = ent.FS_in1
                Dbcommand.Parameters.Add("@FS_in2", OleDbType.SmallInt).Value = ent.FS_in2
                Dbcommand.Parameters.Add("@FS_in3", OleDbType.SmallInt).Value = ent.FS_in3
                Dbcommand.Parameters.Add("@FS_outrec", OleDbType.SmallInt).Value = ent.FS_outrec
                Dbcommand.Parameters.Add("@FS_outcr", OleDbType.SmallInt).Value = ent.FS_outcr
                Dbcommand.Parameters.Add("@FS_outlf", OleDbType.SmallInt).Value = ent.FS_outlf
                Dbcommand.Parameters.Add("@FS_out1", OleDbType.SmallInt).Value = ent.FS_out1
                Dbcommand.Parameters.Add("@FS_out2", OleDbType.SmallInt).Value = ent.FS_out2
                Dbcommand.Parameters.Add("@FS_out3", OleDbType.SmallInt).Value = ent.FS_out3

                Ent_count = Dbcommand.ExecuteNonQuery()
            Catch e As OleDbException
                exceptionmessage = "FileSpecAdd: " & e.Message & " CMD=" & sqlstr
                Ent_count = -1
            End Try
            If DbConn.State <> ConnectionState.Closed Then DbConn.Close()
            FileSpecAdd = Ent_count
        End SyncLock
 
    End Function

    ''' <summary>
    ''' Updates the FS_TBL rows matching the folder and spec pair. As in InFolderMod, the key values
    ''' written are the same ones matched, so this method never changes the pair itself.
    ''' </summary>
    Public Function FileSpecMod(ByVal ent As DB_defines.FileSpecDef) As Integer

        ' There are twenty-four placeholders: twenty-two SET values, then FS_folder and FS_spec
        ' for the WHERE clause.
        Dim sqlstr As String = "Update FS_TBL Set FS_folder = ?, FS_spec = ?, FS_append = ?, FS_appendtext = ?, " & _
               "FS_appenddate = ?, FS_name23mod = ?, FS_xtrastr1 = ?, FS_xtrastr2 = ?, FS_xtrastr3 = ?, FS_reformat = ?, " & _
               "FS_inrec = ?, FS_incr = ?, FS_inlf = ?, FS_in1 = ?, FS_in2 = ?, FS_in3 = ?, " & _
               "FS_outrec = ?, FS_outcr = ?, FS_outlf = ?, FS_out1 = ?, FS_out2 = ?, FS_out3 = ? " & _
               "WHERE (FS_folder = ? AND FS_spec = ?) "

        Dim Dbcommand As OleDbCommand
        Dim Ent_count As Integer

        SyncLock DB_defines.AccessMutex
            Try
                DbConn.Open()
                Dbcommand = New OleDbCommand(sqlstr, DbConn)

                Dbcommand.Parameters.Add("@FS_folder", OleDbType.VarChar, 255).Value = ent.FS_folder
                Dbcommand.Parameters.Add("@FS_spec", OleDbType.VarChar, 64).Value = ent.FS_spec
                Dbcommand.Parameters.Add("@FS_append", OleDbType.SmallInt).Value = ent.FS_append
                Dbcommand.Parameters.Add("@FS_appendtext", OleDbType.VarChar, 32).Value = ent.FS_appendtext
                Dbcommand.Parameters.Add("@FS_appenddate", OleDbType.SmallInt).Value = ent.FS_appenddate
                Dbcommand.Parameters.Add("@FS_name23mod", OleDbType.VarChar, 8).Value = ent.FS_name23mod
                Dbcommand.Parameters.Add("@FS_xtrastr1", OleDbType.VarChar, 50).Value = ent.FS_xtrastr1
                Dbcommand.Parameters.Add("@FS_xtrastr2", OleDbType.VarChar, 50).Value = ent.FS_xtrastr2
                Dbcommand.Parameters.Add("@FS_xtrastr3", OleDbType.VarChar, 50).Value = ent.FS_xtrastr3
                Dbcommand.Parameters.Add("@FS_reformat", OleDbType.SmallInt).Value = ent.FS_reformat
                Dbcommand.Parameters.Add("@FS_inrec", OleDbType.SmallInt).Value = ent.FS_inrec
                Dbcommand.Parameters.Add("@FS_incr", OleDbType.SmallInt).Value = ent.FS_incr
                Dbcommand.Parameters.Add("@FS_inlf", OleDbType.SmallInt).Value = ent.FS_inlf
                Dbcommand.Parameters.Add("@FS_in1", OleDbType.SmallInt).Value = ent.FS_in1
                Dbcommand.Parameters.Add("@FS_in2", OleDbType.SmallInt).Value = ent.FS_in2
                Dbcommand.Parameters.Add("@FS_in3", OleDbType.SmallInt).Value = ent.FS_in3
                Dbcommand.Parameters.Add("@FS_outrec", OleDbType.SmallInt).Value = ent.FS_outrec
                Dbcommand.Parameters.Add("@FS_outcr", OleDbType.SmallInt).Value = ent.FS_outcr
                Dbcommand.Parameters.Add("@FS_outlf", OleDbType.SmallInt).Value = ent.FS_outlf
                Dbcommand.Parameters.Add("@FS_out1", OleDbType.SmallInt).Value = ent.FS_out1
                Dbcommand.Parameters.Add("@FS_out2", OleDbType.SmallInt).Value = ent.FS_out2
                Dbcommand.Parameters.Add("@FS_out3", OleDbType.SmallInt).Value = ent.FS_out3

                ' Parameters 23 and 24 fill the WHERE pair, folder first and then spec, matching
                ' the clause order.
                Dbcommand.Parameters.Add("@FS_folder", OleDbType.VarChar, 255).Value = ent.FS_folder
                Dbcommand.Parameters.Add("@FS_spec", OleDbType.VarChar, 64).Value = ent.FS_spec

                Dbcommand.Connection = DbConn

                ' Returns 0 when no row has this folder and spec pair, so a caller can tell a
                ' missing row apart from a failure (-1).
                Ent_count = Dbcommand.ExecuteNonQuery()
            Catch e As OleDbException
                exceptionmessage = "FileSpecMod: " & e.Message & " CMD=" & sqlstr
                Ent_count = -1
            End Try
            If DbConn.State <> ConnectionState.Closed Then DbConn.Close()
            FileSpecMod = Ent_count
        End SyncLock

    End Function

    ''' <summary>
    ''' Removes only the FS_TBL rows where both folder and spec match. Other specs of the same
    ''' folder remain.
    ''' </summary>
    Public Function FileSpecDeleteByInFolderFileSpec(ByVal folder As String, ByVal fspec As String) As Integer

        Dim sqlstr As String = "DELETE * from FS_TBL " & _
                               "WHERE (FS_folder = ? AND FS_spec = ?)"

        Dim Dbcommand As OleDbCommand
        Dim Ent_count As Integer

        SyncLock DB_defines.AccessMutex
            Try
                DbConn.Open()
                Dbcommand = New OleDbCommand(sqlstr, DbConn)

                Dbcommand.Parameters.Add("@FS_folder", OleDbType.VarChar, 255).Value = folder
                Dbcommand.Parameters.Add("@FS_spec", OleDbType.VarChar, 64).Value = fspec

                Dbcommand.Connection = DbConn
                Ent_count = Dbcommand.ExecuteNonQuery()
            Catch e As OleDbException
                exceptionmessage = "FileSpecDeleteByInFolderFileSpec: " & e.Message & " CMD=" & sqlstr
                Ent_count = -1
            End Try
            If DbConn.State <> ConnectionState.Closed Then DbConn.Close()
            FileSpecDeleteByInFolderFileSpec = Ent_count
        End SyncLock

    End Function

    ''' <summary>
    ''' Removes every FS_TBL row of the folder, whatever its spec. Returns the count removed, 0 when
    ''' the folder had none.
    ''' </summary>
    Public Function FileSpecDeleteAllByInFolder(ByVal folder As String) As Integer

        Dim sqlstr As String = "DELETE * " & _
                               "from FS_TBL WHERE FS_folder = ? "

        Dim Dbcommand As OleDbCommand
        Dim Ent_count As Integer

        SyncLock DB_defines.AccessMutex
            Try
                DbConn.Open()
                Dbcommand = New OleDbCommand(sqlstr, DbConn)

                Dbcommand.Parameters.Add("@FS_folder", OleDbType.VarChar, 255).Value = folder
                Dbcommand.Connection = DbConn
                Ent_count = Dbcommand.ExecuteNonQuery()
            Catch e As OleDbException
                exceptionmessage = "FileSpecDeleteAllByInFolder: " & e.Message & " CMD=" & sqlstr
                Ent_count = -1
            End Try
            If DbConn.State <> ConnectionState.Closed Then DbConn.Close()
            FileSpecDeleteAllByInFolder = Ent_count
        End SyncLock

    End Function

    ''' <summary>
    ''' Looks up by ent.FS_folder and ent.FS_spec, copying all twenty-two columns of the first match
    ''' into ent. Returns the match count, or -1 for no match or any exception, as in InFolderFind.
    ''' </summary>
    Public Function FileSpecFind(ByRef ent As DB_defines.FileSpecDef) As Integer

        Dim sqlstr As String = "SELECT * from FS_TBL WHERE (FS_folder = ? AND FS_spec = ?) "

        Dim Dbcommand As OleDbCommand
        Dim myDs As New DataSet()
        Dim myDataAdapter As New OleDbDataAdapter()
        Dim E_Dt As DataTable
        Dim E_Row As DataRow

        SyncLock DB_defines.AccessMutex
            Try
                Dbcommand = New OleDbCommand(sqlstr, DbConn)
                Dbcommand.CommandTimeout = 30

                Dbcommand.Parameters.Add("@FS_folder", OleDbType.VarChar, 255).Value = ent.FS_folder
                Dbcommand.Parameters.Add("@FS_spec", OleDbType.VarChar, 64).Value = ent.FS_spec

                myDataAdapter.SelectCommand = Dbcommand
                myDataAdapter.Fill(myDs, "FS_TBL")
                E_Dt = myDs.Tables(0)
                If E_Dt.Rows.Count = 0 Then
                    FileSpecFind = -1
                    Exit Function
                End If
                E_Row = E_Dt.Rows(0)

                ' An error on any column here lands in the catch, leaving ent partly overwritten
                ' with the fields already copied.
                ent.FS_folder = E_Row("FS_folder")
                ent.FS_spec = E_Row("FS_spec")
                ent.FS_append = E_Row("FS_append")
                ent.FS_appendtext = E_Row("FS_appendtext")
                ent.FS_appenddate = E_Row("FS_appenddate")
                ent.FS_name23mod = E_Row("FS_name23mod")
                ent.FS_xtrastr1 = E_Row("FS_xtrastr1")
                ent.FS_xtrastr2 = E_Row("FS_xtrastr2")
                ent.FS_xtrastr3 = E_Row("FS_xtrastr3")
                ent.FS_reformat = E_Row("FS_reformat")
                ent.FS_inrec = E_Row("FS_inrec")
                ent.FS_incr = E_Row("FS_incr")
                ent.FS_inlf = E_Row("FS_inlf")
                ent.FS_in1 = E_Row("FS_in1")
                ent.FS_in2 = E_Row("FS_in2")
                ent.FS_in3 = E_Row("FS_in3")
                ent.FS_outrec = E_Row("FS_outrec")
                ent.FS_outcr = E_Row("FS_outcr")
                ent.FS_outlf = E_Row("FS_outlf")
                ent.FS_out1 = E_Row("FS_out1")
                ent.FS_out2 = E_Row("FS_out2")
                ent.FS_out3 = E_Row("FS_out3")

                FileSpecFind = E_Dt.Rows.Count
            Catch e As Exception

                exceptionmessage = "FileSpecFind: " & e.Message & " CMD=" & sqlstr
                FileSpecFind = -1

            End Try
        End SyncLock

    End Function

    ''' <summary>
    ''' Returns all FS_TBL rows of a folder as a DataTable. Nothing is returned only for a caught
    ''' OleDbException, so a folder with no specs gives a table with zero rows.
    ''' </summary>
    Public Function FileSpecFindAllByInFolder(ByVal folder As String) As DataTable

        Dim sqlstr As String = "SELECT * from FS_TBL WHERE FS_folder = ? "

        Dim Dbcommand As OleDbCommand
        Dim myDs As New DataSet()
        Dim myDataAdapter As New OleDbDataAdapter()
        Dim E_Dt As DataTable

        SyncLock DB_defines.AccessMutex
            Try
                Dbcommand = New OleDbCommand(sqlstr, DbConn)
                Dbcommand.Parameters.Add("@FS_folder", OleDbType.VarChar, 255).Value = folder
                Dbcommand.CommandTimeout = 30
                myDataAdapter.SelectCommand = Dbcommand
                myDataAdapter.Fill(myDs, "FS_TBL")
                E_Dt = myDs.Tables(0)
                ' The caller gets the table out of the local DataSet and can read it after the
                ' lock is released, because Fill has already loaded the data into memory.
                FileSpecFindAllByInFolder = E_Dt
            Catch e As OleDbException
                exceptionmessage = "FileSpecFindAllByInFolder: " & e.Message & " CMD=" & sqlstr
                FileSpecFindAllByInFolder = Nothing
            End Try
        End SyncLock

    End Function


    ''' <summary>
    ''' Inserts one OF_TBL row, storing an output folder tied to a folder and an owner. Returns 1 on
    ''' success or -1 on a caught OleDbException.
    ''' </summary>
    Public Function OutFolderAdd(ByVal ent As DB_defines.OutFolderDef) As Integer

        Dim Dbcommand As OleDbCommand
        Dim Ent_count As Integer
        ' Five placeholders, bound in the order of the five Parameters.Add calls below.
        Dim sqlstr As String = "INSERT into OF_TBL (" & _
                           "OF_folder, OF_owner, OF_outfolder, OF_xtrastr1, OF_xtrastr2) " & _
                           "VALUES (" & _
                           "?,?,?,?,?" & _
                           ") "
        SyncLock DB_defines.AccessMutex
            Try
                DbConn.Open()
                Dbcommand = New OleDbCommand(sqlstr, DbConn)
                Dbcommand.Connection = DbConn

                Dbcommand.Parameters.Add("@OF_folder", OleDbType.VarChar, 255).Value = ent.OF_folder
                Dbcommand.Parameters.Add("@OF_owner", OleDbType.VarChar, 255).Value = ent.OF_owner
                Dbcommand.Parameters.Add("@OF_outfolder", OleDbType.VarChar, 255).Value = ent.OF_outfolder
                Dbcommand.Parameters.Add("@OF_xtrastr1", OleDbType.VarChar, 50).Value = ent.OF_xtrastr1
                Dbcommand.Parameters.Add("@OF_xtrastr2", OleDbType.VarChar, 50).Value = ent.OF_xtrastr2

                Ent_count = Dbcommand.ExecuteNonQuery()
            Catch e As OleDbException
                exceptionmessage = "OutFolderAdd: " & e.Message & " CMD=" & sqlstr
                Ent_count = -1
            End Try
            If DbConn.State <> ConnectionState.Closed Then DbConn.Close()
            OutFolderAdd = Ent_count
        End SyncLock

    End Function

    ''' <summary>
    ''' Removes every OF_TBL row for the folder across all owners and output folders. Returns the
    ''' count, 0 when none exist.
    ''' </summary>
    Public Function OutFolderDeleteAllByFolder(ByVal folder As String) As Integer

        Dim sqlstr As String = "DELETE * " & _
                               "from OF_TBL WHERE OF_folder = ? "

        Dim Dbcommand As OleDbCommand
        Dim Ent_count As Integer

        SyncLock DB_defines.AccessMutex
            Try
                DbConn.Open()
                Dbcommand = New OleDbCommand(sqlstr, DbConn)

                Dbcommand.Parameters.Add("@OF_folder", OleDbType.VarChar, 255).Value = folder
                Dbcommand.Connection = DbConn
                Ent_count = Dbcommand.ExecuteNonQuery()
            Catch e As OleDbException
                exceptionmessage = "OutFolderDeleteByFolderOwner: " & e.Message & " CMD=" & sqlstr
                Ent_count = -1
            End Try
            If DbConn.State <> ConnectionState.Closed Then DbConn.Close()
            OutFolderDeleteAllByFolder = Ent_count
        End SyncLock

    End Function

    ''' <summary>
    ''' Removes only the rows where folder, owner and output folder all match. Parameter order must
    ''' stay folder, owner, outfolder to line up with the WHERE clause.
    ''' </summary>
    Public Function OutFolderDeleteByFolderOwnerOutfolder(ByVal folder As String, ByVal owner As String, ByVal outfolder As String) As Integer

        Dim sqlstr As String = "DELETE * " & _
                               "from OF_TBL WHERE (OF_folder = ? AND OF_owner = ? AND OF_outfolder = ?) "

        Dim Dbcommand As OleDbCommand
        Dim Ent_count As Integer

        SyncLock DB_defines.AccessMutex
            Try
                DbConn.Open()
                Dbcommand = New OleDbCommand(sqlstr, DbConn)

                Dbcommand.Parameters.Add("@OF_folder", OleDbType.VarChar, 255).Value = folder
                Dbcommand.Parameters.Add("@OF_owner", OleDbType.VarChar, 255).Value = owner
                Dbcommand.Parameters.Add("@OF_outfolder", OleDbType.VarChar, 255).Value = outfolder
                Dbcommand.Connection = DbConn
                Ent_count = Dbcommand.ExecuteNonQuery()
            Catch e As OleDbException
                exceptionmessage = "OutFolderDeleteByFolderOwnerOutfolder: " & e.Message & " CMD=" & sqlstr
                Ent_count = -1
            End Try
            If DbConn.State <> ConnectionState.Closed Then DbConn.Close()
            OutFolderDeleteByFolderOwnerOutfolder = Ent_count
        End SyncLock

    End Function

    ''' <summary>
    ''' Removes the rows matching both folder and owner, whatever their output folder. This sits
    ''' between the all-owners delete and the exact three-column delete.
    ''' </summary>
    Public Function OutFolderDeleteByFolderOwner(ByVal folder As String, ByVal owner As String) As Integer

        Dim sqlstr As String = "DELETE * " & _
                               "from OF_TBL WHERE (OF_folder = ? AND OF_owner = ?) "

        Dim Dbcommand As OleDbCommand
        Dim Ent_count As Integer

        SyncLock DB_defines.AccessMutex
            Try
                DbConn.Open()
                Dbcommand = New OleDbCommand(sqlstr, DbConn)

                Dbcommand.Parameters.Add("@OF_folder", OleDbType.VarChar, 255).Value = folder
                Dbcommand.Parameters.Add("@OF_owner", OleDbType.VarChar, 255).Value = owner
                Dbcommand.Connection = DbConn
                Ent_count = Dbcommand.ExecuteNonQuery()
            Catch e As OleDbException
                exceptionmessage = "OutFolderDeleteByFolderOwner: " & e.Message & " CMD=" & sqlstr
                Ent_count = -1
            End Try
            If DbConn.State <> ConnectionState.Closed Then DbConn.Close()
            OutFolderDeleteByFolderOwner = Ent_count
        End SyncLock

    End Function

    ''' <summary>
    ''' Returns the OF_TBL rows for one folder and owner pair as a DataTable. It is empty when none
    ''' match and Nothing only on a caught OleDbException.
    ''' </summary>
    Public Function OutFolderFindAllByFolderOwner(ByVal folder As String, ByVal owner As String) As DataTable

        Dim sqlstr As String = "SELECT * from OF_TBL WHERE (OF_folder = ? AND OF_owner = ?) "

        Dim Dbcommand As OleDbCommand
        Dim myDs As New DataSet()
        Dim myDataAdapter As New OleDbDataAdapter()
        Dim E_Dt As DataTable

        SyncLock DB_defines.AccessMutex
            Try
                Dbcommand = New OleDbCommand(sqlstr, DbConn)
                Dbcommand.Parameters.Add("@OF_folder", OleDbType.VarChar, 255).Value = folder
                Dbcommand.Parameters.Add("@OF_owner", OleDbType.VarChar, 255).Value = owner
                Dbcommand.CommandTimeout = 30
                myDataAdapter.SelectCommand = Dbcommand
                myDataAdapter.Fill(myDs, "OF_TBL")
                E_Dt = myDs.Tables(0)
                OutFolderFindAllByFolderOwner = E_Dt
            Catch e As OleDbException
                exceptionmessage = "OutFolderFindAllByFolderOwner: " & e.Message & " CMD=" & sqlstr
                OutFolderFindAllByFolderOwner = Nothing
            End Try
        End SyncLock

    End Function
    ''' <summary>
    ''' Looks up one OF_TBL row by folder, owner and output folder, and copies the first match into
    ''' ent (ByRef). Returns the match count, or -1 for no match or any exception.
    ''' </summary>
    Public Function OutFolderFindByFolderOwnerOutFolder(ByRef ent As DB_defines.OutFolderDef) As Integer
        Dim sqlstr As String = "SELECT * from OF_TBL WHERE (OF_folder = ? AND OF_owner = ? AND OF_outfolder = ?) "

        Dim Dbcommand As OleDbCommand
        Dim myDs As New DataSet()
        Dim myDataAdapter As New OleDbDataAdapter()
        Dim E_Dt As DataTable
        Dim E_Row As DataRow

        SyncLock DB_defines.AccessMutex
            Try
                Dbcommand = New OleDbCommand(sqlstr, DbConn)
                Dbcommand.CommandTimeout = 30

                Dbcommand.Parameters.Add("@OF_folder", OleDbType.VarChar, 255).Value = ent.OF_folder
                Dbcommand.Parameters.Add("@OF_owner", OleDbType.VarChar, 255).Value = ent.OF_owner
                Dbcommand.Parameters.Add("@OF_outfolder", OleDbType.VarChar, 255).Value = ent.OF_outfolder

                myDataAdapter.SelectCommand = Dbcommand
                myDataAdapter.Fill(myDs, "OF_TBL")
                E_Dt = myDs.Tables(0)

                If E_Dt.Rows.Count = 0 Then
                    OutFolderFindByFolderOwnerOutFolder = -1
                    Exit Function
                End If
                E_Row = E_Dt.Rows(0)

                ' The three key fields are rewritten with the values they were matched on, and
                ' only the two extra strings bring new data.
                ent.OF_folder = E_Row("OF_folder")
                ent.OF_owner = E_Row("OF_owner")
                ent.OF_outfolder = E_Row("OF_outfolder")
                ent.OF_xtrastr1 = E_Row("OF_xtrastr1")
                ent.OF_xtrastr2 = E_Row("OF_xtrastr2")

                OutFolderFindByFolderOwnerOutFolder = E_Dt.Rows.Count
            Catch e As Exception

                exceptionmessage = "OutFolderFindByFolderOwnerOutfolder: " & e.Message & " CMD=" & sqlstr
                OutFolderFindByFolderOwnerOutFolder = -1

            End Try
        End SyncLock

    End Function

    ''' <summary>
    ''' Reads every row of a table named by the caller. A table name cannot be passed as a
    ''' parameter, so it is joined into the SQL text, and the name is checked before any query runs.
    ''' </summary>
    Public Function GetAllTableEntries(ByVal dbTbl As String) As DataTable
        ' The string is built before the check so the rejection message can show it. With dbTbl
        ' Nothing, VB string joining treats Nothing as empty and gives "SELECT * from ".
        Dim sqlstr As String = "SELECT * from " & dbTbl
        Dim Dbcommand As OleDbCommand
        Dim myDs As New DataSet()
        Dim myDataAdapter As New OleDbDataAdapter()
        Dim E_Dt As DataTable

        ' Only one or more letters, digits or underscores pass. "FS_TBL" passes, while "FS TBL"
        ' fails on the space and an empty string fails for lack of any character. The check runs
        ' before the lock because it uses no connection.
        If dbTbl Is Nothing OrElse Not System.Text.RegularExpressions.Regex.IsMatch(dbTbl, "^\w+$") Then
            exceptionmessage = "GetAllTableEntries: invalid table name CMD=" & sqlstr
            GetAllTableEntries = Nothing
            Exit Function
        End If

        SyncLock DB_defines.AccessMutex
            Try
                Dbcommand = New OleDbCommand(sqlstr, DbConn)
                Dbcommand.CommandTimeout = 30

                myDataAdapter.SelectCommand = Dbcommand
                ' Fill names the resulting DataTable after dbTbl, and Tables(0) below is that
                ' table, because the DataSet is new and holds nothing else.
                myDataAdapter.Fill(myDs, dbTbl)
                E_Dt = myDs.Tables(0)
                GetAllTableEntries = E_Dt
            Catch e As OleDbException

                exceptionmessage = "GetAllTableEntries: " & e.Message & " CMD=" & sqlstr
                GetAllTableEntries = Nothing

            End Try
        End SyncLock
    End Function

End Class
