Imports MySqlConnector

''' <summary>
''' The hospital's database. The main program sets the kind of database and its connection
''' string; the queries run on MariaDB.
''' </summary>
Public Module DBFunctions
    Public dsnCompType As String
    Public dsnCompStr As String

    ''' <summary>
    ''' Runs the query and returns its rows with one column more, rowid, as the first column,
    ''' numbering the rows 1, 2, 3... in the query's order.
    ''' </summary>
    Public Function getdataseq(ByVal sCompType As String, ByVal sCompStr As String, ByVal sQuery As String) As DataTable
        Dim dtResult As New DataTable

        ' Fill adds the query's columns after rowid, and the rows in the query's order, so the
        ' auto-increment numbers them.
        With dtResult.Columns.Add("rowid", GetType(Integer))
            .AutoIncrement = True
            .AutoIncrementSeed = 1
        End With
        Using cn As New MySqlConnection(sCompStr), da As New MySqlDataAdapter(sQuery, cn)
            da.Fill(dtResult)
        End Using
        Return dtResult
    End Function
End Module
