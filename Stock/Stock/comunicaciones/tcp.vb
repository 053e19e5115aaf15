' Sends one ASCII text message to a TCP host and returns the host's reply as a string, or text
' starting with "Error:" when connecting or using the stream fails. Each call creates its own
' TcpClient and closes it in the Finally block on every path, so no connection state carries over
' between calls.
Imports System.IO
Imports System.Net.Sockets

Imports System.Text
Namespace Stock.comunicaciones
Public Class Tcp

    Public Function MensajeTcp(ByVal Ip As String, ByVal port As String, ByVal Envio As String, ByVal tc As Integer, ByVal tco As Integer)
        Dim clientSocket = New TcpClient()
        Dim retorno As String
        Try
            If Trim(Envio) = Nothing Then

            Else
                ' Both timeouts are in milliseconds: tc limits the write and tco the read, so a
                ' host that never answers makes Read throw, and the Catch returns the exception
                ' text.
                clientSocket.SendTimeout = tc
                clientSocket.ReceiveTimeout = tco
                clientSocket.Connect(Ip, port)


                Dim networkStream As NetworkStream = clientSocket.GetStream()
                If networkStream.CanWrite = True And networkStream.CanRead Then
                    Dim sendBytes As [Byte]() = Encoding.ASCII.GetBytes(Envio)
                    networkStream.Write(sendBytes, 0, sendBytes.Length)

                    ' Only the bytes the read actually filled are decoded.
                    Dim bytes(clientSocket.ReceiveBufferSize) As Byte
                    Dim leidos As Integer = networkStream.Read(bytes, 0, CInt(clientSocket.ReceiveBufferSize))

                    Dim rec As String = System.Text.Encoding.ASCII.GetString(bytes, 0, leidos)
                    ' If the reply equals this exact literal, retorno is never assigned and the
                    ' caller receives Nothing, which is also the result for a blank Envio.
                    If rec <> """Aknowloedge" Then
                        retorno = rec
                    End If

                Else
                    If networkStream.CanRead = False Then
                        retorno = "Error:You can not write data to this stream" & vbCrLf
                        clientSocket.Close()
                    Else
                        If networkStream.CanWrite = False Then
                            retorno = "Error:You can not read data from this stream" & vbCrLf
                            clientSocket.Close()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception

            retorno = "Error:" & ex.ToString & vbCrLf
        Finally
            clientSocket.Close()
        End Try


        Return retorno
    End Function

End Class
End Namespace
