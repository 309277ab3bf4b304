''' <summary>
''' The exchange-rate entries that frmTheoDoiTyGia adds, with what each new entry copies from it.
''' </summary>
Friend Class BLColTheoDoiTyGia
    Inherits List(Of BLTheoDoiTyGia)
#Region "Dim Properties"
    ''' <summary>
    ''' Caption for the entries' error boxes: CreateDialog copies it into each new entry's Title,
    ''' and the tests expect it as the caption of the date message.
    ''' </summary>
    Private mvarTitle As String
    ''' <summary>
    ''' The open connection CreateDialog receives; it is copied into each new entry, whose Save runs
    ''' its insert on it, so it must stay open while entries are saved.
    ''' </summary>
    Private mvarDBWork As SqlClient.SqlConnection
    Private mvarACCWork As SqlClient.SqlConnection
    Private mvarDataIOMethod As Integer
    ''' <summary>
    ''' Stem of the stored procedure names: CreateDialog passes it to each new entry's constructor,
    ''' and Save calls it with "_Insert" appended.
    ''' </summary>
    Private mvarTableName As String
    Private mvarReportFileName As String
#End Region
#Region "Properties"
    Public Property Title() As String
        Get
            Title = mvarTitle
        End Get
        Set(ByVal Value As String)
            mvarTitle = Value
        End Set
    End Property
    Public Property DBWork() As SqlClient.SqlConnection
        Get
            DBWork = mvarDBWork
        End Get
        Set(ByVal Value As SqlClient.SqlConnection)
            mvarDBWork = Value
        End Set
    End Property
    Public Property ACCWork() As SqlClient.SqlConnection
        Get
            ACCWork = mvarACCWork
        End Get
        Set(ByVal Value As SqlClient.SqlConnection)
            mvarACCWork = Value
        End Set
    End Property
    Public Property DataIOMethod() As Integer
        Get
            DataIOMethod = mvarDataIOMethod
        End Get
        Set(ByVal Value As Integer)
            mvarDataIOMethod = Value
        End Set
    End Property
    Public Property TableName() As String
        Get
            TableName = mvarTableName
        End Get
        Set(ByVal Value As String)
            mvarTableName = Value
        End Set
    End Property
    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property
#End Region
End Class
