' Stand-in for: ADODB (Microsoft ActiveX Data Objects, a COM library): Connection, Recordset,
' Field(s), Command, Parameter(s), Stream and the enums the program uses. The SQL goes through
' TSqlBridge.TSql to the PostgreSQL stand-in; a Recordset keeps its rows client-side, like the
' keyset cursors the program opens.
Option Strict Off
Imports System.Collections.Generic
Imports System.Text.RegularExpressions
Imports TSqlBridge

Namespace Global.ADODB

    Public Enum CursorTypeEnum
        adOpenUnspecified = -1
        adOpenForwardOnly = 0
        adOpenKeyset = 1
        adOpenDynamic = 2
        adOpenStatic = 3
    End Enum

    Public Enum LockTypeEnum
        adLockUnspecified = -1
        adLockReadOnly = 1
        adLockPessimistic = 2
        adLockOptimistic = 3
        adLockBatchOptimistic = 4
    End Enum

    Public Enum ObjectStateEnum
        adStateClosed = 0
        adStateOpen = 1
    End Enum

    Public Enum EditModeEnum
        adEditNone = 0
        adEditInProgress = 1
    End Enum

    Public Enum PositionEnum
        adPosUnknown = -1
        adPosBOF = -2
        adPosEOF = -3
    End Enum

    Public Enum StreamTypeEnum
        adTypeBinary = 1
        adTypeText = 2
    End Enum

    Public Enum SaveOptionsEnum
        adSaveCreateNotExist = 1
        adSaveCreateOverWrite = 2
    End Enum

    Public Enum DataTypeEnum
        adInteger = 3
        adDate = 7
        adBoolean = 11
        adVarChar = 200
        adVarWChar = 202
        adLongVarBinary = 205
    End Enum

    Public Enum ParameterDirectionEnum
        adParamUnknown = 0
        adParamInput = 1
    End Enum

    Public Class Connection
        Friend Npgsql As Global.Npgsql.NpgsqlConnection
        Public Property ConnectionString As String = ""

        Public Sub Open(Optional ByVal ConnectionString As String = "", Optional ByVal UserID As String = "", Optional ByVal Password As String = "", Optional ByVal Options As Integer = -1)
            If ConnectionString <> "" Then Me.ConnectionString = ConnectionString
            Dim cs As String = Me.ConnectionString
            If UserID <> "" Then cs &= ";User ID=" & UserID
            If Password <> "" Then cs &= ";Password=" & Password
            Npgsql = TSql.OpenConnection(cs)
        End Sub

        Public ReadOnly Property State As Integer
            Get
                Return If(Npgsql IsNot Nothing AndAlso Npgsql.State = System.Data.ConnectionState.Open, ObjectStateEnum.adStateOpen, ObjectStateEnum.adStateClosed)
            End Get
        End Property

        Public Function Execute(ByVal CommandText As String, Optional ByRef RecordsAffected As Object = Nothing, Optional ByVal Options As Integer = -1) As Recordset
            Dim rs As New Recordset()
            rs.Open(CommandText, Me)
            RecordsAffected = rs.RecordsAffected
            Return rs
        End Function

        Public Sub Close()
            If Npgsql IsNot Nothing Then Npgsql.Close()
            Npgsql = Nothing
        End Sub
    End Class

    Public Class Field
        Private ReadOnly rs As Recordset
        Private ReadOnly ix As Integer
        Friend Sub New(ByVal owner As Recordset, ByVal index As Integer)
            rs = owner : ix = index
        End Sub
        Public ReadOnly Property Name As String
            Get
                Return rs.Result.Names(ix)
            End Get
        End Property
        Public Property Value As Object
            Get
                Return rs.CurrentRow()(ix)
            End Get
            Set(ByVal v As Object)
                ' A value can be assigned on any recordset and is rejected only later by Update,
                ' whereas ADO raises an error at once on a read-only recordset.
                If Not rs.Changed.ContainsKey(ix) Then rs.Changed(ix) = rs.CurrentRow()(ix)
                rs.CurrentRow()(ix) = If(v, DBNull.Value)
            End Set
        End Property
        Public Overrides Function ToString() As String
            Return Convert.ToString(Value)
        End Function
    End Class

    Public Class Fields
        Private ReadOnly rs As Recordset
        Friend Sub New(ByVal owner As Recordset)
            rs = owner
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return rs.Result.Names.Count - rs.Hidden
            End Get
        End Property
        ''' <summary>A field by position or by name (case-insensitive).</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Field
            Get
                If TypeOf Index Is String Then
                    Dim names As List(Of String) = rs.Result.Names
                    For i As Integer = rs.Hidden To names.Count - 1
                        If String.Equals(names(i), CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return New Field(rs, i)
                    Next
                    Throw New IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal: " & CStr(Index))
                End If
                Return New Field(rs, CInt(Index) + rs.Hidden)
            End Get
        End Property
    End Class

    Public Class Recordset
        Friend Result As New TSqlResult()
        Friend Hidden As Integer          ' 1 when column 0 holds the row's ctid (updatable recordsets)
        Friend Changed As New Dictionary(Of Integer, Object)   ' each field set since the last Update, with its value before
        Private pos As Integer
        Private isOpen As Boolean
        Private table As String
        Private conn As Connection

        Public Property ActiveConnection As Object
        Public ReadOnly Property Fields As Fields
            Get
                Return New Fields(Me)
            End Get
        End Property

        ''' <summary>Runs any T-SQL (SELECT or action query). Source is the SQL text or a Command.</summary>
        Public Sub Open(Optional ByVal Source As Object = Nothing, Optional ByVal ActiveConnection As Object = Nothing,
                        Optional ByVal CursorType As CursorTypeEnum = CursorTypeEnum.adOpenUnspecified,
                        Optional ByVal LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified, Optional ByVal Options As Integer = -1)
            ' CursorType and Options are ignored, so every cursor holds all rows client-side; even
            ' a forward-only recordset can move back and reports a RecordCount, where ADO gives -1
            ' for forward-only cursors.
            Dim values As New List(Of Object)
            Dim sql As String
            If TypeOf Source Is Command Then
                Dim cmd As Command = CType(Source, Command)
                sql = cmd.CommandText
                If ActiveConnection Is Nothing Then ActiveConnection = cmd.ActiveConnection
                For Each p As Parameter In cmd.Parameters.List : values.Add(p.Value) : Next
            Else
                sql = CStr(Source)
            End If
            If ActiveConnection Is Nothing Then ActiveConnection = Me.ActiveConnection
            If TypeOf ActiveConnection Is String Then
                Dim c As New Connection() : c.Open(CStr(ActiveConnection)) : ActiveConnection = c
            End If
            Me.ActiveConnection = ActiveConnection
            conn = CType(ActiveConnection, Connection)
            Hidden = 0 : table = Nothing : Changed.Clear()
            ' Updatable single-table SELECTs also fetch each row's ctid so that Update can write back.
            Dim m As Match = Regex.Match(sql, "^\s*SELECT\s+(?!TOP\b|DISTINCT\b)(?:(?!\bJOIN\b).)*?\bFROM\s+([\w\[\]\.]+)\s*(?:WHERE\b.*)?;?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If m.Success AndAlso (LockType = LockTypeEnum.adLockOptimistic OrElse LockType = LockTypeEnum.adLockPessimistic OrElse LockType = LockTypeEnum.adLockBatchOptimistic) Then
                table = m.Groups(1).Value
                sql = Regex.Replace(sql, "^\s*SELECT\s+", "SELECT ctid::text AS tsql_ctid__, ", RegexOptions.IgnoreCase)
                Hidden = 1
            End If
            Result = TSql.Execute(conn.Npgsql, sql, values)
            isOpen = Result.HasRows
            pos = 0
        End Sub

        Friend ReadOnly Property RecordsAffected As Integer
            Get
                Return Result.RecordsAffected
            End Get
        End Property

        Friend Function CurrentRow() As Object()
            If pos < 0 OrElse pos >= Result.Rows.Count Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.")
            Return Result.Rows(pos)
        End Function

        Public ReadOnly Property State As Integer
            Get
                Return If(isOpen, ObjectStateEnum.adStateOpen, ObjectStateEnum.adStateClosed)
            End Get
        End Property
        Public ReadOnly Property EditMode As EditModeEnum
            Get
                Return If(Changed.Count > 0, EditModeEnum.adEditInProgress, EditModeEnum.adEditNone)
            End Get
        End Property
        ''' <summary>Puts back the values of the fields set since the last Update.</summary>
        Public Sub CancelUpdate()
            For Each kv As KeyValuePair(Of Integer, Object) In Changed
                CurrentRow()(kv.Key) = kv.Value
            Next
            Changed.Clear()
        End Sub
        Public ReadOnly Property RecordCount As Integer
            Get
                Return If(isOpen, Result.Rows.Count, -1)
            End Get
        End Property
        Public ReadOnly Property EOF As Boolean
            Get
                Return pos >= Result.Rows.Count
            End Get
        End Property
        Public ReadOnly Property BOF As Boolean
            Get
                Return pos < 0 OrElse Result.Rows.Count = 0
            End Get
        End Property
        ''' <summary>1-based position of the current record; adPosBOF/adPosEOF outside the rows.</summary>
        Public Property AbsolutePosition As Integer
            Get
                If Result.Rows.Count = 0 OrElse pos < 0 Then Return PositionEnum.adPosBOF
                If pos >= Result.Rows.Count Then Return PositionEnum.adPosEOF
                Return pos + 1
            End Get
            Set(ByVal v As Integer)
                pos = v - 1
            End Set
        End Property

        Public Sub MoveFirst()
            pos = 0
        End Sub
        Public Sub MoveLast()
            pos = Result.Rows.Count - 1
        End Sub
        Public Sub MoveNext()
            ' At EOF this does nothing, while ADO raises an error. Moving off an edited record
            ' also keeps the pending changes, where ADO would call Update first.
            If pos < Result.Rows.Count Then pos += 1
        End Sub
        Public Sub MovePrevious()
            ' At BOF this does nothing, while ADO raises an error.
            If pos >= 0 Then pos -= 1
        End Sub

        ''' <summary>Writes the changed fields of the current record back to its table.</summary>
        Public Sub Update()
            ' Unlike ADO's Update, this takes no Fields or Values arguments, and with nothing
            ' changed it returns silently.
            If Changed.Count = 0 Then Return
            If table Is Nothing Then Throw New InvalidOperationException("The recordset is not updatable (open a single-table SELECT with adLockOptimistic).")
            Dim row As Object() = CurrentRow()
            Dim sets As New List(Of String), values As New List(Of Object)
            For Each i As Integer In Changed.Keys
                sets.Add("""" & Result.Names(i) & """ = ?")
                values.Add(row(i))
            Next
            values.Add(row(0))
            TSql.Execute(conn.Npgsql, "UPDATE " & table & " SET " & String.Join(", ", sets) & " WHERE ctid = ?::tid", values)
            Changed.Clear()
        End Sub

        Public Sub Close()
            ' Closing an already closed recordset is silent here, while ADO raises an error.
            isOpen = False
            Result = New TSqlResult()
            pos = 0
        End Sub
    End Class

    Public Class Parameter
        Public Property Name As String
        Public Property Type As DataTypeEnum
        Public Property Direction As ParameterDirectionEnum
        Public Property Size As Integer
        Public Property Value As Object
    End Class

    Public Class Parameters
        Friend List As New List(Of Parameter)
        Public Sub Append(ByVal p As Object)
            List.Add(CType(p, Parameter))
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal Index As Object) As Parameter
            Get
                ' An unknown name gives Nothing here, where ADO raises an error.
                If TypeOf Index Is String Then Return List.Find(Function(p) String.Equals(p.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                Return List(CInt(Index))
            End Get
        End Property
    End Class

    ''' <summary>A command with positional ? parameters, opened through Recordset.Open(command).</summary>
    Public Class Command
        Public Property ActiveConnection As Object
        Public Property CommandText As String
        Public ReadOnly Property Parameters As New Parameters()

        Public Function CreateParameter(Optional ByVal Name As String = "", Optional ByVal Type As DataTypeEnum = DataTypeEnum.adVarWChar,
                                        Optional ByVal Direction As ParameterDirectionEnum = ParameterDirectionEnum.adParamInput,
                                        Optional ByVal Size As Integer = 0, Optional ByVal Value As Object = Nothing) As Parameter
            Return New Parameter With {.Name = Name, .Type = Type, .Direction = Direction, .Size = Size, .Value = Value}
        End Function

        Public Function Execute() As Recordset
            Dim rs As New Recordset()
            rs.Open(Me)
            Return rs
        End Function
    End Class

    ''' <summary>A binary stream: Write takes a byte() (or a Field holding one), SaveToFile writes it.</summary>
    Public Class Stream
        Private buffer As New IO.MemoryStream()
        Public Property Type As StreamTypeEnum = StreamTypeEnum.adTypeText

        Public Sub Open(Optional ByVal Source As Object = Nothing, Optional ByVal Mode As Integer = 0, Optional ByVal Options As Integer = -1,
                        Optional ByVal UserName As String = "", Optional ByVal Password As String = "")
            buffer = New IO.MemoryStream()
        End Sub

        Public Sub Write(ByVal Buffer As Object)
            ' Input that is not a byte array is dropped without error whatever the Type, and the
            ' stream need not be opened first, while ADO rejects Write on a text stream or a
            ' closed one.
            If TypeOf Buffer Is Field Then Buffer = CType(Buffer, Field).Value
            Dim bytes As Byte() = TryCast(Buffer, Byte())
            If bytes IsNot Nothing Then Me.buffer.Write(bytes, 0, bytes.Length)
        End Sub

        Public Function Read(Optional ByVal NumBytes As Integer = -1) As Object
            Dim all As Byte() = buffer.ToArray()
            Dim start As Integer = CInt(buffer.Position)
            Dim n As Integer = If(NumBytes < 0, all.Length - start, Math.Min(NumBytes, all.Length - start))
            Dim result(n - 1) As Byte
            Array.Copy(all, start, result, 0, n)
            buffer.Position = start + n
            Return result
        End Function

        Public Property Position As Integer
            Get
                Return CInt(buffer.Position)
            End Get
            Set(ByVal v As Integer)
                buffer.Position = v
            End Set
        End Property
        Public ReadOnly Property Size As Integer
            Get
                Return CInt(buffer.Length)
            End Get
        End Property

        Public Sub SaveToFile(ByVal FileName As String, Optional ByVal Options As SaveOptionsEnum = SaveOptionsEnum.adSaveCreateNotExist)
            If Options = SaveOptionsEnum.adSaveCreateNotExist AndAlso IO.File.Exists(FileName) Then Throw New IO.IOException("File already exists: " & FileName)
            IO.File.WriteAllBytes(FileName, buffer.ToArray())
        End Sub

        Public Sub LoadFromFile(ByVal FileName As String)
            buffer = New IO.MemoryStream()
            Dim b As Byte() = IO.File.ReadAllBytes(FileName)
            buffer.Write(b, 0, b.Length)
            buffer.Position = 0
        End Sub

        Public Sub Close()
            ' After Close the stream stays usable with an empty buffer, while ADO raises errors on
            ' a closed stream.
            buffer = New IO.MemoryStream()
        End Sub
    End Class

End Namespace
