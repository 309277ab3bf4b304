''' <summary>
''' The dialog's modes and GetLastesExchangeRate, through the program's own joining (mMain.CreateDialog)
''' and the real dialog, against the SQL Server stand-in started in this process on a free port.
''' </summary>
Public Class TheoDoiTyGiaTests
    Implements IDisposable
    ' Each message box that a test shows is closed and kept here as its text and caption.
    Private ReadOnly Messages As New List(Of String())
    ''' <summary>
    ''' A Windows Forms timer ticks on the UI thread whenever messages are pumped, so it also runs
    ''' while ShowDialog or a message box waits modally.
    ''' </summary>
    Private ReadOnly Poll As New Timer With {.Interval = 100}

    Public Sub New()
        AddHandler Poll.Tick, Sub()
            ' ToList copies the matching forms first, because closing one changes OpenForms while
            ' it is being enumerated.
            For Each Box As Form In Application.OpenForms.Cast(Of Form).Where(Function(F) F.GetType().Name = "MessageBoxForm").ToList()
                ' Mono's message box keeps its text in the private field msgbox_text.
                Messages.Add({Box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Box), Box.Text})
                ' Closing the box lets the MessageBox.Show call that opened it return, so the test
                ' goes on.
                Box.Close()
            Next
        End Sub
        Poll.Start()
    End Sub

    ' A test ends with no message that it did not take.
    Public Sub Dispose() Implements IDisposable.Dispose
        Poll.Stop()
        ' xUnit makes a new instance for each test and disposes it afterwards, so any message a
        ' test did not clear fails that test.
        Assert.Empty(Messages)
    End Sub

    Private Shared Function Connect() As SqlClient.SqlConnection
        ' Port 0 lets the system pick a free port; the listener is stopped at once so
        ' SqlServer.Start can bind that port.
        Dim Free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Free.Start()
        Dim Port As Integer = CType(Free.LocalEndpoint, Net.IPEndPoint).Port
        Free.Stop()
        ' Each Start keeps its own row list, so every test begins with no saved rates.
        SqlServer.Start(Port)
        Dim Builder As New SqlClient.SqlConnectionStringBuilder(ConfigurationManager.ConnectionStrings("DBWork").ConnectionString)
        ' "host,port" is SQL Server's address form; every other setting comes from the DBWork
        ' connection string.
        Builder.DataSource = "127.0.0.1," & Port
        Connect = New SqlClient.SqlConnection(Builder.ConnectionString)
        Connect.Open()
    End Function

    ' Shows frm as the start does, runs Steps once it is up and returns how it closed.
    Private Shared Function Run(ByVal frm As frmTheoDoiTyGia, ByVal Steps As Action) As DialogResult
        Dim Failure As Exception = Nothing
        AddHandler frm.Shown, Sub()
            ' Runs inside Shown, once the dialog is up; an exception is kept rather than thrown
            ' here, so the dialog still closes and Run rethrows it after ShowDialog returns.
            Try
                Steps()
            Catch ex As Exception
                Failure = ex
            End Try
            ' If Steps left the dialog open, it is closed here so that ShowDialog returns, in that
            ' case with Cancel.
            If frm.DialogResult = DialogResult.None Then frm.Close()
        End Sub
        Run = frm.ShowDialog()
        If Failure IsNot Nothing Then Throw Failure
    End Function

    ' Types an entry into the dialog and presses OK; the currencies index DonViTienTe: 0 VND, 1 USD, 2 EUR.
    Private Shared Sub Enter(ByVal frm As frmTheoDoiTyGia, ByVal NgayThang As String, ByVal Currency1 As Integer, ByVal Currency2 As Integer, ByVal GiaTri As String)
        frm.txtNgayThang.Text = NgayThang
        frm.cboCurrency1.SelectedIndex = Currency1
        frm.cboCurrency2.SelectedIndex = Currency2
        frm.txtGiaTri.Text = GiaTri
        frm.txtNguonGoc.Text = "VCB"
        frm.cmdOk.PerformClick()
    End Sub

    ' The rate that GetLastesExchangeRate gives for the pair, -1 where it leaves Value alone.
    Private Shared Function Latest(ByVal DBWork As SqlClient.SqlConnection, ByVal IDCurrency1 As Integer, ByVal IDCurrency2 As Integer) As Double
        Dim Value As Double = -1
        ' The call must report success even for a pair with no rows, which the tests expecting -1
        ' rely on.
        Assert.True(BHMSubFunctions.GetLastesExchangeRate(Value, DBWork, IDCurrency1, IDCurrency2))
        Latest = Value
    End Function

    <Fact>
    Public Sub InputModeSavesEachEntryAndStopClosesWithOk()
        Dim DBWork As SqlClient.SqlConnection = Connect()
        Dim frm As frmTheoDoiTyGia = CreateDialog(DBWork, True)
        Assert.Equal(DialogResult.OK, Run(frm, Sub()
            For Each Day As Integer In {15, 16}
                ' Enters rates 25415 and 25416 for the 15th and 16th, from index 1 to index 0; the
                ' same pair is looked up below as IDs 2 and 1.
                Enter(frm, "2026-12-" & Day, 1, 0, CStr(25400 + Day))
                ' After each saved entry the dialog is cleared: empty fields, no currency
                ' selected, and OK and Cancel both disabled.
                Assert.Equal("|||-1|-1|False|False", String.Join("|", frm.txtNgayThang.Text, frm.txtGiaTri.Text, frm.txtNguonGoc.Text,
                    frm.cboCurrency1.SelectedIndex, frm.cboCurrency2.SelectedIndex, frm.cmdOk.Enabled, frm.cmdCancel.Enabled))
            Next
            frm.cmdNone.PerformClick()
        End Sub))
        Assert.Equal({25415.0, 25416.0}, frm.Col.Select(Function(Entry) Entry.GiaTri))
        ' The later date, the 16th, wins, giving 25416.
        Assert.Equal(25416.0, Latest(DBWork, 2, 1))
    End Sub

    <Fact>
    Public Sub WithoutIsSaveInputTheEntryJoinsColUnsaved()
        Dim DBWork As SqlClient.SqlConnection = Connect()
        Dim frm As frmTheoDoiTyGia = CreateDialog(DBWork, True)
        ' With this off, the entry still joins Col but nothing reaches the database, so the pair
        ' has no rate below.
        frm.IsSaveInput = False
        Run(frm, Sub()
            Enter(frm, "2026-12-15", 1, 0, "25400")
            frm.cmdNone.PerformClick()
        End Sub)
        Assert.Equal(25400.0, frm.Col.Single().GiaTri)
        Assert.Equal(-1.0, Latest(DBWork, 2, 1))
    End Sub

    <Fact>
    Public Sub SingleModeMovesTheButtonsAndOkHandsBackTheEntry()
        Dim frm As frmTheoDoiTyGia = CreateDialog(Connect(), False)
        Assert.Equal(DialogResult.OK, Run(frm, Sub()
            Assert.False(frm.cmdNone.Visible)
            ' Cancel in Stop's spot, OK just left of it in Cancel's old one.
            Assert.Equal(frm.cmdNone.Location, frm.cmdCancel.Location)
            Assert.InRange(frm.cmdCancel.Left - frm.cmdOk.Right, 0, 20)
            Enter(frm, "2026-12-17", 2, 1, "27000")
        End Sub))
        ' OK in single mode leaves the entry in mObject unsaved, for mMain.Main to save; the
        ' currencies print as their names through BLIndex.ToString, index 2 being EUR.
        Assert.Equal("2026-12-17|EUR|USD|27000|VCB", String.Join("|", Format(frm.mObject.NgayThang, "yyyy-MM-dd"),
            frm.mObject.Currency1, frm.mObject.Currency2, frm.mObject.GiaTri, frm.mObject.NguonGoc))
        Assert.Empty(frm.Col)
    End Sub

    <Fact>
    Public Sub CancelClosesAndAddsNothing()
        Dim DBWork As SqlClient.SqlConnection = Connect()
        Dim frm As frmTheoDoiTyGia = CreateDialog(DBWork, True)
        Assert.Equal(DialogResult.Cancel, Run(frm, Sub()
            frm.cboCurrency1.SelectedIndex = 1
            frm.cmdCancel.PerformClick()
        End Sub))
        Assert.Empty(frm.Col)
        Assert.Equal(-1.0, Latest(DBWork, 2, 1))
    End Sub

    <Fact>
    Public Sub AnUnreadableDateIsRefusedAndAnEmptyOnePasses()
        Dim DBWork As SqlClient.SqlConnection = Connect()
        Dim frm As frmTheoDoiTyGia = CreateDialog(DBWork, True)
        Run(frm, Sub()
            Enter(frm, "2026-13-45", 1, 0, "25400")
            ' The refusal shows "NgayThang sai" with Col.Title as its caption; the test clears it
            ' so that Dispose does not fail.
            Assert.Equal({"NgayThang sai", frm.Col.Title}, Messages.Single())
            Messages.Clear()
            ' The dialog stays open with nothing added or saved, so the entry can be corrected.
            Assert.True(frm.Visible)
            Assert.Empty(frm.Col)
            Assert.Equal(-1.0, Latest(DBWork, 2, 1))
            ' A blank date passes and is stored as ZENLETEC_MIN_DATE.
            Enter(frm, "", 1, 0, "25400")
            frm.cmdNone.PerformClick()
        End Sub)
        Assert.Equal(ZENLETEC_MIN_DATE, frm.Col.Single().NgayThang)
    End Sub

    <Fact>
    Public Sub GetLastesExchangeRateGivesThePairsLatestDate()
        Dim DBWork As SqlClient.SqlConnection = Connect()
        ' The older date of each pair is saved last.
        For Each Row As String In {"2026-12-16|1|2|0.5", "2026-12-14|1|2|0.25", "2026-12-15|2|1|25400", "2026-12-13|2|1|25000"}
            Dim Part() As String = Row.Split("|"c)
            ' Built without a form: Save needs only the table name, DBWork and both currencies.
            Dim Entry As New BLTheoDoiTyGia(TABLE_TheDoiTyGia)
            Entry.NgayThang = CDate(Part(0))
            Entry.Currency1 = New BLData60.BLIndex(CInt(Part(1)), "")
            Entry.Currency2 = New BLData60.BLIndex(CInt(Part(2)), "")
            Entry.GiaTri = Val(Part(3))
            Entry.NguonGoc = "VCB"
            Entry.DBWork = DBWork
            Assert.True(Entry.Save())
        Next
        Assert.Equal(0.5, Latest(DBWork, 1, 2))
        Assert.Equal(25400.0, Latest(DBWork, 2, 1))
    End Sub

    <Fact>
    Public Sub GetLastesExchangeRateOnAClosedConnectionShowsTheMessageAndReturnsFalse()
        Dim DBWork As SqlClient.SqlConnection = Connect()
        DBWork.Close()
        ' A closed connection makes the call return False after showing a message; only the
        ' caption is checked.
        Assert.False(BHMSubFunctions.GetLastesExchangeRate(0, DBWork, 1, 2))
        Assert.Equal("System Options", Messages.Single()(1))
        Messages.Clear()
    End Sub
End Class
