' Stand-in for SQL Server Compact (System.Data.SqlServerCe), which runs on Windows only: the
' connection, command, reader and exception the program calls, handing on to SQLite through
' Mono.Data.Sqlite on the file that the connection string's Data Source names.

''' <summary>An open SQLite connection on the Data Source file; the password is ignored.</summary>
Public Class SqlCeConnection
    Implements IDisposable
    Friend Inner As SqliteConnection
    Public Property ConnectionString As String

    Public Sub Open()
        Dim src As String = ""
        For Each part As String In ConnectionString.Split(";"c)
            Dim kv() As String = part.Split("="c)
            If kv(0).Trim.ToLower = "data source" Then src = kv(1).Trim.Replace("\"c, IO.Path.DirectorySeparatorChar)
        Next
        Inner = New SqliteConnection("Data Source=" & src & ";Version=3;FailIfMissing=True")
        Try
            Inner.Open()
        Catch ex As SqliteException
            Throw New SqlCeException(ex.Message)
        End Try
    End Sub

    Public Function CreateCommand() As SqlCeCommand
        Return New SqlCeCommand("", Me)
    End Function

    Public Sub Close()
        If Inner IsNot Nothing Then Inner.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Close()
    End Sub
End Class

''' <summary>One SQL statement on a connection.</summary>
Public Class SqlCeCommand
    Implements IDisposable
    Friend ReadOnly Inner As SqliteCommand

    Public Sub New(sql As String, cn As SqlCeConnection)
        Inner = New SqliteCommand(sql, cn.Inner)
    End Sub

    Public Property CommandText As String
        Get
            Return Inner.CommandText
        End Get
        Set(value As String)
            Inner.CommandText = value
        End Set
    End Property

    Public Property CommandType As CommandType
        Get
            Return Inner.CommandType
        End Get
        Set(value As CommandType)
            Inner.CommandType = value
        End Set
    End Property

    Public ReadOnly Property Parameters As New SqlCeParameterCollection(Me)

    Public Function ExecuteNonQuery() As Integer
        Return Run(Function() Inner.ExecuteNonQuery())
    End Function

    Public Function ExecuteScalar() As Object
        Return Run(Function() Inner.ExecuteScalar())
    End Function

    ''' <summary>Runs the statement and reads all its rows at once, so no SQLite statement stays open behind the reader.</summary>
    Public Function ExecuteReader() As SqlCeDataReader
        Return Run(Function()
                       Dim table As New DataTable
                       Using dr As SqliteDataReader = Inner.ExecuteReader()
                           If dr.FieldCount > 0 Then table.Load(dr)
                       End Using
                       Return New SqlCeDataReader(table)
                   End Function)
    End Function

    ''' <summary>The same; with CloseConnection, closing the reader closes the connection.</summary>
    Public Function ExecuteReader(behavior As CommandBehavior) As SqlCeDataReader
        Dim dr As SqlCeDataReader = ExecuteReader()
        If behavior = CommandBehavior.CloseConnection Then dr.Connection = Inner.Connection
        Return dr
    End Function

    Private Shared Function Run(Of T)(job As Func(Of T)) As T
        Try
            Return job()
        Catch ex As SqliteException
            ' SQL CE's own text for an existing table, which callers test for.
            If ex.Message.Contains("already exists") Then Throw New SqlCeException("指定されたテーブルは既に存在します。")
            Throw New SqlCeException(ex.Message)
        End Try
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Inner.Dispose()
    End Sub
End Class

Public Class SqlCeParameterCollection
    Private ReadOnly Command As SqlCeCommand

    Friend Sub New(cm As SqlCeCommand)
        Command = cm
    End Sub

    Public Sub AddWithValue(name As String, value As Object)
        Command.Inner.Parameters.AddWithValue(name, value)
    End Sub
End Class

''' <summary>
''' The rows of a query, read forward with Read; columns found by name without regard to case.
''' As an IListSource it binds to a BindingSource / DataGridView by column name.
''' </summary>
Public Class SqlCeDataReader
    Implements ComponentModel.IListSource
    Private ReadOnly Table As DataTable
    Private Row As Integer = -1
    Friend Connection As SqliteConnection

    Public Sub Close()
        If Connection IsNot Nothing Then Connection.Close()
    End Sub

    Friend Sub New(rows As DataTable)
        Table = rows
    End Sub

    Public Function Read() As Boolean
        Row += 1
        Return Row < Table.Rows.Count
    End Function

    Default Public ReadOnly Property Item(name As String) As Object
        Get
            Return Table.Rows(Row)(name)
        End Get
    End Property

    Public ReadOnly Property ContainsListCollection As Boolean Implements ComponentModel.IListSource.ContainsListCollection
        Get
            Return False
        End Get
    End Property

    Public Function GetList() As IList Implements ComponentModel.IListSource.GetList
        Return Table.DefaultView
    End Function
End Class

Public Class SqlCeException
    Inherits Exception
    Public Sub New(message As String)
        MyBase.New(message)
    End Sub
End Class
