' Stand-in for DAO, Microsoft's COM library for Access databases, which can't be had here: only
' the members that the program calls. Each .mdb file is a SQLite database file, reached through
' Mono.Data.Sqlite; a recordset holds the rows of its query and writes its new rows back.

Public Enum RecordsetTypeEnum
    dbOpenDynaset = 2
End Enum

Public Enum UpdateTypeEnum
    dbUpdateRegular = 1
End Enum

Public Class DBEngine
    Private ReadOnly Workspace As New Workspace

    Public ReadOnly Property Workspaces(Index As Integer) As Workspace
        Get
            Return Workspace
        End Get
    End Property

    Public Function OpenDatabase(Name As String) As Database
        Return Workspace.OpenDatabase(Name)
    End Function
End Class

Public Class Workspace
    Public Function CreateDatabase(Name As String, Locale As String) As Database
        SqliteConnection.CreateFile(Name)
        Return OpenDatabase(Name)
    End Function

    ' A file that is not there is an error, as in DAO.
    Public Function OpenDatabase(Name As String) As Database
        Return New Database(Name)
    End Function
End Class

Public Class Database
    Friend ReadOnly Connection As SqliteConnection
    Public ReadOnly TableDefs As New TableDefs(Me)

    Friend Sub New(Name As String)
        Connection = New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = Name, .FailIfMissing = True}.ToString)
        Connection.Open()
    End Sub

    Public Function CreateTableDef(Name As String) As TableDef
        Return New TableDef With {.Name = Name}
    End Function

    Public Function OpenRecordset(Source As String, Type As RecordsetTypeEnum) As Recordset
        Return New Recordset(Me, Source)
    End Function

    Public Sub Close()
        Connection.Close()
    End Sub

    Friend Sub Execute(Sql As String, ParamArray Values() As Object)
        Using Command As New SqliteCommand(Sql, Connection)
            For I = 0 To Values.Length - 1
                Command.Parameters.AddWithValue("@p" & I, Values(I))
            Next
            Command.ExecuteNonQuery()
        End Using
    End Sub
End Class

Public Class TableDefs
    Private ReadOnly Database As Database

    Friend Sub New(Database As Database)
        Me.Database = Database
    End Sub

    ' Creates the table in the file: type 10 is DAO's text, the others hold whole numbers.
    Public Sub Append(Item As TableDef)
        Dim Columns = Item.Fields.Select(Function(F) """" & F.Name & """ " & If(F.Type = 10, "TEXT", "INTEGER"))
        Database.Execute("CREATE TABLE """ & Item.Name & """ (" & String.Join(", ", Columns) & ")")
    End Sub
End Class

Public Class TableDef
    Public Name As String
    Public ReadOnly Fields As New Fields

    Public Function CreateField(Name As String, Type As Integer, Optional Size As Integer = 0) As Field
        Return New Field With {.Name = Name, .Type = Type}
    End Function
End Class

Public Class Fields
    Inherits List(Of Field)

    Public Sub Append(Item As Field)
        Add(Item)
    End Sub
End Class

Public Class Field
    Public Name As String
    Public Type As Integer
    Friend Row As DataRow

    Public Property Value As Object
        Get
            Return Row(Name)
        End Get
        Set(Value As Object)
            Row(Name) = Value
        End Set
    End Property
End Class

Public Class Recordset
    Private ReadOnly Database As Database
    Private ReadOnly TableName As String
    Private ReadOnly Table As New DataTable
    Private Current As DataRow
    Public NoMatch As Boolean

    ' Source is a table name or Jet SQL; a table of another file, named by Jet's IN '<file>', is
    ' read by attaching that file for the query.
    Friend Sub New(Database As Database, Source As String)
        Me.Database = Database
        Dim Sql As String = If(Source.Contains(" "), Source, "Select * From " & Source)
        TableName = Regex.Match(Sql, "\bFrom\s+(\w+)", RegexOptions.IgnoreCase).Groups(1).Value
        Dim Files As New List(Of String)
        Sql = Regex.Replace(Sql, "(\w+)\s+in\s+'([^']*)'", Function(M)
                                                                Files.Add(M.Groups(2).Value)
                                                                Return "Other" & Files.Count & "." & M.Groups(1).Value
                                                            End Function, RegexOptions.IgnoreCase)
        For I = 1 To Files.Count
            Database.Execute("ATTACH DATABASE @p0 AS Other" & I, Files(I - 1))
        Next
        Using Adapter As New SqliteDataAdapter(Sql, Database.Connection)
            Adapter.Fill(Table)
        End Using
        For I = 1 To Files.Count
            Database.Execute("DETACH DATABASE Other" & I)
        Next
    End Sub

    Public ReadOnly Property RecordCount As Integer
        Get
            Return Table.Rows.Count
        End Get
    End Property

    Public ReadOnly Property Fields(Name As String) As Field
        Get
            Return New Field With {.Name = Name, .Row = Current}
        End Get
    End Property

    Default Public Property Item(Name As String) As Object
        Get
            Return Fields(Name).Value
        End Get
        Set(Value As Object)
            Fields(Name).Value = Value
        End Set
    End Property

    Public Sub FindFirst(Criteria As String)
        Find(Criteria, 0)
    End Sub

    Public Sub FindNext(Criteria As String)
        Find(Criteria, Table.Rows.IndexOf(Current) + 1)
    End Sub

    ' Moves to the first row from Start on that meets the Jet criteria, which DataTable.Select reads.
    Private Sub Find(Criteria As String, Start As Integer)
        Dim Found As New HashSet(Of DataRow)(Table.Select(Criteria))
        For I = Start To Table.Rows.Count - 1
            If Found.Contains(Table.Rows(I)) Then
                Current = Table.Rows(I)
                NoMatch = False
                Return
            End If
        Next
        NoMatch = True
    End Sub

    Public Sub AddNew()
        Current = Table.NewRow()
    End Sub

    ' Writes the row begun by AddNew into the table the recordset was opened on.
    Public Sub Update(Optional Type As UpdateTypeEnum = UpdateTypeEnum.dbUpdateRegular, Optional Force As Boolean = False)
        Dim Columns = Table.Columns.Cast(Of DataColumn)()
        Database.Execute("INSERT INTO """ & TableName & """ (" & String.Join(", ", Columns.Select(Function(C) """" & C.ColumnName & """")) & ") VALUES (" & String.Join(", ", Columns.Select(Function(C) "@p" & C.Ordinal)) & ")", Current.ItemArray)
        Table.Rows.Add(Current)
    End Sub
End Class
