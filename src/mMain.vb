''' <summary>
''' The program's start: opens DBWork and shows the exchange-rate dialog. With /single on the command
''' line the dialog takes one entry, saved here when it closes with OK; else it keeps adding entries.
''' </summary>
Module mMain
    Public Sub Main()
        Dim DBWork As New SqlClient.SqlConnection(ConfigurationManager.ConnectionStrings("DBWork").ConnectionString)
        DBWork.Open()
        Dim InputData As Boolean = Not Environment.GetCommandLineArgs().Contains("/single")
        Dim frm As frmTheoDoiTyGia = CreateDialog(DBWork, InputData)
        If frm.ShowDialog() = DialogResult.OK AndAlso Not InputData Then frm.mObject.Save()
        DBWork.Close()
    End Sub
    ''' <summary>
    ''' Joins the dialog to a new Col on DBWork and to the currencies of the setting DonViTienTe
    ''' ("ID=Name;..."), with a fresh entry shown in it.
    ''' </summary>
    Friend Function CreateDialog(ByVal DBWork As SqlClient.SqlConnection, ByVal InputData As Boolean) As frmTheoDoiTyGia
        Dim Col As New BLColTheoDoiTyGia
        Col.TableName = TABLE_TheDoiTyGia
        Col.Title = "Theo dõi tỷ giá"
        Col.DBWork = DBWork
        Dim ColDonViTienTe As New BLData60.BLColIndex
        For Each Item As String In ConfigurationManager.AppSettings("DonViTienTe").Split(";"c)
            Dim Part() As String = Item.Split("="c)
            ColDonViTienTe.Add(New BLData60.BLIndex(CInt(Part(0)), Part(1)))
        Next
        Dim frm As New frmTheoDoiTyGia
        frm.Col = Col
        frm.ColDonViTienTe = ColDonViTienTe
        frm.InputData = InputData
        frm.IsSaveInput = True
        frm.mObject = New BLTheoDoiTyGia(Col.TableName)
        frm.mObject.DBWork = Col.DBWork
        frm.mObject.Title = Col.Title
        frm.PrepareControls()
        frm.mObject.SetControlToObject(frm)
        frm.mObject.ShowObject()
        CreateDialog = frm
    End Function
End Module
