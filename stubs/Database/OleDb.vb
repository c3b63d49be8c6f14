' Stand-in for: System.Data.OleDb (OleDbConnection, OleDbCommand, OleDbDataReader,
' OleDbDataAdapter, OleDbParameter(Collection), OleDbType) as used against SQL Server through
' SQLOLEDB. Declared in the program's own source, these types win over System.Data.dll's. The SQL
' goes through TSqlBridge.TSql to the PostgreSQL stand-in; ? parameters are positional; readers
' hold their rows, so several can be open on one connection.
Option Strict Off
Imports System.Collections.Generic
Imports System.Data
Imports TSqlBridge

Namespace Global.System.Data.OleDb

    Public Enum OleDbType
        Empty = 0
        SmallInt = 2
        [Integer] = 3
        [Single] = 4
        [Double] = 5
        Currency = 6
        [Date] = 7
        BSTR = 8
        [Boolean] = 11
        [Decimal] = 14
        TinyInt = 16
        BigInt = 20
        Guid = 72
        Binary = 128
        [Char] = 129
        WChar = 130
        Numeric = 131
        DBDate = 133
        DBTime = 134
        DBTimeStamp = 135
        VarChar = 200
        LongVarChar = 201
        VarWChar = 202
        LongVarWChar = 203
        VarBinary = 204
        LongVarBinary = 205
    End Enum

    Public Class OleDbConnection
        Implements IDisposable
        Friend Npgsql As Global.Npgsql.NpgsqlConnection
        Public Property ConnectionString As String = ""

        Public Sub New()
        End Sub
        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Sub Open()
            Npgsql = TSql.OpenConnection(ConnectionString)
        End Sub
        Public Sub Close()
            If Npgsql IsNot Nothing Then Npgsql.Close()
            Npgsql = Nothing
        End Sub
        Public ReadOnly Property State As ConnectionState
            Get
                Return If(Npgsql IsNot Nothing AndAlso Npgsql.State = ConnectionState.Open, ConnectionState.Open, ConnectionState.Closed)
            End Get
        End Property
        Public ReadOnly Property Database As String
            Get
                ' While closed this gives an empty string, whereas the real OleDbConnection
                ' reports the database named in the connection string.
                Return If(Npgsql Is Nothing, "", Npgsql.Database)
            End Get
        End Property
        Public Function CreateCommand() As OleDbCommand
            Return New OleDbCommand("", Me)
        End Function
        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public Class OleDbParameter
        Public Property ParameterName As String
        Public Property OleDbType As OleDbType = OleDbType.VarWChar
        Public Property Size As Integer
        Public Property Value As Object
        Public Property Direction As ParameterDirection = ParameterDirection.Input
        Public Sub New()
        End Sub
        Public Sub New(ByVal name As String, ByVal value As Object)
            ParameterName = name : Me.Value = value
        End Sub
        Public Sub New(ByVal name As String, ByVal type As OleDbType, Optional ByVal size As Integer = 0)
            ParameterName = name : OleDbType = type : Me.Size = size
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Implements IEnumerable
        Private ReadOnly list As New List(Of OleDbParameter)

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Return Add(New OleDbParameter(parameterName, value))
        End Function
        Public Function Add(ByVal parameterName As String, ByVal type As OleDbType, Optional ByVal size As Integer = 0) As OleDbParameter
            Return Add(New OleDbParameter(parameterName, type, size))
        End Function
        Public Function Add(ByVal parameter As OleDbParameter) As OleDbParameter
            list.Add(parameter)
            Return parameter
        End Function
        Public Sub Clear()
            list.Clear()
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal index As Object) As OleDbParameter
            Get
                ' An unknown name gives Nothing here, where the real collection throws
                ' IndexOutOfRangeException.
                If TypeOf index Is String Then Return list.Find(Function(p) String.Equals(p.ParameterName, CStr(index), StringComparison.OrdinalIgnoreCase))
                Return list(CInt(index))
            End Get
        End Property
        Friend Function Values() As List(Of Object)
            Return list.ConvertAll(Function(p) p.Value)
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return list.GetEnumerator()
        End Function
    End Class

    Public Class OleDbCommand
        Implements IDisposable
        Public Property CommandText As String = ""
        Public Property Connection As OleDbConnection
        Public Property CommandType As CommandType = CommandType.Text
        Public Property CommandTimeout As Integer = 30
        Public Property Transaction As Object
        Public ReadOnly Property Parameters As New OleDbParameterCollection()

        Public Sub New()
        End Sub
        Public Sub New(ByVal cmdText As String)
            CommandText = cmdText
        End Sub
        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            CommandText = cmdText : Me.Connection = connection
        End Sub

        Friend Function Run() As TSqlResult
            ' CommandType, CommandTimeout and Transaction are never read, so stored procedures and
            ' timeouts differ from System.Data.OleDb. The connection must already be open, also
            ' for the adapter's Fill, whereas the real adapter opens and closes a closed
            ' connection itself.
            If Connection Is Nothing OrElse Connection.Npgsql Is Nothing Then Throw New InvalidOperationException("ExecuteReader: Connection property has not been initialized or is not open.")
            Return TSql.Execute(Connection.Npgsql, CommandText, Parameters.Values())
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return Run().RecordsAffected
        End Function
        ''' <summary>First column of the first row; Nothing when there is no row.</summary>
        Public Function ExecuteScalar() As Object
            Dim r As TSqlResult = Run()
            If r.Rows.Count = 0 OrElse r.Names.Count = 0 Then Return Nothing
            Return r.Rows(0)(0)
        End Function
        Public Function ExecuteReader(Optional ByVal behavior As CommandBehavior = CommandBehavior.Default) As OleDbDataReader
            ' The behavior argument is ignored, so CommandBehavior.CloseConnection does not close
            ' the connection with the reader.
            Return New OleDbDataReader(Run())
        End Function
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>A reader over rows already fetched.</summary>
    Public Class OleDbDataReader
        Implements IDisposable
        Private ReadOnly r As TSqlResult
        Private pos As Integer = -1
        Private closed As Boolean

        Friend Sub New(ByVal result As TSqlResult)
            r = result
        End Sub

        Public Function Read() As Boolean
            pos += 1
            Return pos < r.Rows.Count
        End Function
        Public ReadOnly Property HasRows As Boolean
            Get
                Return r.Rows.Count > 0
            End Get
        End Property
        Public ReadOnly Property FieldCount As Integer
            Get
                Return r.Names.Count
            End Get
        End Property
        Public ReadOnly Property RecordsAffected As Integer
            Get
                Return r.RecordsAffected
            End Get
        End Property
        Public ReadOnly Property IsClosed As Boolean
            Get
                Return closed
            End Get
        End Property
        Public Function GetName(ByVal i As Integer) As String
            Return r.Names(i)
        End Function
        Public Function GetFieldType(ByVal i As Integer) As Type
            Return r.Types(i)
        End Function
        Public Function GetOrdinal(ByVal name As String) As Integer
            For i As Integer = 0 To r.Names.Count - 1
                If String.Equals(r.Names(i), name, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Throw New IndexOutOfRangeException(name)
        End Function
        Public Function GetValue(ByVal i As Integer) As Object
            If pos < 0 OrElse pos >= r.Rows.Count Then Throw New InvalidOperationException("No data exists for the row/column.")
            Return r.Rows(pos)(i)
        End Function
        Default Public ReadOnly Property Item(ByVal index As Object) As Object
            Get
                Return GetValue(If(TypeOf index Is String, GetOrdinal(CStr(index)), CInt(index)))
            End Get
        End Property
        Public Function IsDBNull(ByVal i As Integer) As Boolean
            Return TypeOf GetValue(i) Is DBNull
        End Function
        Public Function GetString(ByVal i As Integer) As String
            ' This and the typed getters below convert the value, while the real reader performs
            ' no conversion and throws InvalidCastException on a mismatched type.
            Return CStr(GetValue(i))
        End Function
        Public Function GetInt32(ByVal i As Integer) As Integer
            Return Convert.ToInt32(GetValue(i))
        End Function
        Public Function GetInt64(ByVal i As Integer) As Long
            Return Convert.ToInt64(GetValue(i))
        End Function
        Public Function GetDouble(ByVal i As Integer) As Double
            Return Convert.ToDouble(GetValue(i))
        End Function
        Public Function GetDecimal(ByVal i As Integer) As Decimal
            Return Convert.ToDecimal(GetValue(i))
        End Function
        Public Function GetBoolean(ByVal i As Integer) As Boolean
            Return Convert.ToBoolean(GetValue(i))
        End Function
        Public Function GetDateTime(ByVal i As Integer) As DateTime
            Return Convert.ToDateTime(GetValue(i))
        End Function
        Public Sub Close()
            ' This only sets a flag, and GetValue still works afterwards, unlike the real reader.
            closed = True
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            closed = True
        End Sub
    End Class

    ''' <summary>Fills plain DataTables (columns named as the query returns them; a repeated name gets
    ''' a number, as SqlClient does).</summary>
    Public Class OleDbDataAdapter
        Implements IDisposable
        Public Property SelectCommand As OleDbCommand

        Public Sub New()
            SelectCommand = New OleDbCommand()
        End Sub
        Public Sub New(ByVal selectCommand As OleDbCommand)
            Me.SelectCommand = selectCommand
        End Sub
        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub
        Public Sub New(ByVal selectCommandText As String, ByVal selectConnectionString As String)
            Dim c As New OleDbConnection(selectConnectionString)
            ' The connection opens here at construction and the adapter never closes it.
            c.Open()
            SelectCommand = New OleDbCommand(selectCommandText, c)
        End Sub

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Dim r As TSqlResult = SelectCommand.Run()
            Dim idx As New List(Of Integer)
            For i As Integer = 0 To r.Names.Count - 1
                Dim name As String = r.Names(i)
                If dataTable.Columns.Contains(name) AndAlso ColumnFromEarlier(r, i) Then
                    Dim k As Integer = 1
                    While dataTable.Columns.Contains(name & k) : k += 1 : End While
                    name &= k
                End If
                If Not dataTable.Columns.Contains(name) Then dataTable.Columns.Add(name, r.Types(i))
                idx.Add(dataTable.Columns(name).Ordinal)
            Next
            dataTable.BeginLoadData()
            For Each row As Object() In r.Rows
                Dim dr As DataRow = dataTable.NewRow()
                For i As Integer = 0 To row.Length - 1
                    dr(idx(i)) = row(i)
                Next
                ' Rows stay in the Added state because AcceptChanges is never called, whereas the
                ' real Fill leaves them Unchanged by default.
                dataTable.Rows.Add(dr)
            Next
            dataTable.EndLoadData()
            Return r.Rows.Count
        End Function

        ' True when column i repeats the name of an earlier column of the same result.
        Private Shared Function ColumnFromEarlier(ByVal r As TSqlResult, ByVal i As Integer) As Boolean
            For k As Integer = 0 To i - 1
                If String.Equals(r.Names(k), r.Names(i), StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            Return False
        End Function

        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Return Fill(dataSet, "Table")
        End Function
        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            If Not dataSet.Tables.Contains(srcTable) Then dataSet.Tables.Add(srcTable)
            Return Fill(dataSet.Tables(srcTable))
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
