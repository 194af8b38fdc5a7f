' Stand-in for Jet with ADO, ADOX and OLE DB, which exist only on Windows: the members that Form1
' calls, storing through SQLite with Mono's own provider Mono.Data.Sqlite.

Namespace Global.ADOX

    Public Enum DataTypeEnum
        adInteger = 3
        adWChar = 130
    End Enum

    Public Enum ColumnAttributesEnum
        adColNullable = 2
    End Enum

    Public Enum KeyTypeEnum
        adKeyPrimary = 1
    End Enum

    Public Class Catalog
        Private connectString As String

        ' Makes the database file; it fails where the file exists or its folder doesn't.
        Public Sub Create(ByVal connectString As String)
            Dim file As String = ADODB.Jet.DataSource(connectString)
            If IO.File.Exists(file) Then Throw New IO.IOException(file & " already exists")
            SqliteConnection.CreateFile(file)
            Me.connectString = connectString
        End Sub

        ' The catalog's tables: Append makes one in the database.
        Public ReadOnly Property Tables As Catalog
            Get
                Return Me
            End Get
        End Property

        Public Sub Append(ByVal tbl As Table)
            Dim sql As New List(Of String)
            ' An INTEGER key is SQLite's row id, so a SELECT gives the rows in key order, as Jet does.
            For Each col As Column In tbl.Columns.List
                sql.Add("[" & col.Name & "] " & If(col.Type = DataTypeEnum.adInteger, "INTEGER", "NVARCHAR(" & col.DefinedSize & ")"))
            Next
            If tbl.Keys.Count > 0 Then sql.Add("PRIMARY KEY ([" & String.Join("], [", tbl.Keys) & "])")
            Using cnn As SqliteConnection = ADODB.Jet.Connect(connectString)
                cnn.Open()
                Using cmd As New SqliteCommand("CREATE TABLE [" & tbl.Name & "] (" & String.Join(", ", sql) & ")", cnn)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End Sub
    End Class

    Public Class CatalogClass
        Inherits Catalog
    End Class

    Public Class Table
        Public Name As String
        Public ReadOnly Columns As New Columns
        Public ReadOnly Keys As New Keys
    End Class

    Public Class TableClass
        Inherits Table
    End Class

    Public Class Column
        Public Name As String
        Public Type As DataTypeEnum
        Public DefinedSize As Integer
        Public Attributes As ColumnAttributesEnum
    End Class

    Public Class Columns
        Friend ReadOnly List As New List(Of Column)

        Public Sub Append(ByVal name As String, ByVal type As DataTypeEnum, ByVal definedSize As Integer)
            List.Add(New Column With {.Name = name, .Type = type, .DefinedSize = definedSize})
        End Sub

        Default Public ReadOnly Property Item(ByVal name As String) As Column
            Get
                Return List.Find(Function(c) c.Name = name)
            End Get
        End Property
    End Class

    ' The primary key's columns.
    Public Class Keys
        Inherits List(Of String)

        ''' <summary>
        ''' The name and type are ignored, so each appended key only adds its column to the one
        ''' primary key. ADOX would keep each key under its own name and type.
        ''' </summary>
        Public Overloads Sub Append(ByVal name As String, ByVal type As KeyTypeEnum, ByVal column As String)
            Add(column)
        End Sub
    End Class

End Namespace

Namespace Global.ADODB

    Public Enum CursorTypeEnum
        adOpenKeyset = 1
    End Enum

    Public Enum LockTypeEnum
        adLockOptimistic = 3
    End Enum

    Public Enum AffectEnum
        adAffectCurrent = 1
    End Enum

    Public Enum ObjectStateEnum
        adStateClosed = 0
        adStateOpen = 1
    End Enum

    Friend Module Jet
        ' The file named by a Jet connection string; backslashes are folder separators, as Jet takes them.
        Function DataSource(ByVal connectString As String) As String
            Dim jetString As New Data.Common.DbConnectionStringBuilder With {.ConnectionString = connectString}
            Return CStr(jetString("Data Source")).Replace("\", "/")
        End Function

        ' A connection, not yet open, to the SQLite file named by a Jet connection string; it fails to
        ' open where that file is missing.
        Function Connect(ByVal connectString As String) As SqliteConnection
            Dim sqliteString As New Data.Common.DbConnectionStringBuilder
            sqliteString("Data Source") = DataSource(connectString)
            sqliteString("FailIfMissing") = True
            Return New SqliteConnection(sqliteString.ConnectionString)
        End Function
    End Module

    Public Class Connection
        Friend Db As SqliteConnection

        Public Sub Open(ByVal connectionString As String)
            Db = Connect(connectionString)
            Db.Open()
        End Sub

        Public ReadOnly Property State As ObjectStateEnum
            Get
                Return If(Db IsNot Nothing AndAlso Db.State = ConnectionState.Open, ObjectStateEnum.adStateOpen, ObjectStateEnum.adStateClosed)
            End Get
        End Property

        Public Sub Close()
            Db.Dispose()
        End Sub
    End Class

    ' Rows of a query, edited in memory and written back by Update.
    Public Class Recordset
        Private adapter As SqliteDataAdapter
        Private builder As SqliteCommandBuilder
        Private ReadOnly table As New DataTable
        Private added As DataRow

        ''' <summary>
        ''' cursorType and lockType are ignored in this stub. In ADO they choose the cursor and the
        ''' locking.
        ''' </summary>
        Public Sub Open(ByVal source As String, ByVal activeConnection As Connection, ByVal cursorType As CursorTypeEnum, ByVal lockType As LockTypeEnum)
            adapter = New SqliteDataAdapter(source, activeConnection.Db) With {.MissingSchemaAction = MissingSchemaAction.AddWithKey}
            builder = New SqliteCommandBuilder(adapter)
            adapter.Fill(table)
        End Sub

        ''' <summary>
        ''' True only when the query returned no rows. No cursor moves here, so it never turns true
        ''' after reading, as ADO's EOF does once the cursor passes the last record.
        ''' </summary>
        Public ReadOnly Property EOF As Boolean
            Get
                Return table.Rows.Count = 0
            End Get
        End Property

        ' A new row stays apart from the table until Update, as its key can't be empty there.
        Public ReadOnly Property Fields(ByVal name As String) As Field
            Get
                Return New Field With {.Row = If(added, table.Rows(0)), .Name = name}
            End Get
        End Property

        Public Sub AddNew()
            added = table.NewRow()
        End Sub

        ''' <summary>
        ''' The argument is ignored, and the first row is always the one marked deleted. ADO deletes
        ''' the record at the cursor.
        ''' </summary>
        Public Sub Delete(ByVal affectRecords As AffectEnum)
            table.Rows(0).Delete()
        End Sub

        Public Sub Update()
            If added IsNot Nothing Then table.Rows.Add(added)
            added = Nothing
            adapter.Update(table)
        End Sub

        Public ReadOnly Property State As ObjectStateEnum
            Get
                Return If(adapter IsNot Nothing, ObjectStateEnum.adStateOpen, ObjectStateEnum.adStateClosed)
            End Get
        End Property

        ' Its commands go with it, as a statement left open keeps the file open.
        Public Sub Close()
            builder.Dispose()
            adapter.SelectCommand.Dispose()
            adapter.Dispose()
            adapter = Nothing
        End Sub
    End Class

    Public Class Field
        Friend Row As DataRow
        Friend Name As String

        ' A text longer than its column fails here, in a new row too, as in ADO.
        Public Property Value As Object
            Get
                Return Row(Name)
            End Get
            Set(ByVal value As Object)
                Dim size As Integer = Row.Table.Columns(Name).MaxLength
                If size >= 0 AndAlso CStr(value).Length > size Then Throw New ArgumentException(Name & " holds at most " & size & " characters")
                Row(Name) = value
            End Set
        End Property
    End Class

End Namespace

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable
        Public ConnectionString As String
        Friend Db As SqliteConnection

        Public Sub Open()
            Db = ADODB.Jet.Connect(ConnectionString)
            Db.Open()
        End Sub

        Public Sub Close()
            Db.Dispose()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If Db IsNot Nothing Then Db.Dispose()
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable
        Public Connection As OleDbConnection
        Public CommandText As String

        Public Function ExecuteReader() As OleDbDataReader
            Dim command As New SqliteCommand(CommandText, Connection.Db)
            Return New OleDbDataReader With {.Command = command, .Reader = command.ExecuteReader()}
        End Function

        ''' <summary>
        ''' Does nothing, unlike OleDbCommand's Dispose, which releases the command. The
        ''' SqliteCommand made by ExecuteReader is disposed by the reader's Close instead.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class OleDbDataReader
        Friend Command As SqliteCommand
        Friend Reader As SqliteDataReader

        Public Function Read() As Boolean
            Return Reader.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return Reader(ordinal)
            End Get
        End Property

        Public ReadOnly Property FieldCount As Integer
            Get
                Return Reader.FieldCount
            End Get
        End Property

        Public Sub Close()
            Reader.Close()
            Command.Dispose()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable
        Public SelectCommand As OleDbCommand

        ' Opens and closes its own connection.
        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            ' Only SelectCommand's connection string is used. OleDbDataAdapter would fill through
            ' that command's connection object.
            Using cnn As SqliteConnection = ADODB.Jet.Connect(SelectCommand.Connection.ConnectionString), command As New SqliteCommand(SelectCommand.CommandText, cnn)
                Return New SqliteDataAdapter(command).Fill(dataSet, srcTable)
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
