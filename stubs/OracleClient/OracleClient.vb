' Stand-in for System.Data.OracleClient: the Oracle server cannot be had here, so every call is
' handed on to Npgsql and PostgreSQL. Only the members this program calls are present; ":name"
' parameters are passed to Npgsql as written.
Namespace System.Data.OracleClient

    Public Class OracleConnection
        Implements IDisposable

        Friend mcnn As Npgsql.NpgsqlConnection

        Public Sub New()
            mcnn = New Npgsql.NpgsqlConnection()
        End Sub

        Public Sub New(ByVal connectionString As String)
            mcnn = New Npgsql.NpgsqlConnection(connectionString)
        End Sub

        Public Property ConnectionString() As String
            Get
                Return mcnn.ConnectionString
            End Get
            Set(ByVal value As String)
                mcnn.ConnectionString = value
            End Set
        End Property

        Public ReadOnly Property State() As ConnectionState
            Get
                Return mcnn.State
            End Get
        End Property

        Public Sub Open()
            mcnn.Open()
        End Sub

        Public Sub Close()
            mcnn.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            mcnn.Dispose()
        End Sub
    End Class

    Public Class OracleParameterCollection
        Private mcmd As Npgsql.NpgsqlCommand

        Friend Sub New(ByVal cmd As Npgsql.NpgsqlCommand)
            mcmd = cmd
        End Sub

        ''' <summary>
        ''' Returns nothing, where the System.Data.OracleClient method returns the OracleParameter
        ''' it adds.
        ''' </summary>
        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            mcmd.Parameters.AddWithValue(parameterName.TrimStart(":"c), If(value, DBNull.Value))
        End Sub
    End Class

    Public Class OracleCommand
        Implements IDisposable

        Friend mcmd As Npgsql.NpgsqlCommand
        Private mParameters As OracleParameterCollection

        Public Sub New(ByVal cmdText As String, ByVal connection As OracleConnection)
            ' A connection of Nothing throws here, while System.Data.OracleClient accepts one and
            ' lets it be set later.
            mcmd = New Npgsql.NpgsqlCommand(cmdText, connection.mcnn)
            mParameters = New OracleParameterCollection(mcmd)
        End Sub

        Public ReadOnly Property Parameters() As OracleParameterCollection
            Get
                Return mParameters
            End Get
        End Property

        Public Function ExecuteReader() As OracleDataReader
            Return New OracleDataReader(mcmd.ExecuteReader())
        End Function

        Public Function ExecuteScalar() As Object
            ' Gives the Npgsql type of the PostgreSQL value (count(*) gives Long), not the Decimal
            ' that System.Data.OracleClient gives for an Oracle NUMBER.
            Return mcmd.ExecuteScalar()
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return mcmd.ExecuteNonQuery()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            mcmd.Dispose()
        End Sub
    End Class

    Public Class OracleDataReader
        Implements IDisposable

        Private mrdr As Npgsql.NpgsqlDataReader

        Friend Sub New(ByVal rdr As Npgsql.NpgsqlDataReader)
            mrdr = rdr
        End Sub

        Public Function Read() As Boolean
            Return mrdr.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return mrdr(name)
            End Get
        End Property

        Public Sub Close()
            mrdr.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            mrdr.Dispose()
        End Sub
    End Class

    Public Class OracleDataAdapter
        Private madp As Npgsql.NpgsqlDataAdapter

        Public Sub New(ByVal selectCommand As OracleCommand)
            madp = New Npgsql.NpgsqlDataAdapter(selectCommand.mcmd)
        End Sub

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Return madp.Fill(dataTable)
        End Function
    End Class

End Namespace
