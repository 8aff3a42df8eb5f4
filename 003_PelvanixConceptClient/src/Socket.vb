Imports System
Imports Microsoft.VisualBasic
Imports System.Net.Sockets
Imports System.Net

Imports DevExpress.Xpo
Imports DevExpress.Xpo.DB
Imports DevExpress.Xpo.XtraData
Imports DevExpress.Data.Filtering

Imports Pelvanix.Concept.Objects
Imports System.Threading
Imports System.Text

Public Class StateObject
    ' Client socket.
    Public workSocket As Socket = Nothing
    ' Size of receive buffer.
    Public Const BufferSize As Integer = 1024
    ' Receive buffer.
    Public buffer(BufferSize) As Byte
    ' Received data string.
    Public sb As New StringBuilder
    ' Keeps a UTF-8 character whose bytes span two reads.
    Public decoder As Decoder = Encoding.UTF8.GetDecoder
End Class


Public Class AsynchronousSocketListener


    ' Thread signal.  
    Public Shared allDone As New ManualResetEvent(False)

    Public Sub New()
    End Sub

    Public Shared data As String = Nothing

    Public Shared Sub StartListening()


        ' Data buffer for incoming data.
        Dim bytes As [Byte]() = New [Byte](1024) {}

        ' Establish the local endpoint for the socket.
        Dim ipHostInfo As IPHostEntry = Dns.Resolve(Dns.GetHostName)
        Dim ipAddress As IPAddress = ipHostInfo.AddressList(0)
        ' App.config may name the address to listen on, under this class's full name.
        Dim ipSetting As String = System.Configuration.ConfigurationSettings.AppSettings("Pelvanix.Concept.Client.AsynchronousSocketListener")
        If Not ipSetting Is Nothing Then ipAddress = IPAddress.Parse(ipSetting)
        Dim localEndPoint As New IPEndPoint(ipAddress, 11000)

        ' Create a TCP/IP socket.
        Dim listener As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)

        ' Bind the socket to the local endpoint and 
        ' listen for incoming connections.
        Try
            listener.Bind(localEndPoint)
            listener.Listen(100)

            While True
                ' Set the event to nonsignaled state.
                allDone.Reset()

                ' Start an asynchronous socket to listen for connections.
                Console.WriteLine("Waiting for a connection...")
                listener.BeginAccept(New AsyncCallback(AddressOf AcceptCallback), listener)

                ' Wait until a connection is made before continuing.
                allDone.WaitOne()
            End While

        Catch e As Exception
            Console.WriteLine(e.ToString)
        End Try

        Console.WriteLine(vbCr + "Press ENTER to continue...")
        Console.Read()

    End Sub 'StartListening 

    Public Shared Sub AcceptCallback(ByVal ar As IAsyncResult)

        ' Signal the main thread to continue.
        allDone.Set()

        ' Get the socket that handles the client request.
        Dim listener As Socket = DirectCast(ar.AsyncState, Socket)
        Dim handler As Socket = listener.EndAccept(ar)

        ' Create the state object.
        Dim state As New StateObject
        state.workSocket = handler
        handler.BeginReceive(state.buffer, 0, StateObject.BufferSize, 0, _
            New AsyncCallback(AddressOf ReadCallback), state)

    End Sub 'AcceptCallback

    Public Shared Sub ReadCallback(ByVal ar As IAsyncResult)
        Dim content As String = String.Empty
        ' Retrieve the state object and the handler socket
        ' from the asynchronous state object.
        Dim state As StateObject = CType(ar.AsyncState, StateObject)
        Dim handler As Socket = state.workSocket

        Try
            ' Read data from the client socket. 
            Dim bytesRead As Integer = handler.EndReceive(ar)

            If bytesRead > 0 Then
                ' There  might be more data, so store the data received so far.
                Dim chars(StateObject.BufferSize) As Char
                state.sb.Append(chars, 0, state.decoder.GetChars(state.buffer, 0, bytesRead, chars, 0))
                content = state.sb.ToString
                If (content.IndexOf("<EOF>") > -1) Then
                    ProcessCall(handler, content)

                Else
                    ' Not all data received. Get more.
                    handler.BeginReceive(state.buffer, 0, StateObject.BufferSize, 0, _
                    New AsyncCallback(AddressOf ReadCallback), state)
                End If
            Else
                ProcessCall(handler, state.sb.ToString)

            End If
        Catch e As Exception
            Console.WriteLine(e.ToString)
        End Try
    End Sub 'ReadCallback

    Private Shared Sub Send(ByVal handler As Socket, ByVal data As String)
        ' Convert the string data to byte data using UTF-8 encoding.
        Dim byteData As Byte() = Encoding.UTF8.GetBytes(data)

        ' Begin sending the data to the remote device.
        handler.BeginSend(byteData, 0, byteData.Length, 0, _
            New AsyncCallback(AddressOf SendCallback), handler)

    End Sub 'Send

    Private Shared Sub SendCallback(ByVal ar As IAsyncResult)

        Try
            ' Retrieve the socket from the state object.
            Dim handler As Socket = DirectCast(ar.AsyncState, Socket)

            ' Complete sending the data to the remote device.
            Dim bytesSent As Integer = handler.EndSend(ar)
            Console.WriteLine("Sent {0} bytes to client.", bytesSent)

            handler.Shutdown(SocketShutdown.Both)
            handler.Close()


        Catch e As Exception
            Console.WriteLine(e.ToString)
        End Try

    End Sub 'SendCallback


    Private Shared Sub ProcessCall(ByRef handler As Socket, ByVal content As String)
        Dim Result As New StringBuilder
        Try
            If content.IndexOf("<FUNCTION>GuestList") > -1 Then

                Dim idx1 As Integer = content.IndexOf("<PARAMS>")
                Dim idx2 As Integer = content.IndexOf("</PARAMS>")
                Dim condition As String = content.Substring(idx1 + 8, idx2 - idx1 - 8)

                Dim ada As XpoXtraDataAdapter
                ada = New XpoXtraDataAdapter(Repository.GuestCollection)
                ada.RowFilter = condition

                Dim CurCount, MaxCount As Integer
                MaxCount = 10
                CurCount = 0
                Result.Append("<GuestCollection>")
                For Each guest As Objects.Guests.Guest In ada
                    CurCount += 1
                    Result.Append(guest.ToXmlLight)
                    If CurCount = MaxCount Then
                        Exit For
                    End If
                Next
                Result.Append("</GuestCollection>")
                Send(handler, Result.ToString)


            ElseIf content.IndexOf("<FUNCTION>GuestDetail") > -1 Then
                Dim idx1 As Integer = content.IndexOf("<PARAMS>")
                Dim idx2 As Integer = content.IndexOf("</PARAMS>")
                Dim guestOid As String = content.Substring(idx1 + 8, idx2 - idx1 - 8)
                Dim myGuest As Objects.Guests.Guest = CType(Repository.GuestCollection.Lookup(guestOid), Objects.Guests.Guest)
                Send(handler, myGuest.ToXml())


            ElseIf content.IndexOf("<FUNCTION>SaveGuest") > -1 Then
                Dim idx1 As Integer = content.IndexOf("<PARAMS>")
                Dim idx2 As Integer = content.IndexOf("</PARAMS>")
                Dim guestXml As String = content.Substring(idx1 + 8, idx2 - idx1 - 8)

                Dim myGuest As New Objects.Guests.Guest(guestXml)
                If myGuest.Oid.ToString = Guid.Empty.ToString Then
                    myGuest.Save()
                Else
                    myGuest = CType(Repository.GuestCollection.Lookup(myGuest.Oid), Objects.Guests.Guest)
                    myGuest.FromXml(guestXml)
                    myGuest.Save()
                End If

                Send(handler, "<MSG>OK</MSG>")
            Else
                Send(handler, "<MSG>Error!</MSG>")
            End If


        Catch ex As Exception
            Send(handler, "<MSG>Error!</MSG>")
        End Try

    End Sub
End Class
