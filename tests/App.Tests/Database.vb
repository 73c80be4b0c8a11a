<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The test database: once a run it is emptied and loaded with the shipped schema and seed rows
''' (src/db), the same database that the running site reads.
''' </summary>
Public Module Database

    Private _loaded As Boolean

    Public Sub Load()
        If _loaded Then Return
        Dim db As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "db")
        Execute("DROP SCHEMA public CASCADE; CREATE SCHEMA public; " &
                File.ReadAllText(Path.Combine(db, "schema.sql")) & File.ReadAllText(Path.Combine(db, "seed.sql")))
        _loaded = True
    End Sub

    Public Function Execute(ByVal sql As String, ByVal ParamArray values() As Object) As Object
        Using connection As NpgsqlConnection = DataAccess.Open()
            Return DataAccess.Command(connection, sql, values).ExecuteScalar()
        End Using
    End Function

    ''' <summary>Adds a cash bill of today for patient P0001 and gives its serial.</summary>
    Public Function AddBill(ByVal billNo As String, ByVal payable As Decimal, Optional ByVal billDate As Date = Nothing) As String
        Return Execute("INSERT INTO ip_bill (dm_no, dmd_date, dmc_cacr, mh_code, pt_no, ip_no, dmn_netamt, dmn_finalptpayable) " &
                       "VALUES (@p0, COALESCE(@p1::date, current_date), 'C', 'MH01', 'P0001', 'IPT', @p2, @p2) RETURNING dmc_slno",
                       billNo, If(billDate = Nothing, Nothing, CObj(billDate)), payable).ToString()
    End Function

End Module
