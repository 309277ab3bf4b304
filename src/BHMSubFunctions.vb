Imports System.Windows.Forms

Public Class BHMSubFunctions
    Private Const Title As String = "System Options"
    ''' <summary>
    ''' Sets Value to the rate of the pair's latest entry, leaving it as it is when the pair has none,
    ''' and returns True once the procedure runs without throwing; after an exception the message is
    ''' shown and the unset result stays False.
    ''' </summary>
    Public Shared Function GetLastesExchangeRate(ByRef Value As Double, ByRef SQLOpen As System.Data.SqlClient.SqlConnection, ByRef IDCurrency1 As Integer, ByRef IDCurrency2 As Integer) As Boolean
        Try


            Dim cmd As New SqlClient.SqlCommand
            cmd.CommandText = "DATA_CHTheoDoiTyGia_LoadLastes"
            cmd.Connection = SQLOpen
            ' CommandText is read as a procedure name, not as SQL text.
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@IDCurrency1", IDCurrency1)
            cmd.Parameters.AddWithValue("@IDCurrency2", IDCurrency2)
            Dim reader As SqlClient.SqlDataReader
            reader = cmd.ExecuteReader()
            If reader.Read() Then Value = reader.GetDouble(0)
            reader.Close()
            GetLastesExchangeRate = True


        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
