' Stand-in for the Jet 4.0 OLE DB provider, which Mono lacks ("OleDb is not implemented") and no
' registry serves for Linux. It holds only the System.Data.OleDb members that FCF_accessDB calls
' and hands the work to SQLite through Mono.Data.Sqlite: FileCopyFormatDB.mdb is an SQLite file.
' It is compiled into the program, so Visual Basic binds these types before System.Data's own.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Enum OleDbType
        SmallInt = 2
        VarChar = 200
    End Enum

    ''' <summary>
    ''' Raised for every provider failure, as FCF_accessDB catches this type.
    ''' </summary>
    Public Class OleDbException
        Inherits Exception

        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub
    End Class

    Public Class OleDbConnection
        Private connectionText As String = ""
        Private dataSource As String = ""
        Friend Engine As SqliteConnection

        ''' <summary>
        ''' Only the Data Source part is used; its "\" separators become "/".
        ''' </summary>
        Public Property ConnectionString() As String
            Get
                Return connectionText
            End Get
            Set(ByVal value As String)
                connectionText = value
                dataSource = ""
                For Each part As String In value.Split(";"c)
                    Dim pair() As String = part.Split(New Char() {"="c}, 2)
                    If pair.Length = 2 AndAlso StrComp(Trim(pair(0)), "Data Source", CompareMethod.Text) = 0 Then
                        dataSource = Trim(pair(1)).Replace("\", "/")
                    End If
                Next
            End Set
        End Property

        Public ReadOnly Property State() As ConnectionState
            Get
                If Engine Is Nothing Then Return ConnectionState.Closed
                Return Engine.State
            End Get
        End Property

        ''' <summary>
        ''' As Jet does, refuses a Data Source file that does not exist rather than making one.
        ''' </summary>
        Public Sub Open()
            If Not IO.File.Exists(dataSource) Then
                Throw New OleDbException("Could not find file '" & dataSource & "'.", Nothing)
            End If
            Try
                Engine = New SqliteConnection("Data Source=" & dataSource)
                Engine.Open()
            Catch e As Exception
                Engine = Nothing
                Throw New OleDbException(e.Message, e)
            End Try
        End Sub

        Public Sub Close()
            If Engine IsNot Nothing Then
                Engine.Close()
                Engine = Nothing
            End If
        End Sub
    End Class

    Public Class OleDbParameter
        Public Value As Object
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly Items As New List(Of OleDbParameter)

        ''' <summary>
        ''' Name, type and size are not kept: OLE DB binds the "?" marks by position.
        ''' </summary>
        Public Function Add(ByVal name As String, ByVal type As OleDbType, Optional ByVal size As Integer = 0) As OleDbParameter
            Dim p As New OleDbParameter
            Items.Add(p)
            Return p
        End Function
    End Class

    Public Class OleDbCommand
        Public Connection As OleDbConnection
        Public CommandText As String
        Public CommandTimeout As Integer = 30
        Public ReadOnly Parameters As New OleDbParameterCollection

        Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
            CommandText = sql
            Me.Connection = connection
        End Sub

        ''' <summary>
        ''' The SQLite command for this text, with the parameters in order. Jet's "DELETE * from"
        ''' becomes SQLite's "DELETE from".
        ''' </summary>
        Friend Function ToEngine() As SqliteCommand
            Dim sql As String = Text.RegularExpressions.Regex.Replace(CommandText, "^\s*DELETE\s+\*\s+", "DELETE ", Text.RegularExpressions.RegexOptions.IgnoreCase)
            Dim cmd As New SqliteCommand(sql, Connection.Engine)
            cmd.CommandTimeout = CommandTimeout
            For Each p As OleDbParameter In Parameters.Items
                cmd.Parameters.AddWithValue(Nothing, p.Value)
            Next
            Return cmd
        End Function

        Public Function ExecuteNonQuery() As Integer
            Try
                Using cmd As SqliteCommand = ToEngine()
                    Return cmd.ExecuteNonQuery()
                End Using
            Catch e As Exception
                Throw New OleDbException(e.Message, e)
            End Try
        End Function
    End Class

    Public Class OleDbDataAdapter
        Public SelectCommand As OleDbCommand

        ''' <summary>
        ''' Opens a closed connection itself and closes it again, as OLE DB's adapter does.
        ''' </summary>
        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Dim conn As OleDbConnection = SelectCommand.Connection
            Dim opened As Boolean = (conn.State = ConnectionState.Closed)
            If opened Then conn.Open()
            Try
                Using cmd As SqliteCommand = SelectCommand.ToEngine(), adapter As New SqliteDataAdapter(cmd)
                    Return adapter.Fill(dataSet, srcTable)
                End Using
            Catch e As Exception
                Throw New OleDbException(e.Message, e)
            Finally
                If opened Then conn.Close()
            End Try
        End Function
    End Class

End Namespace
