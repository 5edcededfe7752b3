namespace wellerel
{
    using System;
    using System.Net;
    using System.Net.Sockets;
    using System.Text;
    using System.IO;
    using System.Runtime.CompilerServices;

    //
    //	CLASS DESCRIPTION:
    //
    //	This class is a simple socket server used to exchange data with one or more clients.
    //	A "client" is another socket object, either a server or a client.
    //
    //	**********************************************
    //	IMPORTANT: See the details about opening a socket further in this banner.
    //	**********************************************
    //
    //	The emphasis in this simple server is to provide fast, fairly instantaneous
    //	processing of multiple clients. The primary function of such a server would
    //	be to transmit data quickly and process it immediately, and possibly commit
    //	the data to a database on a client machine. It is NOT intended to be a DSS
    //	which queues transient data such as might be provided through the Message
    //	Queuing Services provided with Windows 2000 and XP. The method of queuing
    //	data should be considered for each type of application which is to be built
    //	using this server, according to the rate at which the application processes
    //	its data and/or the speed of the connection between the server and it's clients.
    //	To properly queue data using this server, the application should add added
    //	methods which connect to the server's Callback object, and act as the actual
    //	listener of the server. In this case, data being received and stored using
    //	the getDataReceived() and receiveFile() methods should simply be pushed onto a
    //	queue, which a separate, non-blocking thread could access and process.
    //
    //	By accessing the provided callback object, processes for accepting, disconnecting,
    //	sending and receiving data and files are accomplished ASYNCHRONOUSLY.

    public class PD_SocketServer
    {
        #region Public Methods

        //
        ///<summary>
        //	Create a server which is not yet opened.
        //</summary>
        //
        public PD_SocketServer()
        {
            m_socketConnector = null;
            m_autoAcceptConnections = false;
            m_maxConnections = 0;
            m_numConnections = 0;
            m_maxQueue = 0;
            m_sockets = null;
            m_socketCallback = null;
        }

        //
        ///<summary>
        //	Register a callback object which will provide asynchronous notification of
        //	server events.
        //</summary>
        //
        //	PARAMETERS:
        //
        //	callback
        //		The callback object instantiated by the calling method.
        //
        public void setSocketCallback(PD_SocketCallback callback)
        {
            m_socketCallback = callback;
        }

        //
        ///<summary>
        //	Determine if the server has already been opened (including a check for
        //	memory leaks from a server which was not shutdown properly in a previous
        //	call).
        //</summary>
        //
        //	RETURN:
        //		true - The server was opened
        //		false - The server was NOT opened
        //
        public bool serverOpened()
        {
            if (m_socketConnector == null)
            {
                // The server was NEVER opened.
                return false;
            }
            return true;
        }

        //	**********************************************
        //	IMPORTANT: The open() method always leaves the newly created socket object
        //	in a listener state, even after the maximum allowable connections have been
        //	reached: connections beyond the maximum are closed as they arrive, and once the
        //	number of open connections falls below the maximum, the next client is accepted
        //	without any call from the program.
        //	**********************************************
        //
        //	Open (create) the required listener for connections. Each time a client connects,
        //	a new thread will be started to process the data provided, and the listener
        //	will remain open for more client connections. The assembly which instantiates
        //	this class will be provided with the data via a callback.
        //
        //	NOTE: If the server has already been opened, this method does NOTHING.
        //		RETURN = true
        //
        //	PARAMETERS:
        //
        //	port
        //		The number of the port on this server (machine) to which clients will connect.
        //
        //	maxConnections
        //		The maximum number of clients which can connect to this server via the port
        //		number indicated. Additional connections above this maximum will be rejected.
        //
        //  maxQueue
        //      The maximum number of incoming connections (beyond that indicated by
        //      maxConnections) which will be queued as pending.
        //
        //	RETURN:
        //		true - The server successfully initialized
        //		false - The server did NOT initialize properly
        //
        public bool open(int port,
                         int maxConnections,
                         int maxQueue)
        {
            // An open server returns true without applying the new port or limits, so close() must
            // come first before reopening with other settings.
            if (m_socketConnector != null)
            {
                // The server was already opened.
                return true;
            }
            try
            {
                /////////////////////////
                // BEGIN SERVER OPENING
                /////////////////////////
                m_numConnections = 0;

                // A value of zero or less becomes 1, so the slot array always has at least one
                // entry.
                if (maxConnections < 1)
                {
                    // Set a reasonable minimum.
                    maxConnections = 1;
                }
                m_maxConnections = maxConnections;
                m_sockets = new SocketConnection[m_maxConnections];
                if (m_sockets == null)
                {
                    // Insufficient memory.
                    return false;
                }

                m_socketConnector = new Socket(AddressFamily.InterNetwork,
                                                SocketType.Stream,
                                                ProtocolType.Tcp);
                if (m_socketConnector == null)
                {
                    // Insufficient memory.
                    return false;
                }

                IPEndPoint localMachineInfo = new IPEndPoint(IPAddress.Any, port);
                if (localMachineInfo == null)
                {
                    // Insufficient memory.
                    m_socketConnector = null;
                    return false;
                }

                // Bind() happens before the queue size is saved and before listening starts. A
                // port already in use throws here, and the catch then returns false with the
                // listener set back to null.
                m_socketConnector.Bind(localMachineInfo); // Required for both client and server.

                // The backlog is forced to at least 1 before it is passed to Listen().
                if (maxQueue < 1)
                {
                    maxQueue = 1;
                }
                m_maxQueue = maxQueue;
                listenForConnections();

                /////////////////////////
                // END SERVER OPENING
                /////////////////////////
            }
            catch (Exception e)
            {
                // The slot array made above is kept after a failure, and serverOpened() still
                // reports false because it checks only the listener.
                m_socketConnector = null;
                return false;
            }

            return true;
        }

        //
        ///<summary>
        //	Close the server connection.
        //</summary>
        //
        public void close()
        {
            // The callback is removed first, so closing client sockets and the listener does not
            // raise disconnect events to the host.
            setSocketCallback(null);
            if (m_sockets != null)
            {
                for (int index = 0; index < m_maxConnections; index++)
                {
                    if (m_sockets[index] != null)
                    {
                        if (m_sockets[index].m_receiveFileStream != null)
                        {
                            m_sockets[index].m_receiveFileStream.Close();
                            m_sockets[index].m_receiveFileStream = null;
                        }

                        try
                        {
                            m_sockets[index].m_socketPtr.Shutdown(SocketShutdown.Both);
                        }
                        catch (Exception e)
                        {
                        }

                        try
                        {
                            m_sockets[index].m_socketPtr.Close();
                        }
                        catch (Exception e)
                        {
                        }

                        m_sockets[index] = null;
                    }
                }
                // Setting the array to null makes any accept or receive handler that finishes
                // later return or fail instead of touching closed slots. m_numConnections is not
                // reset here. open() resets it.
                m_sockets = null;
            }

            if (m_socketConnector != null)
            {
                try
                {
                    m_socketConnector.Shutdown(SocketShutdown.Both);
                }
                catch (Exception e)
                {
                }

                try
                {
                    m_socketConnector.Close();
                }
                catch (Exception e)
                {
                }

                m_socketConnector = null;
            }
        }

        //
        ///<summary>
        //	Indicate whether the server should automatically accept new connections
        //	IMMEDIATELY when they occur, or await a command from the calling program.
        //</summary>
        //
        //	NOTE: By default this feature is DISABLED
        //
        //	PARAMETERS:
        //
        //	accept
        //		true = Automatically accept connections as they occur
        //		false = Await a command from the calling program
        //
        public void setAutoAcceptConnections(bool accept)
        {
            m_autoAcceptConnections = accept;
        }

        //
        ///<summary>
        //	Return the number of currently open socket connections to this
        //	server.
        //</summary>
        //
        //	RETURN:
        //		>= 0
        //
        public int getNumSocketConnections()
        {
            return m_numConnections;
        }

        //
        ///<summary>
        //	Set the internal encoding to be used with the text received from
        //	the client, and the text to be sent to the client.
        //</summary>
        //
        //	PARAMETERS:
        //
        //	socketIndex
        //		The client ID, between 0 and MAX_CONNECTIONS - 1. Can be found in a
        //		connecting client via the callback function onSocketConnecting.
        //		Typically, this value is stored in a control object's userbyte.
        //
        //	encodingReceive
        //		If NOT NULL, the type of encoding to use when receiving text FROM
        //		the client
        //
        //	encodingSend
        //		If NOT NULL, the type of encoding to use when sending text TO
        //		the client
        //
        public void setEncoding(int socketIndex,
                                Encoding encodingReceive,
                                Encoding encodingSend)
        {
            // Negative indexes are not rejected here and cause an array index exception. The same
            // applies to the other public methods that take socketIndex.
            if (socketIndex >= m_maxConnections ||
                m_numConnections == 0 ||
                m_sockets == null ||
                m_sockets[socketIndex] == null)
            {
                // Error - Invalid ID for this client.
                return;
            }

            if (encodingReceive != null)
            {
                m_sockets[socketIndex].m_encodingReceive = encodingReceive;
                m_sockets[socketIndex].m_decoderReceive = encodingReceive.GetDecoder();
            }
            if (encodingSend != null)
            {
                m_sockets[socketIndex].m_encodingSend = encodingSend;
            }
        }

        //
        ///<summary>
        //	Get the current IP address of the specified client.
        //</summary>
        //
        //	PARAMETERS:
        //
        //	socketIndex
        //		The client ID, between 0 and MAX_CONNECTIONS - 1. Can be found in a
        //		connecting client via the callback function onSocketConnecting.
        //		Typically, this value is stored in a control object's userbyte.
        //
        //	RETURN:
        //		NULL - Error
        //		else = IP address of the client
        //
        public string getClientIpAddress(int socketIndex)
        {
            if (socketIndex >= m_maxConnections ||
                m_numConnections == 0 ||
                m_sockets == null ||
                m_sockets[socketIndex] == null)
            {
                // Error - Invalid ID for this client.
                return null;
            }

            return m_sockets[socketIndex].m_ipAddress;
        }

        //
        ///<summary>
        //	Re-enable listening for incoming connections from the client. At the time of
        //	open() method execution, there was a maximum connection limit set.
        //	Even if a client is exited gracefully, the incoming socket connection will
        //	remain in LISTENING MODE! Since the reception of data is handled in a
        //	DIFFERENT THREAD, and is a BLOCKING process, in the event a client is exited
        //	gracefully by the program, this method should be called to re-activate
        //	listening for additional connections.
        //</summary>
        //
        //	PARAMETERS:
        //
        //	socketIndex
        //		The client ID, between 0 and MAX_CONNECTIONS - 1. Can be found in a
        //		connecting client via the callback function onSocketConnecting.
        //		Typically, this value is stored in a control object's userbyte.
        //
        //	RETURN:
        //		false - Connection was NOT enabled
        //		true - Connection WAS enabled
        //
        public bool enableClientConnection(int socketIndex)
        {
            if (socketIndex >= m_maxConnections ||
                m_numConnections == 0 ||
                m_sockets == null ||
                m_sockets[socketIndex] == null)
            {
                // Error - Invalid ID for this client.
                return false;
            }

            // This restarts BeginAccept on every call. Calling this method more than once for the
            // same client therefore leaves more than one accept pending.
            if (m_socketConnector != null)
            {
                listenForConnections();
            }

            // onSocketConnected is raised only after the first receive was started, so the host
            // can rely on data events coming after it.
            if (waitForData(socketIndex) == false)
            {
                return false;
            }

            if (m_socketCallback != null)
            {
                m_socketCallback.onSocketConnected(socketIndex);
            }
            return true;
        }

        //
        ///<summary>
        //	Retrieve the data received from the client. This method provides the
        //	CALLING program the ability to retrieve any unconsumed received data
        //	from the client. This can occur if the callback method for data received
        //	from the client does NOT indicate that the received data was consumed.
        //</summary>
        //
        //	PARAMETERS:
        //
        //	socketIndex
        //		The client ID, between 0 and MAX_CONNECTIONS - 1. Can be found in a
        //		connecting client via the callback function onSocketConnecting.
        //		Typically, this value is stored in a control object's userbyte.
        //
        //  consume
        //      Indicates whether this method should DISCARD the data received, after it
        //      is retrieved, thus allowing new data to be written in the same storage
        //      location. If pulling the data for parsing or information-watching
        //      purposes, this parameter should be set to 'false' so that 'new' data will
        //      be APPENDED to 'old' data which has NOT yet been discarded. If this
        //      parameter is set to 'true', the data received will be consumed and
        //      discarded, allowing the recipient to start anew.
        //
        //	RETURN:
        //		NULL - No data received from the client
        //		Else - The data from the client
        //
        public string getDataReceived(int socketIndex, bool consume)
        {
            if (socketIndex >= m_maxConnections ||
                m_numConnections == 0 ||
                m_sockets == null ||
                m_sockets[socketIndex] == null)
            {
                // Error - Invalid ID for this client.
                return null;
            }

            // Without consume, the stored text is kept and new text keeps being added after it.
            if (consume != true)
            {
                return m_sockets[socketIndex].m_dataReceived;
            }

            // Consume the data.
            string dataReceived = m_sockets[socketIndex].m_dataReceived;
            // After this, the next received text starts a new string, because adding to null in C#
            // gives just the added text.
            m_sockets[socketIndex].m_dataReceived = null;

            return dataReceived;
        }

        //
        ///<summary>
        //	Send a character string to the specified client.
        //</summary>
        //
        //	NOTE: The data will be sent in the format specified by the setEncoding()
        //	method.
        //
        //	PARAMETERS:
        //
        //	socketIndex
        //		The client ID, between 0 and MAX_CONNECTIONS - 1. Can be found in a
        //		connecting client via the callback function onSocketConnecting.
        //		Typically, this value is stored in a control object's userbyte.
        //
        //	data
        //		The character string to send to the client.
        //
        //	asynchronous
        //		If this parameter = true, the data will be transmitted asynchronously.
        //		Periodic result checks to the client by the server will be provided via
        //		the onXXX callback methods.
        //		If this parameter = false, the data will be transmitted synchronously.
        //		The method will NOT return until the result of the transmission is
        //		known.
        //
        //	RETURN:
        //		false - Data was NOT sent to the client
        //		true - Data WAS sent to the client
        //
        public bool sendData(int socketIndex, string data, bool asynchronous)
        {
            if (socketIndex >= m_maxConnections ||
                m_numConnections == 0 ||
                m_sockets == null ||
                m_sockets[socketIndex] == null ||
                m_sockets[socketIndex].m_socketPtr == null ||
                data == null)
            {
                // Error - Invalid ID for this client.
                return false;
            }

            try
            {
                // A connection with no send encoding set sends nothing. The encoding is taken from
                // SocketConnection, which is not shown here.
                if (m_sockets[socketIndex].m_encodingSend == null)
                {
                    return false;
                }
                byte[] byteData = m_sockets[socketIndex].m_encodingSend.GetBytes(data);
                if (byteData == null)
                {
                    // Out of memory. Fail out.
                    return false;
                }

                if (asynchronous)
                {
                    m_sockets[socketIndex].m_socketPtr.BeginSend(byteData,
                                                                0,
                                                                byteData.Length,
                                                                SocketFlags.None,
                                                                new AsyncCallback(onEndSentData),
                                                                m_sockets[socketIndex]);
                }
                else
                {
                    // A blocking Send() here is not reported through onDataSentToClient. Only the
                    // asynchronous path raises that callback.
                    m_sockets[socketIndex].m_socketPtr.Send(byteData);
                }
            }
            catch (Exception e)
            {
                return false;
            }
            return true;
        }

        //
        ///<summary>
        //	Wait to receive a stream of bytes which represent a file from the client.
        //</summary>
        //
        //	PARAMETERS:
        //
        //	socketIndex
        //		The client ID, between 0 and MAX_CONNECTIONS - 1. Can be found in a
        //		connecting client via the callback function onSocketConnecting.
        //		Typically, this value is stored in a control object's userbyte.
        //
        //	filePath
        //		The fully qualified file path/name where the file should be reconstituted
        //		on the server.
        //
        //	fileSize
        //		The size of the file in bytes. This will be used to close the file output
        //		stream when the final byte is received.
        //
        //	RETURN:
        //		false - File reception was NOT started
        //		true - File reception WAS started
        //
        //	NOTE: Transmission is always ASYNCHRONOUS
        //
        public bool receiveFile(int socketIndex, string filePath, int fileSize)
        {
            if (socketIndex >= m_maxConnections ||
                m_numConnections == 0 ||
                m_sockets == null ||
                m_sockets[socketIndex] == null ||
                m_sockets[socketIndex].m_socketPtr == null)
            {
                // Error - Invalid ID for this client.
                return false;
            }
            // Only one file reception per connection can be active at a time. It ends only when
            // the expected bytes have been received or the connection is closed.
            if (m_sockets[socketIndex].m_receiveFileStream != null)
            {
                // Cannot have simultaneous asynchronous receptions.
                return false;
            }

            try
            {
                m_sockets[socketIndex].m_numFileBytesExpected = 0;
                m_sockets[socketIndex].m_fileTransferComplete = false;
                // The file is created, or emptied if it already exists, before any byte arrives.
                // The stream is then owned by the connection until onDataReceived, closeSocket or
                // close() closes it.
                m_sockets[socketIndex].m_receiveFileStream = File.Create(filePath, 10240);
                if (m_sockets[socketIndex].m_receiveFileStream == null)
                {
                    return false;
                }
                // The expected size is set last, so any failure before this point leaves it at 0.
                m_sockets[socketIndex].m_numFileBytesExpected = fileSize;
            }
            catch (Exception e)
            {
                return false;
            }
            return true;
        }

        //
        ///<summary>
        //	Send the specified file data in a stream of bytes to the client.
        //</summary>
        //
        //	PARAMETERS:
        //
        //	socketIndex
        //		The client ID, between 0 and MAX_CONNECTIONS - 1. Can be found in a
        //		connecting client via the callback function onSocketConnecting.
        //		Typically, this value is stored in a control object's userbyte.
        //
        //	filePath
        //		The fully qualified file path/name which the server should read.
        //
        //	asynchronous
        //		If this parameter = true, the data will be transmitted asynchronously.
        //		Periodic result checks to the client by the server will be provided via
        //		the onXXX callback methods.
        //		If this parameter = false, the data will be transmitted synchronously.
        //		The method will NOT return until the result of the transmission is
        //		known.
        //
        //	RETURN:
        //		false - File was NOT transmitted
        //		true - File WAS transmitted
        //
        public bool sendFile(int socketIndex, string filePath, bool asynchronous)
        {
            int bytesRead;
            byte[] chunk;
            FileStream sendFileStream = null;

            if (socketIndex >= m_maxConnections ||
                m_numConnections == 0 ||
                m_sockets == null ||
                m_sockets[socketIndex] == null ||
                m_sockets[socketIndex].m_socketPtr == null)
            {
                // Error - Invalid ID for this client.
                return false;
            }

            try
            {
                chunk = new byte[10240];
                if (chunk == null)
                {
                    // Out of memory. Fail out.
                    return false;
                }
                sendFileStream = File.OpenRead(filePath);
                if (sendFileStream == null)
                {
                    return false;
                }
                do
                {
                    bytesRead = sendFileStream.Read(chunk, 0, 10240);
                    if (asynchronous == true)
                    {
                        // Only a short read sets the completion flag. For a file whose size is an
                        // exact multiple of 10240, the last full chunk sets it to false, and the
                        // following empty read (0 bytes sent) then sets it to true.
                        if (bytesRead < 10240)
                        {
                            m_sockets[socketIndex].m_fileTransferComplete = true;
                        }
                        else
                        {
                            m_sockets[socketIndex].m_fileTransferComplete = false;
                        }

                        // The chunks are queued without waiting for each one to finish. Each chunk
                        // reads and writes the one shared flag, so the flag can be changed by the
                        // time an earlier send completes.
                        m_sockets[socketIndex].m_socketPtr.BeginSend(chunk,
                                                                     0,
                                                                     bytesRead,
                                                                     SocketFlags.None,
                                                                     new AsyncCallback(onEndSentFile),
                                                                     m_sockets[socketIndex]);
                        // A pending send still owns its buffer.
                        chunk = new byte[10240];
                    }
                    else
                    {
                        m_sockets[socketIndex].m_socketPtr.Send(chunk, bytesRead, SocketFlags.None);
                    }
                } while (bytesRead > 0);
            }
            catch (Exception e)
            {
                if (sendFileStream != null)
                {
                    sendFileStream.Close();
                }
                return false;
            }

            if (sendFileStream != null)
            {
                sendFileStream.Close();
            }
            return true;
        }

        //
        ///<summary>
        //	Determine if the connection to the specified client is still open.
        //</summary>
        //
        //	PARAMETERS:
        //
        //	socketIndex
        //		The client ID, between 0 and MAX_CONNECTIONS - 1. Can be found in a
        //		connecting client via the callback function onSocketConnecting.
        //		Typically, this value is stored in a control object's userbyte.
        //
        //	timeout
        //		Number of microseconds to wait for a response from the client.
        //			PASS -1 TO WAIT ON POLL INDEFINITELY!
        //
        //	RETURN:
        //		false - connection is no longer open
        //		true - connection is still open
        //
        public bool socketOpen(int socketIndex, int timeout)
        {
            if (socketIndex >= m_maxConnections ||
                m_numConnections == 0 ||
                m_sockets == null ||
                m_sockets[socketIndex] == null ||
                m_sockets[socketIndex].m_socketPtr == null)
            {
                // Error - Invalid ID for this client.
                return false;
            }

            // With SelectRead, Poll also returns true when the client has closed its side, because
            // a read would then return zero bytes: readable with nothing to read means closed.
            if (m_sockets[socketIndex].m_socketPtr.Poll(timeout, SelectMode.SelectRead) == true &&
                m_sockets[socketIndex].m_socketPtr.Available == 0)
            {
                return false;
            }

            return true;
        }
        #endregion

        #region Private Methods

        //
        ///<summary>
        //	Listen for clients to connect to the server.
        //</summary>
        //
        private void listenForConnections() 
        {
            // Listen() is called again each time accepting starts again. It uses the same backlog
            // that open() set, which is at least 1.
            m_socketConnector.Listen(m_maxQueue);
            m_socketConnector.BeginAccept(new AsyncCallback(onClientConnect), null);
        }

        //
        ///<summary>
        //	Close the specified socket connection
        //</summary>
        //
        //	PARAMETERS:
        //
        //	index
        //		Client index number
        //
        // Synchronized with onClientConnect(), so a slot and the connection count are never
        // changed by two threads at once.
        [MethodImpl(MethodImplOptions.Synchronized)]
        private void closeSocket(int index) 
        {
            if (m_sockets == null ||
                index < 0 ||
                index >= m_maxConnections ||
                m_sockets[index] == null)
            {
                // Error - Invalid ID for this client.
                return;
            }

            // A file reception still running on a dropping connection is closed here, so the
            // partly written file is kept as it is and onFileReceivedFromClient is never raised.
            if (m_sockets[index].m_receiveFileStream != null)
            {
                m_sockets[index].m_receiveFileStream.Close();
                m_sockets[index].m_receiveFileStream = null;
                m_sockets[index].m_numFileBytesExpected = 0;
                m_sockets[index].m_fileTransferComplete = false;
            }

            try
            {
                m_sockets[index].m_socketPtr.Shutdown(SocketShutdown.Both);
            }
            catch (Exception e)
            {
            }

            try
            {
                m_sockets[index].m_socketPtr.Close();
            }
            catch (Exception e)
            {
            }

            m_sockets[index] = null;

            // The guard keeps the count from going below zero if a slot is closed twice.
            if (m_numConnections > 0)
            {
                m_numConnections--;
            }

            // This callback is raised for every close through this path, including closes caused
            // by ObjectDisposedException in the send and accept handlers, not just a clean client
            // shutdown.
            if (m_socketCallback != null)
            {
                m_socketCallback.onSocketDisconnectedByClient(index);
            }
        }

        //
        ///<summary>
        //	Start waiting for socket data to be received from the client.
        //</summary>
        //
        //	PARAMETERS:
        //
        //	socketIndex
        //		The client ID, between 0 and MAX_CONNECTIONS - 1. Can be found in a
        //		connecting client via the callback function onSocketConnecting.
        //		Typically, this value is stored in a control object's userbyte.
        //
        //	RETURN:
        //		false - Failed to start waiting for data
        //		true - Waiting for data...
        //
        private bool waitForData(int socketIndex)
        {
            if (socketIndex < 0 ||
                socketIndex >= m_maxConnections ||
                m_sockets == null ||
                m_sockets[socketIndex] == null ||
                m_sockets[socketIndex].m_socketPtr == null)
            {
                // Error - communication is not available.
                return false;
            }
            try
            {
                if (m_sockets[socketIndex].m_asyncCallback == null)
                {
                    m_sockets[socketIndex].m_asyncCallback = new AsyncCallback(onDataReceived);
                    if (m_sockets[socketIndex].m_asyncCallback == null)
                    {
                        return false;
                    }
                }
                m_sockets[socketIndex].m_socketPtr.BeginReceive(m_sockets[socketIndex].m_dataBuffer,
                                                                0,
                                                                m_sockets[socketIndex].m_dataBuffer.Length,
                                                                SocketFlags.None,
                                                                m_sockets[socketIndex].m_asyncCallback,
                                                                m_sockets[socketIndex]);
            }
            catch(Exception e)
            {
                return false;
            }
            return true;
        }

        //
        ///<summary>
        //	CALLBACK FUNCTION FOR: BeginAccept()
        //
        //	Invoked when a client is connecting.
        //</summary>
        //
        // Synchronized, so accepts that complete together take different free slots.
        [MethodImpl(MethodImplOptions.Synchronized)]
        private void onClientConnect(IAsyncResult asyn)
        {
            // close() sets m_sockets to null, and a pending accept can still finish after that.
            // Leaving here avoids using the released slot array.
            if (m_sockets == null)
            {
                // Server has been shut down.
                return;
            }
            int index = -1;

            try
            {
                // Find an available slot for this new client.
                if (m_numConnections >= m_maxConnections)
                {
                    // Exceeded the maximum: reject this connection and
                    // keep listening, so a slot freed later is taken.
                    m_socketConnector.EndAccept(asyn).Close();
                    listenForConnections();
                    return;
                }

                index = 0;
                // Slots are reused. Example: with slots 0 and 2 taken, a new client gets index 0's
                // first free neighbour, slot 1, so client IDs are not in order of arrival.
                while (index < m_maxConnections &&
                       m_sockets[index] != null)
                {
                    index++;
                }
                if (index == m_maxConnections)
                {
                    // Reached the end of the list.
                    // Programming error or numConnections not up to date.
                    // Return...and don't restart
                    // listenForConnections() to bar
                    // additional connection attempts.
                    return;
                }

                Socket socketPtr = m_socketConnector.EndAccept(asyn);
                if (socketPtr == null)
                {
                    listenForConnections();
                    return;
                }
                IPEndPoint remoteClientInfo = (IPEndPoint)socketPtr.RemoteEndPoint;
                if (remoteClientInfo == null)
                {
                    listenForConnections();
                    return;
                }

                m_sockets[index] = new SocketConnection();
                if (m_sockets[index] == null)
                {
                    listenForConnections();
                    return;
                }

                // The count goes up before the host is told, so the index checks in the public
                // methods, which refuse everything while m_numConnections is 0, already accept
                // this index inside onSocketConnecting.
                m_numConnections++;

                m_sockets[index].m_socketIndex = index;
                m_sockets[index].m_socketPtr = socketPtr;
                m_sockets[index].m_ipAddress = remoteClientInfo.Address.ToString();

                // In manual mode the client is stored but nothing is received from it. The host
                // must call enableClientConnection(index) to start receiving and to get
                // onSocketConnected.
                if (m_autoAcceptConnections != true)
                {
                    if (m_socketCallback != null)
                    {
                        m_socketCallback.onSocketConnecting(index);
                        // The callback may have called close(), so listening starts again only if
                        // the listener still exists. With no callback set, listening is not
                        // started again at all.
                        if (m_socketConnector != null)
                        {
                            listenForConnections();
                        }
                    }

                    return;
                }

                // In auto mode enableClientConnection() both starts listening again and starts
                // receiving for this slot.
                if (enableClientConnection(index) == false)
                {
                    return;
                }
            }
            catch (ObjectDisposedException e)
            {
                // index is still -1 if the exception came before a slot was chosen, and
                // closeSocket() ignores a negative index.
                closeSocket(index);
            }
            catch (SocketException e)
            {
                // The accept failed, for example for a client that aborted during the handshake.
                // Listening starts again for the next client unless the server was closed.
                if (m_socketConnector != null)
                {
                    listenForConnections();
                }
            }
            catch (Exception e)
            {
            }
        }

        //
        ///<summary>
        //	CALLBACK FUNCTION FOR: BeginSend()
        //
        //	Invoked when data has been sent to a client.
        //</summary>
        //
        private void onEndSentData(IAsyncResult asyn)
        {
            int socketIndex = -1;
            try
            {
                SocketConnection connector = (SocketConnection)asyn.AsyncState;
                if (connector == null)
                {
                    return;
                }
                if (connector.m_socketPtr == null)
                {
                    return;
                }

                socketIndex = connector.m_socketIndex;
                // EndSend throws if the send failed. Only the disposed-socket case closes the
                // slot, and the callback is raised only after a successful end.
                connector.m_socketPtr.EndSend(asyn);

                if (m_socketCallback != null)
                {
                    m_socketCallback.onDataSentToClient(connector.m_socketIndex);
                }
            }
            catch (ObjectDisposedException e)
            {
                closeSocket(socketIndex);
            }
            catch (Exception e)
            {
            }
        }

        //
        ///<summary>
        //	CALLBACK FUNCTION FOR: BeginSend()
        //
        //	Invoked when a chunk of a file has been sent to a client.
        //</summary>
        //
        private void onEndSentFile(IAsyncResult asyn)
        {
            int socketIndex = -1;
            try
            {
                SocketConnection connector = (SocketConnection)asyn.AsyncState;
                if (connector == null)
                {
                    return;
                }
                if (connector.m_socketPtr == null)
                {
                    return;
                }

                socketIndex = connector.m_socketIndex;
                int bytesSent = connector.m_socketPtr.EndSend(asyn);

                // Every file ends with an empty send, queued after all of its chunks, so only that
                // send reports it: earlier chunks may complete after the flag has been set.
                if (connector.m_fileTransferComplete == true &&
                    bytesSent == 0 &&
                    m_socketCallback != null)
                {
                    // The flag is cleared before the host is told, so the same file is reported
                    // once even if more sends for it complete later.
                    m_sockets[socketIndex].m_fileTransferComplete = false;
                    m_socketCallback.onFileSentToClient(connector.m_socketIndex);
                }
            }
            catch (ObjectDisposedException e)
            {
                closeSocket(socketIndex);
            }
            catch (Exception e)
            {
            }
        }

        //
        ///<summary>
        //	CALLBACK FUNCTION FOR: BeginReceive()
        //
        //	Invoked when bytes have been received from the client, or the client
        //	has disconnected.
        //</summary>
        //
        private void onDataReceived(IAsyncResult asyn)
        {
            string responseFromClient;
            char[] readChars;
            SocketConnection connector;
            Decoder decoder;
            int bytesReceived;
            int leftovers = 0;
            int dataOffset = 0;
            int index = -1;

            try
            {
                connector = (SocketConnection)asyn.AsyncState;
                if (connector == null)
                {
                    return;
                }
                if (connector.m_socketPtr == null)
                {
                    return;
                }
                index = connector.m_socketIndex;

                bytesReceived = connector.m_socketPtr.EndReceive(asyn);
                // A read of zero bytes means the client shut down its side. closeSocket() frees
                // the slot and reports the disconnect.
                if (bytesReceived == 0)
                {
                    // Client has disconnected.
                    closeSocket(index);
                    return;
                }

                // Whether a file reception is pending decides how the bytes are read: while
                // receiveFile() has a stream open, received bytes go to the file first, and only
                // bytes past the expected count are treated as text.
                if (connector.m_receiveFileStream == null)
                {
                    // No file is transferring now. This is data.
                    leftovers = bytesReceived;
                }
                else
                {
                    // This is a file.
                    if (bytesReceived > connector.m_numFileBytesExpected)
                    {
                        // Write out all of the expected bytes of the last chunk.
                        connector.m_receiveFileStream.Write(connector.m_dataBuffer, 0, connector.m_numFileBytesExpected);
                        // The leftovers are data.
                        leftovers = bytesReceived - connector.m_numFileBytesExpected;
                        // Text that arrived in the same read as the end of a file starts right
                        // after the last file byte. Example: 1000 bytes expected and 1200 received
                        // gives 1000 bytes to the file, 200 leftovers and a data offset of 1000.
                        dataOffset = connector.m_numFileBytesExpected;
                    }
                    else
                    {
                        // Write out all of the chunk.
                        connector.m_receiveFileStream.Write(connector.m_dataBuffer, 0, bytesReceived);
                    }

                    // After an over-long read this goes negative, not zero, so the test below uses
                    // "<= 0" to end the file in both cases.
                    connector.m_numFileBytesExpected -= bytesReceived;
                    // Closing the stream here and setting it to null is what makes the next read
                    // count as text again and lets receiveFile() start a new reception.
                    if (connector.m_numFileBytesExpected <= 0)
                    {
                        connector.m_receiveFileStream.Close();
                        connector.m_receiveFileStream = null;
                        connector.m_numFileBytesExpected = 0;
                        connector.m_fileTransferComplete = false;

                        if (m_socketCallback != null)
                        {
                            m_socketCallback.onFileReceivedFromClient(connector.m_socketIndex);
                        }
                    }
                }

                if (leftovers > 0)
                {
                    // This is data.
                    if (connector.m_encodingReceive == null)
                    {
                        // Returning here skips waitForData(), so no more data is received on this
                        // connection until enableClientConnection() is called again.
                        return;
                    }
                    decoder = connector.m_decoderReceive;
                    if (decoder == null)
                    {
                        return;
                    }
                    // The array is sized by what the decoder gives for these bytes, counting the
                    // start of a character kept from the previous read.
                    readChars = new char[decoder.GetCharCount(connector.m_dataBuffer, dataOffset, leftovers)];
                    if (readChars == null)
                    {
                        return;
                    }
                    // The connection keeps its decoder from read to read, so a multi-byte character
                    // split across two reads is joined back together.
                    int charCount = decoder.GetChars(connector.m_dataBuffer, dataOffset, leftovers, readChars, 0);
                    responseFromClient = new string(readChars, 0, charCount);
                    if (responseFromClient == null)
                    {
                        return;
                    }
                    // Text builds up until a caller takes it with getDataReceived(index, true).
                    // The callback always gets the whole built-up string, not just the newest
                    // part.
                    connector.m_dataReceived += responseFromClient;

                    if (m_socketCallback != null)
                    {
                        m_socketCallback.onDataReceivedFromClient(index, connector.m_dataReceived);
                    }
                }

                // A new receive is started only after this read has been handled. That keeps one
                // BeginReceive pending per connection, so m_dataBuffer is never filled by two
                // reads at once.
                waitForData(connector.m_socketIndex);
            }
            catch (ObjectDisposedException e)
            {
                // A disposed socket, a failed receive (a reset client) or any other error, such
                // as a failed file write, ends receiving, so it closes the slot and reports it.
                closeSocket(index);
            }
            catch (SocketException e)
            {
                closeSocket(index);
            }
            catch (Exception e)
            {
                closeSocket(index);
            }
        }
        #endregion

        #region Private Fields

        private Socket m_socketConnector;   // The listening server socket

        // Used to control the server's auto-connection feature. It can be configured to
        // accept a connection automatically as a client connects (if true), or it can
        // await a command from the calling program to accept it (if false).
        private bool m_autoAcceptConnections;

        private int m_maxConnections;       // Maximum number of remote clients to accept
        private int m_numConnections;       // Current open connection count
        private int m_maxQueue;             // Maximum queue of incoming socket requests

        private SocketConnection[] m_sockets;   // Current open sockets
        private PD_SocketCallback m_socketCallback; // Registered callback object for messages to the application from the server
        #endregion
    }
}
