Imports Npgsql

Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>The lab portal's PostgreSQL database (connection string "LabPortal").</summary>
    Friend Module Db

        ''' <summary>
        ''' Each call opens a new connection that the caller owns and must dispose, as Table and
        ''' Scalar do with Using. The BLL's transactional methods keep one connection for the whole
        ''' batch.
        ''' </summary>
        Function Open() As NpgsqlConnection
            Dim cn As New NpgsqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LabPortal").ConnectionString)
            cn.Open()
            Return cn
        End Function

        ''' <summary>A command whose values are bound as @p0, @p1, ... in order.</summary>
        Function Command(ByVal cn As NpgsqlConnection, ByVal sql As String, ByVal ParamArray values() As Object) As NpgsqlCommand
            ' The command's Transaction is never set. The BLL code relies on PostgreSQL's one open
            ' transaction per connection, so commands run on cn after BeginTransaction are part of
            ' that transaction.
            Dim cmd As New NpgsqlCommand(sql, cn)
            For i As Integer = 0 To values.Length - 1
                ' Names are positional, so the third value binds to @p2. A Nothing value is sent
                ' as DBNull, which SQL sees as NULL. AddWithValue takes the type from the runtime
                ' value, so a string compared with an integer column needs a ::text or ::integer
                ' cast in the SQL.
                cmd.Parameters.AddWithValue("p" & i, If(values(i), DBNull.Value))
            Next
            Return cmd
        End Function

        Function Table(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            Dim dt As New DataTable
            Using cn = Open()
                ' The adapter uses the already open connection. The rows are in dt before the
                ' Using blocks close it.
                Using da As New NpgsqlDataAdapter(Command(cn, sql, values))
                    da.Fill(dt)
                End Using
            End Using
            Return dt
        End Function

        Function Scalar(ByVal sql As String, ByVal ParamArray values() As Object) As Object
            Using cn = Open()
                ' ExecuteScalar gives the first column of the first row, or Nothing when the query
                ' returns no rows.
                Return Command(cn, sql, values).ExecuteScalar()
            End Using
        End Function

        ''' <summary>Decodes a list the page quoted for SQL ('12','O''Brien') into its values; an empty list gives none.</summary>
        Function QuotedList(ByVal list As String) As String()
            Dim values As New List(Of String)
            Dim current As New Text.StringBuilder
            Dim inQuote As Boolean = False
            Dim i As Integer = 0
            list = If(list, "")
            ' Walks the list one character at a time. Example: '12','O''Brien' yields "12", then
            ' "O'Brien".
            Do While i < list.Length
                Dim c As Char = list(i)
                If c = "'"c Then
                    ' A doubled quote counts as one literal quote only inside quotes. Outside
                    ' quotes, each quote just opens or closes a value.
                    If inQuote AndAlso i + 1 < list.Length AndAlso list(i + 1) = "'"c Then
                        current.Append("'"c)
                        i += 1
                    Else
                        inQuote = Not inQuote
                    End If
                ElseIf c = ","c AndAlso Not inQuote Then
                    ' A comma outside quotes ends an item. Trim also drops spaces that were inside
                    ' the quotes at the item's ends.
                    values.Add(current.ToString.Trim)
                    current.Clear()
                Else
                    current.Append(c)
                End If
                i += 1
            Loop
            ' The last item has no comma after it, so it is added once the loop ends.
            values.Add(current.ToString.Trim)
            ' Dropping empty items makes an empty or Nothing list give an empty array, which then
            ' matches nothing in "= ANY(@p0)".
            Return values.Where(Function(v) v.Length > 0).ToArray()
        End Function

        ''' <summary>A text filter the page quoted for SQL (' doubled), back as typed.</summary>
        Function Unquote(ByVal text As String) As String
            ' Surrounding quotes are not stripped. O''Brien gives O'Brien, and Nothing gives an
            ' empty string, which the search query treats as no filter.
            Return If(text, "").Replace("''", "'").Trim
        End Function

    End Module

End Namespace
