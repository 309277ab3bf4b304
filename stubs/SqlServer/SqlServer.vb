''' <summary>
''' A stand-in for SQL Server, which these machines cannot run. It listens on 127.0.0.1 and speaks just
''' enough TDS 7.4 for System.Data.SqlClient under Mono: PRELOGIN, LOGIN7 (any login) and RPC calls of
''' DATA_CHTheoDoiTyGia_Insert, whose rows it keeps in memory, and DATA_CHTheoDoiTyGia_LoadLastes.
''' </summary>
Public Module SqlServer
    Public Sub Main(ByVal args() As String)
        Dim Port As Integer = If(args.Length > 0, CInt(args(0)), 1433)
        Start(Port)
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & Port)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>
    ''' Listens on 127.0.0.1:Port in the background, each connection on its own thread, all of them on
    ''' the same rows.
    ''' </summary>
    Public Sub Start(ByVal Port As Integer)
        ' NgayThang, IDCurrency1, IDCurrency2, GiaTri, NguonGoc of each inserted row, oldest first.
        Dim Rows As New List(Of Object())
        Dim Listener As New TcpListener(IPAddress.Loopback, Port)
        Listener.Start()
        RunInBackground(Sub()
                            Do
                                Dim Client As TcpClient = Listener.AcceptTcpClient()
                                RunInBackground(Sub() Serve(Client, Rows))
                            Loop
                        End Sub)
    End Sub

    Private Sub RunInBackground(ByVal Work As Threading.ThreadStart)
        Dim T As New Threading.Thread(Work)
        T.IsBackground = True
        T.Start()
    End Sub

    Private Sub Serve(ByVal Client As TcpClient, ByVal Rows As List(Of Object()))
        Try
            Dim Stream As NetworkStream = Client.GetStream()
            Dim Reader As New BinaryReader(Stream)
            Do
                Dim Message As New MemoryStream
                Dim Header() As Byte
                Do
                    Header = Reader.ReadBytes(8)
                    If Header.Length < 8 Then Exit Sub
                    Message.Write(Reader.ReadBytes(Header(2) * 256 + Header(3) - 8), 0, Header(2) * 256 + Header(3) - 8)
                Loop Until (Header(1) And 1) = 1
                Dim Reply() As Byte
                Select Case Header(0)
                    Case &H12 ' PRELOGIN: VERSION, ENCRYPTION not supported, INSTOPT, THREADID, MARS off
                        Reply = HexBytes("00001A0006 0100200001 0200210001 0300220000 0400220001 FF 0E0000000000 02 00 00")
                    Case &H10 ' LOGIN7: LOGINACK, ENVCHANGE database, ENVCHANGE collation, DONE
                        Reply = HexBytes("AD0C00 01 74000004 015300 0E000000 E30500 01 016D00 00 " &
                                         "E30800 07 050904D00034 00 FD 0000 0000 0000000000000000")
                    Case &H3
                        Reply = Execute(New BinaryReader(New MemoryStream(Message.ToArray()), Encoding.Unicode), Rows)
                    Case Else
                        Exit Sub
                End Select
                Dim Packet As New MemoryStream
                Packet.Write({4, 1, CByte((Reply.Length + 8) \ 256), CByte((Reply.Length + 8) Mod 256), 0, 0, 1, 0}, 0, 8)
                Packet.Write(Reply, 0, Reply.Length)
                Stream.Write(Packet.ToArray(), 0, CInt(Packet.Length))
            Loop
        Catch ex As Exception
            Console.WriteLine("connection dropped: " & ex.Message)
        Finally
            Client.Close()
        End Try
    End Sub

    Private Function HexBytes(ByVal Hex As String) As Byte()
        Hex = Hex.Replace(" ", "")
        Return Enumerable.Range(0, Hex.Length \ 2).Select(Function(i) Convert.ToByte(Hex.Substring(i * 2, 2), 16)).ToArray()
    End Function

    ''' <summary>
    ''' Decodes one RPC request, prints it, runs the procedure and returns its reply.
    ''' </summary>
    Private Function Execute(ByVal Request As BinaryReader, ByVal Rows As List(Of Object())) As Byte()
        Request.ReadBytes(Request.ReadInt32() - 4) ' ALL_HEADERS
        Dim Procedure As New String(Request.ReadChars(Request.ReadUInt16()))
        Request.ReadUInt16() ' option flags
        Dim Parameters As New Dictionary(Of String, Object)
        While Request.BaseStream.Position < Request.BaseStream.Length
            Dim Name As New String(Request.ReadChars(Request.ReadByte()))
            Request.ReadByte() ' status
            Dim Value As Object = Nothing
            Select Case Request.ReadByte()
                Case &H26 ' INTN
                    Request.ReadByte()
                    If Request.ReadByte() > 0 Then Value = Request.ReadInt32()
                Case &H6D ' FLTN
                    Request.ReadByte()
                    If Request.ReadByte() > 0 Then Value = Request.ReadDouble()
                Case &H6F ' DATETIMN: days since 1900-01-01, then 1/300 s
                    Request.ReadByte()
                    If Request.ReadByte() > 0 Then Value = New Date(1900, 1, 1).AddDays(Request.ReadInt32()).AddMilliseconds(Request.ReadInt32() * 10 / 3)
                Case &HE7 ' NVARCHAR
                    Request.ReadBytes(7) ' max length, collation
                    Dim Length As Integer = Request.ReadUInt16()
                    If Length <> &HFFFF Then Value = Encoding.Unicode.GetString(Request.ReadBytes(Length))
                Case Else
                    Throw New NotSupportedException("parameter type of " & Name)
            End Select
            Parameters(Name) = Value
        End While
        Console.WriteLine(Procedure & " " & String.Join(", ", Parameters.Select(Function(P) P.Key & "=" & Convert.ToString(P.Value))))

        Dim Reply As New BinaryWriter(New MemoryStream, Encoding.Unicode)
        SyncLock Rows
            Select Case Procedure
                Case "DATA_CHTheoDoiTyGia_Insert"
                    Rows.Add({Parameters("@NgayThang"), Parameters("@IDCurrency1"), Parameters("@IDCurrency2"), Parameters("@GiaTri"), Parameters("@NguonGoc")})
                Case "DATA_CHTheoDoiTyGia_LoadLastes"
                    ' COLMETADATA: one nullable float column GiaTri
                    Reply.Write(HexBytes("81 0100 00000000 0100 6D08 06"))
                    Reply.Write("GiaTri".ToCharArray())
                    Dim Latest() As Object = Nothing
                    For Each Row As Object() In Rows
                        If Row(1).Equals(Parameters("@IDCurrency1")) AndAlso Row(2).Equals(Parameters("@IDCurrency2")) AndAlso
                           (Latest Is Nothing OrElse CDate(Row(0)) >= CDate(Latest(0))) Then Latest = Row
                    Next
                    If Latest IsNot Nothing Then
                        Reply.Write(HexBytes("D1 08"))
                        Reply.Write(CDbl(Latest(3)))
                    End If
                    ' DONEINPROC with its row count
                    Reply.Write(HexBytes("FF 1000 C100"))
                    Reply.Write(CLng(If(Latest Is Nothing, 0, 1)))
                Case Else
                    Throw New NotSupportedException(Procedure)
            End Select
        End SyncLock
        ' RETURNSTATUS 0, then DONEPROC
        Reply.Write(HexBytes("79 00000000 FE 0000 0000 0000000000000000"))
        Return CType(Reply.BaseStream, MemoryStream).ToArray()
    End Function
End Module
