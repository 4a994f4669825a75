' A stand-in for SQL Server: it answers the TDS protocol as far as Mono's SqlClient uses it and runs each
' batch's SQL on an in-memory SQLite database, filled at start from the script named on its command line.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports Mono.Data.Sqlite

''' <summary>
''' Serves each loopback client on port 1433 on its own thread, joining packets until the
''' end-of-message bit and replying in packets of at most 4096 bytes; one SQLite connection, locked
''' per batch, serves all threads.
''' </summary>
Module SqlServer
	Dim Db As SqliteConnection

	<SqliteFunction(Name:="year", Arguments:=1, FuncType:=FunctionType.Scalar)>
	Class YearFunction
		Inherits SqliteFunction

		Public Overrides Function Invoke(ByVal args() As Object) As Object
			Return CDate(args(0)).Year
		End Function
	End Class

	Sub Main(ByVal args() As String)
		SqliteFunction.RegisterFunction(GetType(YearFunction))
		Db = New SqliteConnection("Data Source=:memory:")
		Db.Open()
		Call New SqliteCommand(File.ReadAllText(args(0)), Db).ExecuteNonQuery()
		Dim listener As New TcpListener(IPAddress.Loopback, 1433)
		listener.Start()
		Do
			Dim client As TcpClient = listener.AcceptTcpClient()
			Call New Thread(Sub() Serve(client)).Start()
		Loop
	End Sub

	' Reads each message of one client and answers it, until the client goes.
	Sub Serve(ByVal client As TcpClient)
		Dim stream As NetworkStream = client.GetStream()
		Try
			Do
				Dim head(7) As Byte
				Dim message As New MemoryStream()
				Do
					ReadFull(stream, head)
					Dim body(head(2) * 256 + head(3) - 9) As Byte
					ReadFull(stream, body)
					message.Write(body, 0, body.Length)
				Loop Until (head(1) And 1) = 1
				Dim answer As New MemoryStream()
				Dim writer As New BinaryWriter(answer, Encoding.Unicode)
				Select Case head(0)
					Case 18 ' PRELOGIN: VERSION, and ENCRYPTION = 2 (not supported)
						writer.Write(New Byte() {0, 0, 11, 0, 6, 1, 0, 17, 0, 1, &HFF, 16, 0, 0, 0, 0, 0, 2})
					Case 16 ' LOGIN7
						' Any LOGIN7 is accepted without checking user or password, unlike SQL
						' Server, which rejects bad credentials.
						writer.Write(New Byte() {&HAD, 28, 0, 1, &H74, 0, 0, 4})
						WriteName(writer, "SqlServer")
						writer.Write(0)
						WriteDone(writer, 0, 0)
					Case 1 ' SQLBatch
						RunBatch(writer, message.ToArray())
				End Select
				Dim data As Byte() = answer.ToArray()
				Dim sent As Integer = 0
				Do While sent < data.Length
					Dim size As Integer = Math.Min(4088, data.Length - sent)
					Dim last As Integer = If(sent + size = data.Length, 1, 0)
					stream.Write(New Byte() {4, last, (size + 8) >> 8, (size + 8) And 255, 0, 0, 1, 0}, 0, 8)
					stream.Write(data, sent, size)
					sent += size
				Loop
			Loop
		Catch
		Finally
			client.Close()
		End Try
	End Sub

	Sub ReadFull(ByVal stream As Stream, ByVal buffer() As Byte)
		Dim done As Integer = 0
		Do While done < buffer.Length
			Dim count As Integer = stream.Read(buffer, done, buffer.Length - done)
			If count = 0 Then Throw New EndOfStreamException()
			done += count
		Loop
	End Sub

	' Answers the rows of the batch's SQL: integer columns as INTN, the rest as NVARCHAR.
	Sub RunBatch(ByVal writer As BinaryWriter, ByVal message() As Byte)
		Dim headers As Integer = BitConverter.ToInt32(message, 0)
		Dim sql As String = Encoding.Unicode.GetString(message, headers, message.Length - headers)
		Dim rows As Long = 0
		SyncLock Db
			' Batch text runs as SQLite SQL, not as T-SQL the way SQL Server runs it.
			Using reader As SqliteDataReader = New SqliteCommand(sql, Db).ExecuteReader()
				Dim ints(reader.FieldCount - 1) As Boolean
				writer.Write(CByte(&H81))
				writer.Write(CShort(reader.FieldCount))
				For i As Integer = 0 To reader.FieldCount - 1
					ints(i) = reader.GetFieldType(i) Is GetType(Integer) Or reader.GetFieldType(i) Is GetType(Long)
					writer.Write(0)
					writer.Write(CShort(1))
					If ints(i) Then writer.Write(New Byte() {&H26, 4}) Else writer.Write(New Byte() {&HE7, &H40, &H1F, 9, 4, &HD0, 0, &H34})
					WriteName(writer, reader.GetName(i))
				Next
				Do While reader.Read()
					rows += 1
					writer.Write(CByte(&HD1))
					For i As Integer = 0 To reader.FieldCount - 1
						Dim value As Object = reader.GetValue(i)
						If IsDBNull(value) Then
							If ints(i) Then writer.Write(CByte(0)) Else writer.Write(CShort(-1))
						ElseIf ints(i) Then
							writer.Write(CByte(4))
							writer.Write(CInt(value))
						Else
							Dim text As String = value.ToString()
							writer.Write(CShort(text.Length * 2))
							writer.Write(text.ToCharArray())
						End If
					Next
				Loop
			End Using
		End SyncLock
		WriteDone(writer, &H10, rows)
	End Sub

	Sub WriteName(ByVal writer As BinaryWriter, ByVal name As String)
		writer.Write(CByte(name.Length))
		writer.Write(name.ToCharArray())
	End Sub

	Sub WriteDone(ByVal writer As BinaryWriter, ByVal status As Short, ByVal rows As Long)
		writer.Write(CByte(&HFD))
		writer.Write(status)
		writer.Write(CShort(0))
		writer.Write(rows)
	End Sub
End Module
