' Implements an FTP client directly over TCP sockets, with optional progress text sent to an
' overridable trace object. A caller first supplies the server and credentials, then calls login,
' which opens the control connection, authenticates and records the server system type. Every
' later command goes through sendCommand and readLine and is judged by the three-digit code at the
' start of the reply. Each listing or file transfer first gets a passive-mode data socket from
' createDataSocket, then issues the command, moves the bytes and reads the closing reply. Nearly
' every public operation refuses to run until login has succeeded.
Namespace PD_WinInternet

    ''' <summary>
    ''' Base trace sink whose trace method does nothing; a subclass overrides trace to receive
    ''' commands, replies and progress dots, and passes itself to setTraceObject.
    ''' </summary>
    Public Class PD_WinTraceObject
        Public Sub New()
        End Sub
        ''' <summary>
        ''' Receives each non-empty text fragment that postTrace forwards, in the order the client
        ''' produces them.
        ''' </summary>
        Public Overridable Sub trace(ByVal str As String)
        End Sub
    End Class

    ''' <summary>
    ''' Holds one control connection and its login state, so calls on one instance must run one at a
    ''' time because they share the socket and the receive buffer.
    ''' </summary>
    Public Class PD_WinNetFTP

        Private Const BUFFER_SIZE As Integer = 8192
        Private Const DATA_PRE_WAIT_RESPONSE As Integer = 500 ' milliseconds
        Private Const DATA_WAIT_INTERVAL As Integer = 50 ' milliseconds
        ''' <summary>
        ''' Used as milliseconds by waitForData and multiplied by 1000 for Socket.Poll, which takes
        ''' microseconds, so both waits last 10 seconds.
        ''' </summary>
        Private Const DATA_WAIT_TIMEOUT As Integer = 10000 ' milliseconds
        Private Const DATA_WAIT_PACKET As Integer = 100 ' milliseconds

        Private m_port As Integer
        Private m_socket As System.Net.Sockets.Socket = Nothing
        ''' <summary>
        ''' Set from the SYST reply during login; cleanup leaves it unchanged.
        ''' </summary>
        Private m_typeOS As OS_TYPE = OS_TYPE.UNDEFINED
        ''' <summary>
        ''' True only after login has fully succeeded, including a recognised SYST reply; cleanup
        ''' and a failed testConnection reset it.
        ''' </summary>
        Private m_loggedIn As Boolean = False
        ''' <summary>
        ''' VB array bounds are inclusive, so this holds BUFFER_SIZE + 1 bytes; replies, listings,
        ''' downloads and uploads all reuse it.
        ''' </summary>
        Private m_receiveBuffer(BUFFER_SIZE) As Byte
        Private m_traceObj As PD_WinTraceObject = Nothing
        Private m_server As String = Nothing
        Private m_user As String = Nothing
        Private m_pass As String = Nothing

        Public Sub New()
            m_port = 21
        End Sub

        ''' <summary>
        ''' Shuts down and closes the control socket if one is open and marks the session as logged
        ''' out, so the next operation needs login again.
        ''' </summary>
        Private Sub cleanup()
            If IsNothing(m_socket) = False Then
                m_socket.Shutdown(Net.Sockets.SocketShutdown.Both)
                m_socket.Close()
                m_socket = Nothing
            End If
            m_loggedIn = False
        End Sub

        ''' <summary>
        ''' Drops null or empty text and does nothing until a trace object is set.
        ''' </summary>
        Private Sub postTrace(ByVal str As String)
            If IsNothing(str) = True Then Exit Sub
            If str.Length = 0 Then Exit Sub
            If IsNothing(m_traceObj) = True Then Exit Sub
            m_traceObj.trace(str)
        End Sub

        ''' <summary>
        ''' Scans the local file byte by byte until it finds a byte of 128 or more (not ASCII) or
        ''' reaches the end, so an empty file counts as ASCII. A file that cannot be opened gives
        ''' False, which uploadDir then sends in binary mode.
        ''' </summary>
        Private Function localFileIsAscii(ByVal filePath As String) As Boolean
            Dim nextbyte As Integer
            Dim fileAscii As Boolean
            Dim done As Boolean
            Dim fstream As IO.FileStream
            Try
                fstream = New IO.FileStream(filePath, IO.FileMode.Open, IO.FileAccess.Read)
            Catch ex As Exception
                Return False
            End Try
            fileAscii = True
            done = False
            While done = False
                nextbyte = fstream.ReadByte()
                If nextbyte >= 128 Then
                    fileAscii = False
                    done = True
                ElseIf nextbyte < 0 Then
                    done = True
                End If
            End While
            fstream.Close()
            Return fileAscii
        End Function

        ''' <summary>
        ''' Normalises both paths with GetFullPath, so ".." segments are resolved before the prefix
        ''' is compared without regard to case; for example, dir C:\dl and file C:\dl\sub\..\a.txt
        ''' give C:\dl\a.txt, which is inside.
        ''' </summary>
        Private Function pathIsInsideDir(ByVal filePath As String, ByVal dirPath As String) As Boolean
            Dim fullDir As String, fullFile As String
            Try
                fullDir = IO.Path.GetFullPath(dirPath)
                fullFile = IO.Path.GetFullPath(filePath)
            Catch ex As Exception
                Return False
            End Try
            ' The trailing separator stops C:\dl from matching a sibling such as C:\dl2\a.txt.
            If fullDir.EndsWith(IO.Path.DirectorySeparatorChar) = False Then fullDir = fullDir & IO.Path.DirectorySeparatorChar
            ' A file path no longer than the directory itself cannot name anything inside it, so
            ' the directory itself is rejected.
            If fullFile.Length <= fullDir.Length Then Return False
            Return String.Compare(fullFile, 0, fullDir, 0, fullDir.Length, True) = 0
        End Function

        ''' <summary>
        ''' Checks every 50 ms for up to 10000 ms, about 200 checks, and checks once more at the end
        ''' before reporting that nothing arrived.
        ''' </summary>
        Private Function waitForData(ByVal socket As System.Net.Sockets.Socket) As Boolean
            If IsNothing(socket) = True Then Return False
            Dim count As Integer
            While count < DATA_WAIT_TIMEOUT
                If socket.Available > 0 Then Return True
                System.Threading.Thread.Sleep(DATA_WAIT_INTERVAL)
                count += DATA_WAIT_INTERVAL
            End While
            If socket.Available > 0 Then Return True

            Return False
        End Function

        ''' <summary>
        ''' Returns all reply text that has reached the control socket so far, not one line: after
        ''' the first data arrives it keeps receiving until nothing more is waiting at once. The
        ''' result can hold several reply lines. It returns Nothing when the socket is missing or no
        ''' data comes within the wait time.
        ''' </summary>
        Private Function readLine() As String
            If IsNothing(m_socket) Or IsNothing(m_receiveBuffer) Then Return Nothing
            Dim str As String = ""
            Dim done As Boolean
            Dim length As Integer
            Dim buffer As String

            m_receiveBuffer.Initialize()
            m_receiveBuffer(0) = 0
            ' Returning Nothing here makes getReturnCode give 0, which every caller treats as a
            ' failed or unexpected reply.
            If waitForData(m_socket) = False Then Return Nothing
            done = False
            While done = False
                If m_socket.Available > 0 Then
                    length = m_socket.Receive(m_receiveBuffer, m_receiveBuffer.Length, Net.Sockets.SocketFlags.None)
                Else
                    length = 0
                End If
                If length > 0 Then
                    buffer = System.Text.Encoding.ASCII.GetString(m_receiveBuffer, 0, length)
                    str = str & buffer
                Else
                    done = True
                End If
            End While
            postTrace(str)
            Return str
        End Function

        ''' <summary>
        ''' Reads the first three characters as a number, for example "331 Password required" gives
        ''' 331; null, text shorter than three characters or a non-numeric start such as "abc" gives
        ''' 0.
        ''' </summary>
        Private Function getReturnCode(ByVal line As String) As Integer
            If IsNothing(line) = True Then Return 0
            If line.Length < 3 Then Return 0
            Return CInt(Val(line.Substring(0, 3)))
        End Function

        ''' <summary>
        ''' Sends one command line on the control connection and, when asked, waits 500 ms and
        ''' returns the reply text from readLine. Any exception while sending or reading gives
        ''' Nothing.
        ''' </summary>
        Private Function sendCommand(ByVal cmd As String, ByVal getResponse As Boolean) As String
            If IsNothing(m_socket) = True Then Return Nothing
            Dim buffer As String, bytes As Byte(), nsent As Integer
            Try
                ' A command holding CR or LF is refused, so a path or name passed in cannot add a
                ' second command line.
                If cmd.IndexOfAny(New Char() {ControlChars.Cr, ControlChars.Lf}) >= 0 Then Return Nothing
                buffer = cmd.Trim() & vbCrLf
                bytes = System.Text.Encoding.ASCII.GetBytes(buffer.ToCharArray)
                postTrace(vbCrLf & "Command: ")
                ' Any command containing PASS is traced with the password masked, so the
                ' credential is never sent to the trace object.
                If cmd.IndexOf("PASS") >= 0 Then
                    postTrace("PASS ********")
                Else
                    postTrace(cmd)
                End If
                postTrace(vbCrLf)
                nsent = m_socket.Send(bytes, bytes.Length, Net.Sockets.SocketFlags.None)
                If getResponse = True Then
                    ' The fixed pause gives the server time to answer before readLine starts its
                    ' own wait.
                    System.Threading.Thread.Sleep(DATA_PRE_WAIT_RESPONSE)
                    Return readLine()
                End If
                Return True
            Catch ex As Exception
            End Try
            Return Nothing
        End Function

        ''' <summary>
        ''' Sends PASV, parses the six numbers in the 227 reply and connects a new TCP socket to the
        ''' address and port they give. It returns Nothing when not logged in, when the reply is not
        ''' 227, when the text between the parentheses is malformed, or when connecting fails. The
        ''' caller owns the returned socket and must shut it down and close it.
        ''' </summary>
        Private Function createDataSocket() As System.Net.Sockets.Socket
            If m_loggedIn = False Then Return Nothing

            Dim str As String, cret As Integer, open2 As Integer
            Dim close2 As Integer, soffset As String, i As Integer
            Dim cur_char As Char, ipaddr As String, sdat As String
            Dim ncount As Integer
            Dim leng As Integer, ipintvals() As Integer, iport As Integer
            Dim data_sock As System.Net.Sockets.Socket
            Dim remoteEP As System.Net.IPEndPoint

            str = sendCommand("PASV", True)
            cret = getReturnCode(str)
            If cret <> 227 Then Return Nothing
            open2 = str.IndexOf("(")
            close2 = str.IndexOf(")")
            ' When the reply has neither parenthesis, both indexes are -1 and this check passes,
            ' so the Substring below is then given a start of 0 and a length of -1.
            If open2 > close2 Then Return Nothing
            soffset = str.Substring(open2 + 1, close2 - open2 - 1)
            ReDim ipintvals(6)
            i = 0
            ipaddr = ""
            ncount = 0
            leng = soffset.Length
            ' For "192,168,1,2,19,137" digits build up in ipaddr and each comma, or the last
            ' character, stores one number, giving 192, 168, 1, 2, 19 and 137; a space or any
            ' other character rejects the reply. Fewer than six numbers leave the rest at 0.
            While i < leng And ncount < 6
                cur_char = soffset.Substring(i, 1)
                If Char.IsDigit(cur_char) = True Then
                    ipaddr = ipaddr & cur_char
                ElseIf cur_char <> "," Then
                    Return Nothing
                End If
                ' The end-of-text test stores the last number, which has no comma after it.
                If cur_char = "," Or i + 1 = leng Then
                    Try
                        ipintvals(ncount) = CInt(Val(ipaddr))
                        ncount = ncount + 1
                        ipaddr = ""
                    Catch ex As Exception
                        Return Nothing
                    End Try
                End If
                i = i + 1
            End While

            sdat = ipintvals(0).ToString + "." + ipintvals(1).ToString + "." + ipintvals(2).ToString + "." + ipintvals(3).ToString
            ' The port is the fifth number times 256 plus the sixth, for example 19 * 256 + 137 =
            ' 5001.
            iport = (ipintvals(4) << 8) + ipintvals(5)

            data_sock = Nothing
            remoteEP = Nothing
            Try
                data_sock = New Net.Sockets.Socket(Net.Sockets.AddressFamily.InterNetwork, Net.Sockets.SocketType.Stream, Net.Sockets.ProtocolType.Tcp)
                ' The address text is resolved and only the first address in the list is used.
                remoteEP = New System.Net.IPEndPoint(System.Net.Dns.Resolve(sdat).AddressList(0), iport)
                data_sock.Connect(remoteEP)
            Catch ex As Exception
                If IsNothing(data_sock) = False Then
                    If data_sock.Connected = True Then data_sock.Shutdown(Net.Sockets.SocketShutdown.Both)
                    data_sock.Close()
                End If
                Return Nothing
            End Try

            Return data_sock
        End Function

        ''' <summary>
        ''' Downloads one remote file into a local file, with optional resume, and sets
        ''' incorrectFileTypeDetected when the bytes do not match the mode. A file this call created
        ''' is deleted on any failure; an existing file is left in place, and it may have been
        ''' truncated or partly overwritten. downloadFile relies on the flag to decide whether to
        ''' try again in the other mode.
        ''' </summary>
        Private Function downloadRemoteFile(ByVal destFilePath As String, _
                                   ByVal srcFilePath As String, _
                                   ByVal resumeDownload As Boolean, _
                                   ByVal asciiFile As Boolean, _
                                   ByVal autoDetect As Boolean, _
                                   ByRef incorrectFileTypeDetected As Boolean) As Boolean

            incorrectFileTypeDetected = False
            If (m_loggedIn = False) Or IsNothing(m_receiveBuffer) Then Return False
            ' The existence check is a LIST on the source path, so it takes its own data
            ' connection before the one used for the transfer.
            If fileExists(srcFilePath) = False Then Return False
            If setTransferMode(asciiFile) = False Then Return False
            Dim baseDir As String = Nothing
            ' An empty destination reuses the remote path as a local path, and an existing local
            ' directory gets the remote path appended. Only in the directory case is the result
            ' checked to lie inside that directory.
            If IsNothing(destFilePath) = True Or destFilePath = "" Then
                destFilePath = srcFilePath
            ElseIf IO.Directory.Exists(destFilePath) = True Then
                baseDir = destFilePath
                destFilePath = destFilePath & "\" & srcFilePath
            End If
            destFilePath = destFilePath.Replace("/", "\")
            If IsNothing(baseDir) = False Then
                If pathIsInsideDir(destFilePath, baseDir) = False Then Return False
            End If

            Dim file_created As Boolean
            Dim isAscii As Boolean, done As Boolean, replyVal As Integer
            Dim length As Integer, sock_data As System.Net.Sockets.Socket, i As Integer
            Dim byte_to As Long, fstream As IO.FileStream, reply As String

            ' A new file is created, or an existing one is opened at position 0 for read and
            ' write, so without a successful resume its old contents are overwritten from the
            ' start.
            If IO.File.Exists(destFilePath) = False Then
                Try
                    fstream = IO.File.Create(destFilePath)
                Catch ex As Exception
                    Return False
                End Try
                file_created = True
            Else
                Try
                    fstream = New IO.FileStream(destFilePath, IO.FileMode.Open)
                Catch ex As Exception
                    Return False
                End Try
                file_created = False
            End If

            ' The passive data connection must be open before RETR, because the server sends the
            ' file on that connection once RETR is accepted.
            sock_data = createDataSocket()
            If IsNothing(sock_data) = True Then
                fstream.Close()
                If file_created = True Then IO.File.Delete(destFilePath)
                Return False
            End If
            ' Resume asks the server to start at the current local length, for example REST 4096
            ' for a 4096-byte partial file, and seeks there only on a 350 reply; otherwise writing
            ' starts at 0 and the file is truncated below.
            If resumeDownload = True Then
                byte_to = fstream.Length
                If byte_to > 0 Then
                    replyVal = getReturnCode(sendCommand("REST " & byte_to.ToString, True))
                    If replyVal = 350 Then
                        fstream.Seek(byte_to, IO.SeekOrigin.Begin)
                    End If
                End If
            End If

            reply = sendCommand("RETR " & srcFilePath, True)
            replyVal = getReturnCode(reply)
            ' Preliminary 1xx replies and completion replies 226 and 250 are all accepted as a
            ' started transfer.
            If replyVal <> 110 And replyVal <> 125 And _
               replyVal <> 150 And replyVal <> 226 And _
               replyVal <> 250 Then
                fstream.Close()
                If file_created = True Then IO.File.Delete(destFilePath)
                sock_data.Shutdown(Net.Sockets.SocketShutdown.Both)
                sock_data.Close()
                Return False
            End If
            ' Writing from byte 0 replaces the local file, so its old bytes past the new end go.
            If fstream.Position = 0 Then fstream.SetLength(0)

            isAscii = True
            ' If within the wait time no data arrives and the server does not close the data
            ' connection (as it does at once for an empty file), the download fails; any file
            ' created here is removed.
            If sock_data.Poll(DATA_WAIT_TIMEOUT * 1000, Net.Sockets.SelectMode.SelectRead) = False Then
                fstream.Close()
                If file_created = True Then IO.File.Delete(destFilePath)
                sock_data.Shutdown(Net.Sockets.SocketShutdown.Both)
                sock_data.Close()
                Return False
            End If

            postTrace("Receiving ")
            done = False
            While done = False
                postTrace(".")
                If sock_data.Available = 0 Then
                    System.Threading.Thread.Sleep(DATA_WAIT_PACKET)
                    postTrace(".")
                End If
                ' Waits for the next data; 0 comes only when the server closes the data connection,
                ' which ends the transfer, so a pause in the data does not.
                length = sock_data.Receive(m_receiveBuffer, m_receiveBuffer.Length, Net.Sockets.SocketFlags.None)
                i = 0
                ' The scan stops at the first byte of 128 or more, and isAscii stays False for the
                ' rest of the transfer.
                While i < length And isAscii = True
                    If m_receiveBuffer(i) >= 128 Then isAscii = False
                    i = i + 1
                End While
                ' In ASCII mode a byte of 128 or more aborts the transfer, and the bytes of that
                ' chunk are not written.
                If asciiFile = True And isAscii = False Then
                    incorrectFileTypeDetected = True
                    sock_data.Shutdown(Net.Sockets.SocketShutdown.Both)
                    done = True
                End If
                If done = False Then
                    If length = 0 Then
                        done = True
                    Else
                        fstream.Write(m_receiveBuffer, 0, length)
                    End If
                End If
            End While

            fstream.Close()
            sock_data.Shutdown(Net.Sockets.SocketShutdown.Both)
            sock_data.Close()
            postTrace(" Done" & vbCrLf)
            ' The closing reply (226) comes after the data, so unless it came with the first reply
            ' it is read here, not by the next command.
            If replyVal < 200 And reply.TrimEnd().IndexOf(vbLf) < 0 Then readLine()
            ' In binary mode with auto-detection, a file with no byte of 128 or more is flagged as
            ' the wrong type, so that it can be retried as text.
            If autoDetect = True And asciiFile = False And isAscii = True Then incorrectFileTypeDetected = True
            ' A flagged file counts as a failed download.
            If incorrectFileTypeDetected = True Then
                If file_created = True Then IO.File.Delete(destFilePath)
                Return False
            End If
            Return True
        End Function

        Public Sub setTraceObject(ByVal obj As PD_WinTraceObject)
            m_traceObj = obj
        End Sub

        ''' <summary>
        ''' Only stores the values; they are read by login, so a change takes effect at the next
        ''' login.
        ''' </summary>
        Public Sub setConnection(ByVal server As String, ByVal username As String, ByVal password As String)
            m_server = server
            m_user = username
            m_pass = password
        End Sub

        ''' <summary>
        ''' Sends QUIT without waiting for the reply, then closes the control socket.
        ''' </summary>
        Public Sub close()
            If IsNothing(m_socket) = False Then sendCommand("QUIT", False)
            cleanup()
        End Sub

        ''' <summary>
        ''' Connects the control socket to port 21 of the first resolved address, then checks for
        ''' greeting 220, sends USER and, on 331, sends PASS. It also accepts 230 straight after
        ''' USER. Any server name, user or password left as Nothing or empty fails at once. Returns
        ''' True without doing anything when already logged in.
        ''' </summary>
        Public Function login() As Boolean
            If m_loggedIn = True Then Return True
            Dim iend As Net.IPEndPoint = Nothing, ipaddr As Net.IPAddress = Nothing
            If m_server = Nothing Or m_user = Nothing Or m_pass = Nothing Then Return False
            Try
                m_socket = New System.Net.Sockets.Socket(Net.Sockets.AddressFamily.InterNetwork, Net.Sockets.SocketType.Stream, Net.Sockets.ProtocolType.Tcp)
                ipaddr = System.Net.Dns.Resolve(m_server).AddressList(0)
                iend = New System.Net.IPEndPoint(ipaddr, m_port)
                m_socket.Connect(iend)
            Catch ex As Exception
                m_socket = Nothing
                Return False
            End Try

            ' Waits before reading the greeting so that it has arrived; the same pause follows a
            ' 230 reply to USER, in place of the one sendCommand would add for PASS.
            System.Threading.Thread.Sleep(DATA_PRE_WAIT_RESPONSE)
            Dim retrn As Integer, line As String, ostr As String
            retrn = getReturnCode(readLine())
            If retrn <> 220 Then
                cleanup()
                Return False
            End If
            retrn = getReturnCode(sendCommand("USER " & m_user, True))
            If retrn <> 331 And retrn <> 230 Then
                cleanup()
                Return False
            End If
            If retrn = 331 Then
                retrn = getReturnCode(sendCommand("PASS " & m_pass, True))
                If retrn <> 230 And retrn <> 202 Then
                    cleanup()
                    Return False
                End If
            Else
                System.Threading.Thread.Sleep(DATA_PRE_WAIT_RESPONSE)
            End If
            ' Only a system type starting with UNIX or Wind is accepted; any other type closes the
            ' connection and login fails.
            line = sendCommand("SYST", True)
            retrn = getReturnCode(line)
            If retrn <> 215 Then Return False
            ' Characters 5 to 8 of the reply are compared, for example "215 UNIX Type: L8" gives
            ' "UNIX" and "215 Windows_NT" gives "Wind".
            ostr = line.Remove(0, 4).Substring(0, 4)
            If ostr = "UNIX" Then
                m_typeOS = OS_TYPE.UNIX
            ElseIf ostr = "Wind" Then
                m_typeOS = OS_TYPE.WINDOWS
            Else
                m_typeOS = OS_TYPE.UNDEFINED
                cleanup()
                Return False
            End If
            m_loggedIn = True
            Return True
        End Function

        Public Function getOSType() As OS_TYPE
            Return m_typeOS
        End Function

        Public Function setTransferMode(ByVal asciiMode As Boolean) As Boolean
            Dim replyVal As Integer
            If asciiMode = True Then
                replyVal = getReturnCode(sendCommand("TYPE A", True))
            Else
                replyVal = getReturnCode(sendCommand("TYPE I", True))
            End If
            If replyVal = 200 Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Runs LIST with the mask on a new passive connection and returns the listing split into
        ''' lines. An unexpected reply to LIST still returns True, with an empty result and a count
        ''' of 0.
        ''' </summary>
        Public Function getFileDescList(ByRef fileDescList() As String, _
                                        ByRef numFiles As Integer, _
                                        ByVal mask As String) As Boolean
            fileDescList = Nothing
            numFiles = 0
            If (m_loggedIn = False) Or IsNothing(m_receiveBuffer) Then Return False
            Dim length As Integer, sock_data As System.Net.Sockets.Socket
            sock_data = createDataSocket()
            If IsNothing(sock_data) = True Then Return False

            Dim done As Boolean, retrn As Integer, msg As String, str As String, ostr As String
            str = sendCommand("LIST " & mask, True)
            retrn = getReturnCode(str)
            If retrn <> 150 And retrn <> 125 And retrn <> 250 And retrn <> 226 Then
                sock_data.Shutdown(Net.Sockets.SocketShutdown.Both)
                sock_data.Close()
                Return True
            End If

            ostr = ""
            msg = ""
            m_receiveBuffer.Initialize()
            m_receiveBuffer(0) = 0
            ' An empty listing closes the data connection at once; a server that neither sends
            ' nor closes within the wait time fails the listing.
            If sock_data.Poll(DATA_WAIT_TIMEOUT * 1000, Net.Sockets.SelectMode.SelectRead) = False Then
                sock_data.Shutdown(Net.Sockets.SocketShutdown.Both)
                sock_data.Close()
                Return False
            End If
            postTrace("Receiving ")
            done = False
            While done = False
                postTrace(".")
                If sock_data.Available = 0 Then
                    System.Threading.Thread.Sleep(DATA_WAIT_PACKET)
                    postTrace(".")
                End If
                ' Waits for the next data; 0 comes only when the server closes the data connection,
                ' which ends the transfer, so a pause in the data does not.
                length = sock_data.Receive(m_receiveBuffer, m_receiveBuffer.Length, Net.Sockets.SocketFlags.None)
                If length > 0 Then
                    ostr = System.Text.Encoding.ASCII.GetString(m_receiveBuffer, 0, length)
                    msg = msg & ostr
                Else
                    done = True
                End If
            End While
            sock_data.Shutdown(Net.Sockets.SocketShutdown.Both)
            sock_data.Close()
            ' The closing reply (226) comes after the data, so unless it came with the first reply
            ' it is read here, not by the next command.
            If retrn < 200 And str.TrimEnd().IndexOf(vbLf) < 0 Then readLine()
            ' CRs are removed and the text split on LF, so "a\r\nb\r\n" gives "a", "b" and a final
            ' empty element.
            fileDescList = msg.Replace(vbCr, "").Split(vbLf)
            ' UBound is the last index, so the trailing empty element makes the count equal the
            ' line count, 2 in that example; an empty listing gives one empty element and a count
            ' of 0.
            numFiles = UBound(fileDescList)
            postTrace(" Done" & vbCrLf)
            Return True
        End Function

        ''' <summary>
        ''' A path counts as existing when a LIST on that path produces at least one line ending in
        ''' a newline.
        ''' </summary>
        Public Function fileExists(ByVal filePath As String) As Boolean
            Dim fileDescList() As String, numFiles As Integer
            If getFileDescList(fileDescList, numFiles, filePath) = False Then Return False
            If numFiles <= 0 Then Return False
            Return True
        End Function

        ''' <summary>
        ''' Without auto-detect, one download runs in the mode given and resume is ignored. With
        ''' auto-detect, the first try is binary with resume; if it is flagged as all-ASCII, a
        ''' second try runs in ASCII mode from the start. In every case the result is simply True or
        ''' False.
        ''' </summary>
        Public Function downloadFile(ByVal destFilePath As String, _
                                     ByVal srcFilePath As String, _
                                     ByVal resumeDownload As Boolean, _
                                     ByVal autoDetect As Boolean, _
                                     ByVal asciiFile As Boolean) As Boolean
            If m_loggedIn = False Then Return False
            Dim incorrectFiletype As Boolean
            If autoDetect = False Then
                If downloadRemoteFile(destFilePath, srcFilePath, False, asciiFile, False, incorrectFiletype) = False Then
                    If incorrectFiletype = True Then Return False
                    Return False
                End If
            ElseIf downloadRemoteFile(destFilePath, srcFilePath, resumeDownload, False, True, incorrectFiletype) = False Then
                If incorrectFiletype <> True Then Return False
                ' Resume is off here, so the local file is rewritten from byte 0 in ASCII mode.
                If downloadRemoteFile(destFilePath, srcFilePath, False, True, True, incorrectFiletype) = False Then
                    If incorrectFiletype = True Then Return False
                    Return False
                End If
            End If
            Return True
        End Function

        ''' <summary>
        ''' Sends a local file with STOR under its file name alone, so it lands in the current
        ''' remote directory, overwriting or not as the server decides.
        ''' </summary>
        Public Function uploadFile(ByVal srcFilePath As String, ByVal asciiMode As Boolean) As Boolean
            If m_loggedIn = False Then Return False
            If setTransferMode(asciiMode) = False Then Return False
            Dim done As Boolean, replyVal As Integer, length As Integer, fstream As IO.FileStream
            Dim sock_data As System.Net.Sockets.Socket
            Try
                fstream = New IO.FileStream(srcFilePath, IO.FileMode.Open, IO.FileAccess.Read)
            Catch ex As Exception
                Return False
            End Try
            If IsNothing(fstream) Then Return False
            sock_data = createDataSocket()
            If IsNothing(sock_data) = True Then
                fstream.Close()
                Return False
            End If
            replyVal = getReturnCode(sendCommand("STOR " & IO.Path.GetFileName(srcFilePath), True))
            If replyVal <> 125 And replyVal <> 150 Then
                sock_data.Shutdown(Net.Sockets.SocketShutdown.Both)
                sock_data.Close()
                fstream.Close()
                Return False
            End If
            done = False
            While done = False
                ' The file is sent in chunks the size of the shared buffer until Read returns 0 at
                ' the end of the file.
                length = fstream.Read(m_receiveBuffer, 0, m_receiveBuffer.Length)
                If length > 0 Then
                    sock_data.Send(m_receiveBuffer, length, Net.Sockets.SocketFlags.None)
                Else
                    done = True
                End If
            End While
            sock_data.Shutdown(Net.Sockets.SocketShutdown.Both)
            sock_data.Close()
            fstream.Close()
            ' The closing reply (226) comes after the data, so it is read here, not by the next command.
            readLine()
            Return True
        End Function

        ''' <summary>
        ''' Renames with RNFR followed by RNTO, both using file names only, so the object and its
        ''' new name are in the current remote directory. When overwrite is False and the target
        ''' already exists as a directory or a file, it returns True with objectRenamed left False.
        ''' </summary>
        Public Function rename(ByVal destObjectName As String, _
                               ByVal srcObjectName As String, _
                               ByVal overwrite As Boolean, _
                               ByRef objectRenamed As Boolean) As Boolean
            objectRenamed = False
            If m_loggedIn = False Then Return False
            If overwrite = False Then
                If dirExists(destObjectName) = True Then Return True
                If fileExists(destObjectName) = True Then Return True
            End If
            Dim str As String, cret As Integer
            Dim dstr As String, dret As Integer
            str = sendCommand("RNFR " & IO.Path.GetFileName(srcObjectName), True)
            cret = getReturnCode(str)
            If cret <> 350 Then Return False
            dstr = sendCommand("RNTO " & IO.Path.GetFileName(destObjectName), True)
            dret = getReturnCode(dstr)
            If dret <> 250 Then Return False
            objectRenamed = True
            Return True
        End Function

        ''' <summary>
        ''' Sends DELE and succeeds only on reply 250.
        ''' </summary>
        Public Function deleteFile(ByVal filePath As String) As Boolean
            If m_loggedIn = False Then Return False
            Dim str As String, retrn As Integer
            str = sendCommand("DELE " & filePath, True)
            retrn = getReturnCode(str)
            If retrn <> 250 Then Return False
            Return True
        End Function

        ''' <summary>
        ''' Tests a remote directory by changing into it and back to the directory recorded before.
        ''' It fails if either change fails, and after a failed return it may leave a different
        ''' directory current.
        ''' </summary>
        Public Function dirExists(ByVal dirPath As String) As Boolean
            Dim curdir As String
            If getCurDir(curdir) = False Then Return False
            If changeDir(dirPath) = False Then Return False
            If changeDir(curdir) = False Then Return False
            Return True
        End Function

        ''' <summary>
        ''' Takes the text between the first and the last double quote of the PWD reply, for example
        ''' '257 "/home/user" is current' gives /home/user. It fails on the listed error codes or
        ''' when there are no quotes.
        ''' </summary>
        Public Function getCurDir(ByRef dirName As String) As Boolean
            dirName = ""
            If m_loggedIn = False Then Return False
            Dim str As String, start As Integer, limit As Integer, retrn As Integer
            str = sendCommand("PWD", True)
            retrn = getReturnCode(str)
            If retrn = 421 Or retrn = 500 Or retrn = 501 Or retrn = 502 Or retrn = 550 Then Return False
            start = str.IndexOf("""")
            limit = str.LastIndexOf("""")
            If start < 0 Then Return False
            If limit < 0 Then Return False
            If limit < start Then Return False
            dirName = str.Substring(start + 1, limit - start - 1)
            Return True
        End Function

        ''' <summary>
        ''' A null, empty or "." name succeeds without sending anything. After CWD, only the listed
        ''' error codes count as failure, so any other code succeeds, including the 0 that
        ''' getReturnCode gives when no reply arrives.
        ''' </summary>
        Public Function changeDir(ByVal dirName As String) As Boolean
            If IsNothing(dirName) = True Then Return True
            If dirName = "." Or dirName.Length = 0 Then Return True
            If m_loggedIn = False Then Return False
            Dim str As String, retrn As Integer
            str = sendCommand("CWD " & dirName, True)
            retrn = getReturnCode(str)
            If retrn = 421 Or retrn = 500 Or retrn = 501 Or retrn = 502 Or retrn = 530 Or retrn = 550 Then Return False
            Return True
        End Function

        ''' <summary>
        ''' Sends MKD, and "." or ".." succeeds without a request. Reply 257 (created) and 250 count
        ''' as success.
        ''' </summary>
        Public Function makeDir(ByVal dirName As String) As Boolean
            If IsNothing(dirName) = True Then Return True
            If dirName = "." Or dirName = ".." Or dirName.Length = 0 Then Return True
            If m_loggedIn = False Then Return False
            Dim str As String, retrn As Integer
            str = sendCommand("MKD " & dirName, True)
            retrn = getReturnCode(str)
            If retrn <> 250 And retrn <> 257 Then Return False
            Return True
        End Function

        ''' <summary>
        ''' Sends RMD and succeeds only on reply 250; an empty or null name succeeds without a
        ''' request.
        ''' </summary>
        Public Function deleteDir(ByVal dirName As String) As Boolean
            If IsNothing(dirName) = True Then Return True
            If dirName.Length = 0 Then Return True
            If m_loggedIn = False Then Return False
            Dim str As String, retrn As Integer
            str = sendCommand("RMD " & dirName, True)
            retrn = getReturnCode(str)
            If retrn <> 250 Then Return False
            Return True
        End Function

        ''' <summary>
        ''' Mirrors a local directory into a remote directory of the same last name under the
        ''' current remote directory, creating it when missing. It uploads the files matching the
        ''' mask, each in the mode that localFileIsAscii gives, and recurses into subdirectories
        ''' when asked. Every exit tries to restore the remote directory that was current on entry.
        ''' </summary>
        Public Function uploadDir(ByVal dirPath As String, ByVal mask As String, ByVal recurse As Boolean)
            Dim fList() As String, dirList() As String, path As String, curPath As String
            Dim l1 As Integer, l2 As Integer, i As Integer, j As Integer, dirPart As String, tmpstr As String
            If m_loggedIn = False Then Return False
            If IsNothing(dirPath) = True Or dirPath = "" Then Return True
            If IO.Directory.Exists(dirPath) = False Then Return False
            If getCurDir(curPath) = False Then Return False
            ' A trailing backslash is dropped before the last name is taken, for example
            ' C:\data\logs\ gives logs. A bare drive such as C: gives no name, so its files go
            ' straight into the current remote directory.
            path = dirPath.Replace("/", "\")
            l1 = path.Length
            If path.Substring(l1 - 1, 1) = "\" Then
                tmpstr = path.Substring(0, l1 - 1)
                path = tmpstr
                l1 = l1 - 1
            End If
            l2 = path.LastIndexOf("\")
            If l2 < 0 Then
                If l1 = 2 And path.Substring(1, 1) = ":" Then
                    dirPart = Nothing
                Else
                    dirPart = path
                End If
            Else
                dirPart = path.Substring(l2 + 1)
            End If
            If IsNothing(dirPart) = False Then
                If dirPart.Length > 0 Then
                    If dirExists(dirPart) = False Then
                        If makeDir(dirPart) = False Then
                            changeDir(curPath)
                            Return False
                        End If
                    End If
                    If changeDir(dirPart) = False Then
                        changeDir(curPath)
                        Return False
                    End If
                End If
            End If
            fList = IO.Directory.GetFiles(dirPath, mask)
            For i = 0 To fList.Length - 1
                path = fList(i)
                If uploadFile(path, localFileIsAscii(path)) = False Then
                    changeDir(curPath)
                    Return False
                End If
            Next i
            ' Each recursive call starts in the remote directory just entered, so subdirectory
            ' names nest the same way on the server, and each call returns to its own starting
            ' directory.
            If recurse = True Then
                dirList = IO.Directory.GetDirectories(dirPath)
                For j = 0 To dirList.Length - 1
                    path = dirList(j)
                    If uploadDir(path, mask, recurse) = False Then
                        changeDir(curPath)
                        Return False
                    End If
                Next j
            End If
            changeDir(curPath)
            Return True
        End Function

        ''' <summary>
        ''' Sends PASV without opening the data connection it offers and treats reply 227 as a live
        ''' session. Any other reply closes the connection and clears the login state.
        ''' </summary>
        Public Function testConnection() As Boolean
            If m_loggedIn = False Then Return False
            Dim replyVal As Integer
            replyVal = getReturnCode(sendCommand("PASV", True))
            If replyVal <> 227 Then
                cleanup()
                Return False
            End If
            Return True
        End Function

    End Class

End Namespace
