Imports Mono.Data.Sqlite

Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' The SQLite store behind the business classes. The file is made at first use from
    ''' App_Data\schema.sql and App_Data\seed.sql. Values always go in as parameters @p0, @p1, ...
    ''' </summary>
    Friend Module Db
        ''' <summary>
        ''' Serialises the create-if-missing check so that two first requests do not both build the
        ''' file.
        ''' </summary>
        Private ReadOnly _lock As New Object

        Private Function Connect() As SqliteConnection
            ' The |DataDirectory| placeholder in the EMR connection string becomes the App_Data
            ' folder path.
            Dim folder As String = System.Web.Hosting.HostingEnvironment.MapPath("~/App_Data/")
            Dim cs As String = System.Configuration.ConfigurationManager.ConnectionStrings("EMR").ConnectionString
            cs = cs.Replace("|DataDirectory|", folder)
            Dim file As String = New SqliteConnectionStringBuilder(cs).DataSource
            SyncLock _lock
                ' The scripts run into file.new, which is moved into place only when finished, so
                ' a failed build never leaves a half-made database under the real name; a leftover
                ' .new is deleted first.
                If Not IO.File.Exists(file) Then
                    Dim made As String = file & ".new"
                    IO.File.Delete(made)
                    Using con As New SqliteConnection("Data Source=" & made & ";Version=3;")
                        con.Open()
                        For Each script As String In {"schema.sql", "seed.sql"}
                            Using cmd As New SqliteCommand(IO.File.ReadAllText(IO.Path.Combine(folder, script)), con)
                                cmd.ExecuteNonQuery()
                            End Using
                        Next
                    End Using
                    IO.File.Move(made, file)
                End If
            End SyncLock
            ' Each call opens a fresh connection, which the callers dispose through Using.
            Dim c As New SqliteConnection(cs)
            c.Open()
            Return c
        End Function

        Private Function Command(con As SqliteConnection, sql As String, args() As Object) As SqliteCommand
            Dim cmd As New SqliteCommand(sql, con)
            For i As Integer = 0 To args.Length - 1
                ' Arguments bind by position, the i-th value as @pi, e.g. two arguments give @p0
                ' and @p1; Nothing is sent as DBNull.
                cmd.Parameters.AddWithValue("@p" & i, If(args(i) Is Nothing, DBNull.Value, args(i)))
            Next
            Return cmd
        End Function

        Public Function Query(sql As String, ParamArray args() As Object) As DataTable
            Using con = Connect(), cmd = Command(con, sql, args), rd = cmd.ExecuteReader()
                ' All rows are buffered first because a column's type may have to come from its
                ' values.
                Dim rows As New List(Of Object())
                While rd.Read()
                    Dim values(rd.FieldCount - 1) As Object
                    rd.GetValues(values)
                    rows.Add(values)
                End While
                Dim dt As New DataTable
                For i As Integer = 0 To rd.FieldCount - 1
                    Dim column As Integer = i
                    Dim t As Type = rd.GetFieldType(i)
                    ' With no declared type, the column takes the type of its first non-null
                    ' value, or String when every value is null; e.g. values NULL and 3 give the
                    ' boxed type of 3.
                    If t Is Nothing OrElse t Is GetType(Object) Then
                        Dim first = rows.Select(Function(r) r(column)).FirstOrDefault(Function(v) v IsNot Nothing AndAlso Not IsDBNull(v))
                        t = If(first Is Nothing, GetType(String), first.GetType())
                    End If
                    dt.Columns.Add(rd.GetName(i), t)
                Next
                For Each values In rows
                    ' Values not already of the column's type are converted with
                    ' Convert.ChangeType, and DBNull passes through unchanged.
                    dt.Rows.Add(values.Select(Function(v, i) If(IsDBNull(v) OrElse v.GetType() Is dt.Columns(i).DataType, v, Convert.ChangeType(v, dt.Columns(i).DataType))).ToArray())
                Next
                Return dt
            End Using
        End Function

        Public Function Execute(sql As String, ParamArray args() As Object) As Integer
            Using con = Connect(), cmd = Command(con, sql, args)
                ' Returns the number of rows the statement changed.
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Function Scalar(sql As String, ParamArray args() As Object) As Object
            Using con = Connect(), cmd = Command(con, sql, args)
                ' Returns the first column of the first row.
                Return cmd.ExecuteScalar()
            End Using
        End Function

        ''' <summary>The table with the named columns as Double, for sums and number formats.</summary>
        Public Function Numeric(dt As DataTable, ParamArray names() As String) As DataTable
            ' Clone copies the columns without rows, so their types can still change; ImportRow
            ' then converts each value into the Double columns.
            Dim typed As DataTable = dt.Clone()
            For Each name In names
                typed.Columns(name).DataType = GetType(Double)
            Next
            For Each row As DataRow In dt.Rows
                typed.ImportRow(row)
            Next
            Return typed
        End Function

        ''' <summary>The session's hospital, as the sign-in put it.</summary>
        Public Function HoCode() As String
            Dim ctx = System.Web.HttpContext.Current
            ' Outside a request, without a session, or before sign-in has stored HoCode, the
            ' result is empty.
            If ctx Is Nothing OrElse ctx.Session Is Nothing OrElse ctx.Session("HoCode") Is Nothing Then Return ""
            Return ctx.Session("HoCode").ToString()
        End Function
    End Module
End Namespace
