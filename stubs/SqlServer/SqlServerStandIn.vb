' Stand-in for SQL Server, which these machines lack. It listens on a loopback port and plays the
' database FENNELIN from the CSV files in a data folder, speaking only the part of TDS that Mono's
' SqlClient uses: PRELOGIN (no encryption), LOGIN7 (any login is taken) and SQL batches.
'   SUN_GETINVOICES: the rows of invoices.csv whose InvoiceDate lies from @EFFECTIVE_FROM to
'   @EFFECTIVE_TO, inclusive.
'   SUN_GETINVOICEDETAILS: the rows of lines.csv whose InvoiceNo is @Reference.
' Any other statement is answered with an error. Every column is returned as NVARCHAR.
' Usage: mono SqlServer.exe PORT DATAFOLDER
Imports System.Globalization
Imports System.Net
Imports System.Net.Sockets
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Microsoft.VisualBasic.FileIO

Public Module SqlServerStandIn

    Private DataFolder As String

    Public Sub Main(args As String())
        DataFolder = args(1)
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Console.WriteLine("FENNELIN stand-in listening on 127.0.0.1," & args(0))
        Do
            Dim client = listener.AcceptTcpClient()
            Call New Thread(Sub() Serve(client)) With {.IsBackground = True}.Start()
        Loop
    End Sub

    Private Sub Serve(client As TcpClient)
        Using client
            Dim stream = client.GetStream()
            Try
                Do
                    Dim packetType As Byte
                    Dim message = ReadMessage(stream, packetType)
                    Select Case packetType
                        Case &H12 : Send(stream, PreloginResponse())
                        Case &H10 : Send(stream, LoginAck())
                        Case &H1 : Send(stream, RunBatch(message))
                        Case Else : Send(stream, ErrorTokens("Request type " & packetType & " is not supported."))
                    End Select
                Loop
            Catch ex As IOException
                ' The client has gone.
            End Try
        End Using
    End Sub

    ' A message is one or more packets; the last has bit 0 of its status set.
    Private Function ReadMessage(stream As Stream, ByRef packetType As Byte) As Byte()
        Dim message As New MemoryStream
        Dim header(7) As Byte
        Do
            ReadExactly(stream, header)
            packetType = header(0)
            Dim body((header(2) * 256 + header(3)) - 9) As Byte
            ReadExactly(stream, body)
            message.Write(body, 0, body.Length)
        Loop Until (header(1) And 1) = 1
        Return message.ToArray()
    End Function

    Private Sub ReadExactly(stream As Stream, buffer As Byte())
        Dim done = 0
        While done < buffer.Length
            Dim count = stream.Read(buffer, done, buffer.Length - done)
            If count = 0 Then Throw New EndOfStreamException()
            done += count
        End While
    End Sub

    ' Sends tokens as a tabular result, in packets of at most 4096 bytes.
    Private Sub Send(stream As Stream, tokens As Byte())
        Dim offset = 0
        Do
            Dim size = Math.Min(4088, tokens.Length - offset)
            Dim last = offset + size = tokens.Length
            Dim length = size + 8
            stream.Write({4, If(last, 1, 0), CByte(length \ 256), CByte(length Mod 256), 0, 0, 1, 0}, 0, 8)
            stream.Write(tokens, offset, size)
            offset += size
        Loop Until offset = tokens.Length
        stream.Flush()
    End Sub

    Private Function PreloginResponse() As Byte()
        ' VERSION at offset 11 (6 bytes), ENCRYPTION at offset 17 (1 byte: 2, not supported), end.
        Return {0, 0, 11, 0, 6, 1, 0, 17, 0, 1, &HFF, 15, 0, 0, 0, 0, 0, 2}
    End Function

    Private Function LoginAck() As Byte()
        Dim tokens As New MemoryStream
        Dim writer As New BinaryWriter(tokens)
        Dim program = "FENNELIN stand-in"
        writer.Write(CByte(&HAD))
        writer.Write(CUShort(1 + 4 + 1 + program.Length * 2 + 4))
        writer.Write(CByte(1))
        writer.Write(New Byte() {&H74, 0, 0, 4})
        WriteBVarChar(writer, program)
        writer.Write(New Byte() {15, 0, 0, 0})
        WriteDone(writer, 0, 0)
        Return tokens.ToArray()
    End Function

    Private Function RunBatch(message As Byte()) As Byte()
        Try
            ' The statement follows the ALL_HEADERS block, whose first four bytes give its length.
            Dim headersLength = BitConverter.ToInt32(message, 0)
            Dim statement = Encoding.Unicode.GetString(message, headersLength, message.Length - headersLength)
            Dim procedureCall = Regex.Match(statement, "^\s*EXEC\s+\[?(\w+)\]?(.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Dim parameters As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each parameter As Match In Regex.Matches(procedureCall.Groups(2).Value, "@(\w+)\s*=\s*'((?:[^']|'')*)'")
                parameters(parameter.Groups(1).Value) = parameter.Groups(2).Value.Replace("''", "'")
            Next
            Select Case procedureCall.Groups(1).Value.ToUpperInvariant()
                Case "SUN_GETINVOICES"
                    Dim dateFrom = ParseDate(parameters("EFFECTIVE_FROM"))
                    Dim dateTo = ParseDate(parameters("EFFECTIVE_TO"))
                    Return ResultSet("invoices.csv", "InvoiceDate", Function(value) ParseDate(value) >= dateFrom AndAlso ParseDate(value) <= dateTo)
                Case "SUN_GETINVOICEDETAILS"
                    Return ResultSet("lines.csv", "InvoiceNo", Function(value) value = parameters("Reference"))
                Case Else
                    Return ErrorTokens("The statement is not supported: " & statement)
            End Select
        Catch ex As Exception
            Return ErrorTokens(ex.Message)
        End Try
    End Function

    Private Function ParseDate(value As String) As Date
        Return Date.Parse(value, CultureInfo.InvariantCulture).Date
    End Function

    ' The rows of a data file whose column fits the filter, all columns as NVARCHAR.
    Private Function ResultSet(fileName As String, column As String, filter As Func(Of String, Boolean)) As Byte()
        Dim tokens As New MemoryStream
        Dim writer As New BinaryWriter(tokens)
        Using parser As New TextFieldParser(Path.Combine(DataFolder, fileName))
            parser.SetDelimiters(",")
            Dim names = parser.ReadFields()
            Dim filterIndex = Array.IndexOf(names, column)
            writer.Write(CByte(&H81))
            writer.Write(CUShort(names.Length))
            For Each name In names
                writer.Write(0UI)
                writer.Write(CUShort(1))
                writer.Write(CByte(&HE7))
                writer.Write(CUShort(8000))
                writer.Write(New Byte() {9, 4, &HD0, 0, &H34})
                WriteBVarChar(writer, name)
            Next
            Dim rowCount = 0
            While Not parser.EndOfData
                Dim fields = parser.ReadFields()
                If filter(fields(filterIndex)) Then
                    writer.Write(CByte(&HD1))
                    For Each field In fields
                        writer.Write(CUShort(field.Length * 2))
                        writer.Write(Encoding.Unicode.GetBytes(field))
                    Next
                    rowCount += 1
                End If
            End While
            WriteDone(writer, &H10, rowCount)
        End Using
        Return tokens.ToArray()
    End Function

    Private Function ErrorTokens(text As String) As Byte()
        Dim tokens As New MemoryStream
        Dim writer As New BinaryWriter(tokens)
        Dim server = "FENNELIN"
        writer.Write(CByte(&HAA))
        writer.Write(CUShort(4 + 1 + 1 + 2 + text.Length * 2 + 1 + server.Length * 2 + 1 + 4))
        writer.Write(50000)
        writer.Write(CByte(1))
        writer.Write(CByte(16))
        writer.Write(CUShort(text.Length))
        writer.Write(Encoding.Unicode.GetBytes(text))
        WriteBVarChar(writer, server)
        WriteBVarChar(writer, "")
        writer.Write(1)
        WriteDone(writer, 2, 0)
        Return tokens.ToArray()
    End Function

    Private Sub WriteBVarChar(writer As BinaryWriter, text As String)
        writer.Write(CByte(text.Length))
        writer.Write(Encoding.Unicode.GetBytes(text))
    End Sub

    Private Sub WriteDone(writer As BinaryWriter, status As UShort, rowCount As Long)
        writer.Write(CByte(&HFD))
        writer.Write(status)
        writer.Write(CUShort(0))
        writer.Write(rowCount)
    End Sub

End Module
