''' <summary>
''' One exchange-rate entry: read from and shown in the controls of frmTheoDoiTyGia, saved on DBWork
''' through the stored procedure TableName &amp; "_Insert".
''' </summary>
Friend Class BLTheoDoiTyGia
    ''' <summary>
    ''' The name is needed from the start because Save builds the procedure name from it, e.g. "T"
    ''' gives "T_Insert"; CreateDialog passes the collection's TableName.
    ''' </summary>
    Public Sub New(ByVal TableName As String)
        mvarTableName = TableName
    End Sub
#Region "Dim Properties"
    ''' <summary>
    ''' ZENLETEC_MIN_DATE stands for no date: TakeObject stores it for a blank field and ShowObject
    ''' shows any date at or before it as empty.
    ''' </summary>
    Private mvarNgayThang As Date
    ''' <summary>
    ''' Both currencies must be set before Save, which reads their IDs; if one is Nothing, Save
    ''' throws inside its Try, shows the message and returns False.
    ''' </summary>
    Private mvarCurrency1 As BLData60.BLIndex
    Private mvarCurrency2 As BLData60.BLIndex
    Private mvarGiaTri As Double
    Private mvarNguonGoc As String
    Private mvarDBWork As SqlClient.SqlConnection
    Private mvarACCWork As SqlClient.SqlConnection
    Private mvarDataIOMethod As Integer
    Private mvarTableName As String
    Private mvarTitle As String
    Private mvarReportFileName As String
    ''' <summary>
    ''' Set by SetControlToObject; TakeObject and ShowObject both read the form through it, so that
    ''' call must come first, as it does in CreateDialog.
    ''' </summary>
    Private mvarForm As frmTheoDoiTyGia
#End Region
#Region "Properties"
    Public Property NgayThang() As Date
        Get
            NgayThang = mvarNgayThang
        End Get
        Set(ByVal Value As Date)
            mvarNgayThang = Value
        End Set
    End Property
    Public Property Currency1() As BLData60.BLIndex
        Get
            Currency1 = mvarCurrency1
        End Get
        Set(ByVal Value As BLData60.BLIndex)
            mvarCurrency1 = Value
        End Set
    End Property
    Public Property Currency2() As BLData60.BLIndex
        Get
            Currency2 = mvarCurrency2
        End Get
        Set(ByVal Value As BLData60.BLIndex)
            mvarCurrency2 = Value
        End Set
    End Property
    Public Property GiaTri() As Double
        Get
            GiaTri = mvarGiaTri
        End Get
        Set(ByVal Value As Double)
            mvarGiaTri = Value
        End Set
    End Property
    Public Property NguonGoc() As String
        Get
            NguonGoc = mvarNguonGoc
        End Get
        Set(ByVal Value As String)
            mvarNguonGoc = Value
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
    Public Property Title() As String
        Get
            Title = mvarTitle
        End Get
        Set(ByVal Value As String)
            mvarTitle = Value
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
#Region "Methods"
    ''' <summary>
    ''' Keeps the form whose controls TakeObject reads and ShowObject writes.
    ''' </summary>
    Public Sub SetControlToObject(ByVal frm As frmTheoDoiTyGia)
        mvarForm = frm
    End Sub
    ''' <summary>
    ''' Reads the date, the rate and the source from the form; an empty date gives ZENLETEC_MIN_DATE.
    ''' The currencies come in through the form's Combo_SelectedIndexChanged.
    ''' </summary>
    Public Sub TakeObject()
        With mvarForm
            If .txtNgayThang.Text.Trim() = "" Then
                mvarNgayThang = ZENLETEC_MIN_DATE
            Else
                ' CDate throws on unreadable text such as "2026-13-45" and nothing here catches
                ' it, so the exception reaches the caller before GiaTri and NguonGoc are read.
                mvarNgayThang = CDate(.txtNgayThang.Text.Trim())
            End If
            ' Val reads the leading number and takes only a period as decimal point: "25400" gives
            ' 25400, while empty or non-numeric text gives 0, which ShowObject then shows as an
            ' empty field.
            mvarGiaTri = Val(.txtGiaTri.Text)
            mvarNguonGoc = .txtNguonGoc.Text
        End With
    End Sub
    ''' <summary>
    ''' Writes the entry into the form; a fresh entry shows empty fields and no currency selected.
    ''' </summary>
    Public Sub ShowObject()
        With mvarForm
            ' IIf evaluates both branches, so Format runs even when the field ends up empty.
            .txtNgayThang.Text = IIf(mvarNgayThang <= ZENLETEC_MIN_DATE, "", Format(mvarNgayThang, FORMAT_DATE))
            ' BLIndex does not override Equals, so the combo selects an item only if it is this
            ' very object from its list; Nothing clears the selection.
            .cboCurrency1.SelectedItem = mvarCurrency1
            .cboCurrency2.SelectedItem = mvarCurrency2
            ' A rate of 0 is shown as empty, the same as a fresh entry.
            .txtGiaTri.Text = IIf(mvarGiaTri = 0, "", CStr(mvarGiaTri))
            .txtNguonGoc.Text = mvarNguonGoc
        End With
    End Sub
    ''' <summary>
    ''' Runs TableName &amp; "_Insert" on DBWork. On an exception it shows the message and returns False.
    ''' </summary>
    Public Function Save() As Boolean
        Try
            Dim cmd As New SqlClient.SqlCommand(mvarTableName & "_Insert", mvarDBWork)
            cmd.CommandType = CommandType.StoredProcedure
            ' The parameter names must match the procedure's; AddWithValue takes their SQL types
            ' from the .NET types of the values.
            cmd.Parameters.AddWithValue("@NgayThang", mvarNgayThang)
            cmd.Parameters.AddWithValue("@IDCurrency1", mvarCurrency1.ID)
            cmd.Parameters.AddWithValue("@IDCurrency2", mvarCurrency2.ID)
            cmd.Parameters.AddWithValue("@GiaTri", mvarGiaTri)
            cmd.Parameters.AddWithValue("@NguonGoc", mvarNguonGoc)
            ' Needs DBWork open; on a closed connection the call throws and the Catch reports it.
            cmd.ExecuteNonQuery()
            ' Reached only after the insert succeeds; the Catch path leaves the return value at
            ' its default, False.
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), mvarTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region
End Class
