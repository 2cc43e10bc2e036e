' Stand-in for SQL Server, which can't be had here: not SQL Server. It speaks just the TDS that
' Mono's SqlClient sends (PRELOGIN, LOGIN7 with integrated security, sp_executesql), accepts every login
' without checking it (it stands in for Windows sign-in too), and hands each query to SQLite.
' Usage: SqlServer <folder of the <database>.db files> [port, 1433 if not given]
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports Microsoft.Data.Sqlite

Module Servidor
    Private carpeta As String

    Sub Main(args As String())
        carpeta = args(0)
        Dim oyente As New TcpListener(IPAddress.Loopback, If(args.Length > 1, CInt(args(1)), 1433))
        oyente.Start()
        Do
            Dim cliente = oyente.AcceptTcpClient()
            Call New Thread(Sub() Atender(cliente)) With {.IsBackground = True}.Start()
        Loop
    End Sub

    'One connection: PRELOGIN, LOGIN7, then queries until the client leaves.
    Private Sub Atender(cliente As TcpClient)
        Dim base As SqliteConnection = Nothing
        Try
            Using red = cliente.GetStream()
                Do
                    Dim tipo As Byte
                    Dim mensaje = Leer(red, tipo)
                    Dim respuesta As New MemoryStream
                    Dim w As New BinaryWriter(respuesta)
                    Select Case tipo
                        Case &H12 'PRELOGIN: VERSION and ENCRYPTION (not supported)
                            w.Write(New Byte() {0, 0, 11, 0, 6, 1, 0, 17, 0, 1, &HFF, 16, 0, 0, 0, 0, 0, 2})
                        Case &H10 'LOGIN7: the database's offset and length in characters at bytes 68 and 70
                            Dim nombre = Encoding.Unicode.GetString(mensaje, BitConverter.ToUInt16(mensaje, 68), BitConverter.ToUInt16(mensaje, 70) * 2)
                            Dim archivo = Path.Combine(carpeta, nombre & ".db")
                            If File.Exists(archivo) Then
                                base = New SqliteConnection("Data Source=" & archivo)
                                base.Open()
                                w.Write(New Byte() {&HE3, 8, 0, 7, 5, 9, 4, &HD0, 0, &H34, 0}) 'ENVCHANGE: the collation, for the parameters
                                Dim programa = Encoding.Unicode.GetBytes("SqlServer")
                                w.Write(CByte(&HAD)) : w.Write(CUShort(10 + programa.Length))
                                w.Write(New Byte() {1, &H74, 0, 0, 4, programa.Length \ 2}) : w.Write(programa)
                                w.Write(New Byte() {16, 0, 0, 0})
                                Fin(w, 0, 0)
                            Else
                                EnviarError(w, 4060, 11, "Cannot open database """ & nombre & """ requested by the login. The login failed.")
                            End If
                        Case &H3 'RPC sp_executesql: ALL_HEADERS (its length in its first 4 bytes), ProcID and flags,
                            'then NVARCHAR parameters: the text, the declarations, then each value by name
                            Dim pos = BitConverter.ToInt32(mensaje, 0) + 6
                            Dim comando = base.CreateCommand()
                            Dim n = 0
                            While pos < mensaje.Length
                                Dim nombre = Encoding.Unicode.GetString(mensaje, pos + 1, mensaje(pos) * 2)
                                pos += mensaje(pos) * 2 + 10
                                Dim valor = Encoding.Unicode.GetString(mensaje, pos + 2, BitConverter.ToUInt16(mensaje, pos))
                                pos += 2 + BitConverter.ToUInt16(mensaje, pos)
                                If n = 0 Then comando.CommandText = valor Else If n > 1 Then comando.Parameters.AddWithValue(nombre, valor)
                                n += 1
                            End While
                            Try
                                Using lector = comando.ExecuteReader()
                                    Filas(w, lector)
                                End Using
                            Catch ex As SqliteException
                                EnviarError(w, ex.SqliteErrorCode, 16, ex.Message)
                            End Try
                    End Select
                    Enviar(red, respuesta.ToArray())
                Loop
            End Using
        Catch ex As IOException
            'The client closed the connection.
        Finally
            base?.Dispose()
        End Try
    End Sub

    'COLMETADATA with every column as NVARCHAR, a ROW token per row, and DONE with the row count.
    Private Sub Filas(w As BinaryWriter, lector As SqliteDataReader)
        Dim cuenta As Long = 0
        w.Write(CByte(&H81)) : w.Write(CUShort(lector.FieldCount))
        For i = 0 To lector.FieldCount - 1
            w.Write(0) : w.Write(CUShort(1))
            w.Write(New Byte() {&HE7, &H40, &H1F, 9, 4, &HD0, 0, &H34})
            Dim nombre = Encoding.Unicode.GetBytes(lector.GetName(i))
            w.Write(CByte(nombre.Length \ 2)) : w.Write(nombre)
        Next
        While lector.Read()
            w.Write(CByte(&HD1))
            For i = 0 To lector.FieldCount - 1
                If lector.IsDBNull(i) Then
                    w.Write(UShort.MaxValue)
                Else
                    Dim valor = Encoding.Unicode.GetBytes(lector.GetString(i))
                    w.Write(CUShort(valor.Length)) : w.Write(valor)
                End If
            Next
            cuenta += 1
        End While
        Fin(w, &H10, cuenta)
    End Sub

    Private Sub EnviarError(w As BinaryWriter, numero As Integer, clase As Byte, texto As String)
        Dim mensaje = Encoding.Unicode.GetBytes(texto)
        w.Write(CByte(&HAA)) : w.Write(CUShort(14 + mensaje.Length))
        w.Write(numero) : w.Write(CByte(1)) : w.Write(clase)
        w.Write(CUShort(mensaje.Length \ 2)) : w.Write(mensaje)
        w.Write(CByte(0)) : w.Write(CByte(0)) : w.Write(0)
        Fin(w, 2, 0)
    End Sub

    'DONE token.
    Private Sub Fin(w As BinaryWriter, estado As UShort, cuenta As Long)
        w.Write(CByte(&HFD)) : w.Write(estado) : w.Write(CUShort(0)) : w.Write(cuenta)
    End Sub

    'A whole message, across as many packets as it takes.
    Private Function Leer(red As Stream, ByRef tipo As Byte) As Byte()
        Dim mensaje As New MemoryStream
        Dim cabecera(7) As Byte
        Do
            red.ReadExactly(cabecera)
            tipo = cabecera(0)
            Dim datos(cabecera(2) * 256 + cabecera(3) - 9) As Byte
            red.ReadExactly(datos)
            mensaje.Write(datos)
        Loop Until (cabecera(1) And 1) = 1
        Return mensaje.ToArray()
    End Function

    'A reply, in packets of type 4 of at most 4096 bytes.
    Private Sub Enviar(red As Stream, datos As Byte())
        Dim pos = 0
        Do
            Dim n = Math.Min(4088, datos.Length - pos)
            Dim ultimo = If(pos + n = datos.Length, 1, 0)
            red.Write(New Byte() {4, ultimo, (n + 8) >> 8, (n + 8) And 255, 0, 0, 1, 0})
            red.Write(datos, pos, n)
            pos += n
        Loop While pos < datos.Length
    End Sub
End Module
