/*
 * Wraps one TCP client connection that sends text or file contents and receives a stream of raw
 * file bytes and text. connect opens the socket and starts a chain of asynchronous receives. Each
 * completion in onDataReceived sends bytes to any pending receive file first, then decodes the
 * rest as text into an accumulating string. It then notifies the PD_SocketCallback listener and
 * queues the next receive. receiveFile must be called before a file's bytes arrive so they are
 * diverted; closeSocket tears down and reports when the server ends the connection or a call
 * fails.
 */
using System;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Windows.Forms;
using System.Runtime.InteropServices;

namespace wellerel
{
	public class PD_SocketClient
	{
		private System.Net.Sockets.Socket m_socket;
		private System.AsyncCallback m_asyncCallback;
		private System.Text.Encoding m_encodingReceive;
		private System.Text.Decoder m_decoderReceive;
		private System.Text.Encoding m_encodingSend;
		/// <summary>
		/// Shared receive buffer of 10240 bytes; each BeginReceive fills it from offset 0, and
		/// receiveFile uses its length as the file's write buffer size.
		/// </summary>
		private Byte[] m_dataBuffer;
		/// <summary>
		/// Text gathered across receives; it stays until getDataReceived consumes it, and appending
		/// to the initial null yields just the new text.
		/// </summary>
		private string m_dataReceived;
		private PD_SocketCallback m_socketCallback;
		private System.IO.FileStream m_receiveFileStream;
		/// <summary>
		/// Bytes still owed to the open receive file; onDataReceived counts it down to zero or
		/// below on the final chunk, then resets it to 0.
		/// </summary>
		private Int32 m_numFileBytesExpected;

		public PD_SocketClient()
		{
			m_socket = null;
			m_asyncCallback = null;
			m_encodingReceive = Encoding.UTF8;
			// The decoder comes from the receive encoding and must be rebuilt whenever that
			// encoding changes, as setEncoding does.
			m_decoderReceive = m_encodingReceive.GetDecoder();
			m_encodingSend = Encoding.UTF8;
			m_dataBuffer = new Byte[1024 * 10];		// 10K buffer
			m_dataReceived = null;
			m_socketCallback = null;
			m_receiveFileStream = null;
			m_numFileBytesExpected = 0;
		}

		public void setSocketCallback(PD_SocketCallback callback)
		{
			m_socketCallback = callback;
		}

		/// <summary>
		/// A null argument leaves that side unchanged; a new receive encoding also gets a fresh
		/// decoder, dropping any partial character the old one held.
		/// </summary>
		public void setEncoding(Encoding encodingReceive, Encoding encodingSend)
		{
			if (encodingReceive != null)
			{
				m_encodingReceive = encodingReceive;
				m_decoderReceive = encodingReceive.GetDecoder();
			}
			if (encodingSend != null)
				m_encodingSend = encodingSend;
		}

		/// <summary>
		/// Reports only whether a socket object is held, not whether the peer is still there;
		/// socketOpen probes that.
		/// </summary>
		public bool connected()
		{
			if (m_socket == null)
				return false;

			return true;
		}

		/// <summary>
		/// Returns true at once if a socket is already held, without looking at the address. Only
		/// literal IPv4 addresses are parsed, with no name lookup. Any exception, such as a bad
		/// address or a refused connection, clears m_socket and returns false.
		/// </summary>
		public bool connect(string ipAddress, Int32 port)
		{
			if (m_socket != null)
				return true;

			try
			{
				m_socket = new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);
				if (m_socket == null)
					return false;

				IPAddress ipClient = System.Net.IPAddress.Parse(ipAddress);
				IPEndPoint ipEnd = new IPEndPoint(ipClient, port);
				if (ipEnd == null)
				{
					m_socket = null;
					return false;
				}

				m_socket.Connect(ipEnd);

				// Once this receive is queued, onDataReceived may run on another thread before
				// connect returns.
				waitForData();
			}
			catch (Exception ex)
			{
				m_socket = null;
				return false;
			}

			return true;
		}

		/// <summary>
		/// Clearing the listener first means any receive or send completion still in flight reports
		/// nothing. A partly received file is closed as it stands. Shutdown and Close errors are
		/// ignored, so the socket reference is always cleared.
		/// </summary>
		public void close()
		{
			setSocketCallback(null);
			if (m_receiveFileStream != null)
			{
				m_receiveFileStream.Close();
				m_receiveFileStream = null;
				m_numFileBytesExpected = 0;
			}
			if (m_socket == null)
				return;

			try
			{
				m_socket.Shutdown(SocketShutdown.Both);
			}
			catch (Exception ex)
			{
			}

			try
			{
				m_socket.Close();
			}
			catch (Exception ex)
			{
			}

			m_socket = null;
		}

		/// <summary>
		/// With consume false the text stays and keeps growing; with true it is reset, so the next
		/// receive starts a fresh string. Returns null when nothing is held.
		/// </summary>
		public string getDataReceived(bool consume)
		{
			if (!consume)
				return m_dataReceived;

			string ret = m_dataReceived;
			m_dataReceived = null;

			return ret;
		}

		/// <summary>
		/// Null data counts as success with nothing sent. An asynchronous send reports success once
		/// queued, and onEndSentData announces its completion later. A disposed socket is torn down
		/// with a disconnect notice; other errors just return false.
		/// </summary>
		public bool sendData(string data, bool asynchronous)
		{
			if (data == null)
				return true;

			if (m_socket == null)
				return false;

			try
			{
				if (m_encodingSend == null)
					return false;

				Byte[] byData = m_encodingSend.GetBytes(data);
				if (byData == null)
					return false;

				if (asynchronous)
				{
					m_socket.BeginSend(byData, 0, byData.Length, SocketFlags.None, new AsyncCallback(onEndSentData), m_socket);
				}
				else
				{
					m_socket.Send(byData);
				}
			}
			catch (ObjectDisposedException ex)
			{
				closeSocket();
				return false;
			}
			catch (Exception ex)
			{
				return false;
			}

			return true;
		}

		/// <summary>
		/// Fails if a file is already being received. Otherwise it creates or overwrites the file
		/// at filePath, and the next fileSize incoming bytes go into it rather than into the text.
		/// </summary>
		public bool receiveFile(string filePath, Int32 fileSize)
		{
			if (m_receiveFileStream != null)
				return false;

			try
			{
				m_numFileBytesExpected = 0;
				m_receiveFileStream = System.IO.File.Create(filePath, m_dataBuffer.Length);
				if (m_receiveFileStream == null)
					return false;

				m_numFileBytesExpected = fileSize;
			}
			catch (Exception ex)
			{
				return false;
			}

			return true;
		}

		/// <summary>
		/// Reads the file in 10240-byte blocks and sends each one; the last pass reads 0 bytes and
		/// sends an empty block, which ends the loop. The file is closed on both the success and
		/// failure paths.
		/// </summary>
		public bool sendFile(string filePath, bool asynchronous)
		{
			Int32 numBytesRead;
			Byte[] dataBuffer;
			System.IO.FileStream fStream = null;

			if (m_socket == null)
				return false;

			try
			{
				dataBuffer = new byte[1024 * 10];		// 10K buffer
				if (dataBuffer == null)
					return false;

				fStream = System.IO.File.OpenRead(filePath);
				if (fStream == null)
					return false;

				do
				{
					numBytesRead = fStream.Read(dataBuffer, 0, 1024 * 10);
					if (asynchronous)
					{
						// The state flags the last block: only the zero-length send that always
						// ends the loop carries it, so the file is reported sent once. Each pending
						// send keeps its own buffer, so the next read goes into a new one.
						m_socket.BeginSend(dataBuffer, 0, numBytesRead, SocketFlags.None, new AsyncCallback(onEndSentFile), numBytesRead == 0);
						dataBuffer = new byte[1024 * 10];
					}
					else
					{
						m_socket.Send(dataBuffer, numBytesRead, SocketFlags.None);
					}
				}
				while(numBytesRead > 0);
			}
			catch (Exception ex)
			{
				if (fStream != null)
					fStream.Close();
				return false;
			}

			if (fStream != null)
				fStream.Close();
			return true;
		}

		// Callback
		private void onDataReceived(IAsyncResult asyn)
		{
			// Runs when each BeginReceive completes and is the only place received bytes are split
			// between the pending file and the text.
			String strData;
			Char[] chars;
			System.Text.Decoder decoder;
			Int32 endIndex;
			Int32 numBytesToStore = 0;

			if (m_socket == null)
				return;

			try
			{
				// EndReceive returns the byte count, so endIndex is the number of valid bytes in
				// m_dataBuffer. Zero means the server closed its side: tear down and tell the listener.
				endIndex = m_socket.EndReceive(asyn);
				if (endIndex == 0)
				{
					closeSocket();
					return;
				}

				if (m_receiveFileStream == null)
				{
					numBytesToStore = endIndex;
				}
				else
				{
					// Write receive file data.
					if (endIndex > m_numFileBytesExpected)
					{
						// Example: with 100 bytes expected and 150 received, 100 are written,
						// numBytesToStore becomes 50, and the count falls to -50, so the file is
						// closed and the last 50 bytes are decoded as text.
						m_receiveFileStream.Write(m_dataBuffer, 0, m_numFileBytesExpected);
						numBytesToStore = endIndex - m_numFileBytesExpected;
					}
					else
					{
						m_receiveFileStream.Write(m_dataBuffer, 0, endIndex);
					}

					// Subtracting the whole read, not just the part written, is what brings the
					// count to zero or below on the final chunk.
					m_numFileBytesExpected -= endIndex;
					if (m_numFileBytesExpected <= 0)
					{
						m_receiveFileStream.Close();
						m_receiveFileStream = null;
						m_numFileBytesExpected = 0;

						// Notify callbacks that file has been saved.
						if (m_socketCallback != null)
							m_socketCallback.onFileReceivedFromServer();
					}
				}

				if (numBytesToStore > 0)
				{
					if (m_encodingReceive == null)
						return;

					decoder = m_decoderReceive;
					if (decoder == null)
						return;

					chars = new Char[decoder.GetCharCount(m_dataBuffer, endIndex - numBytesToStore, numBytesToStore)];
					if (chars == null)
						return;

					// Text bytes always sit at the tail of the buffer, so decoding starts at
					// endIndex - numBytesToStore. The decoder is kept from read to read, so a
					// multibyte character split across two reads is joined back together.
					Int32 numChars = decoder.GetChars(m_dataBuffer, endIndex - numBytesToStore, numBytesToStore, chars, 0);

					strData = new String(chars, 0, numChars);
					if (strData == null)
						return;

					// The text is appended, not replaced, so the listener gets all the unconsumed
					// text each time, including what it saw before.
					m_dataReceived += strData;

					if (m_socketCallback != null)
						m_socketCallback.onDataReceivedFromServer(m_dataReceived);
				}

				// The next receive is queued only after this one is handled, so receives never
				// overlap and m_dataBuffer is not refilled while it is being read.
				waitForData();
			}
			catch (ObjectDisposedException ex)
			{
				closeSocket();
				m_socket = null;
			}
			catch (Exception ex)
			{
				// Any other error, such as a reset connection or a failed file write, ends
				// receiving, so the connection is closed and the listener told.
				closeSocket();
			}
		}

		// Callback
		private void onEndSentData(IAsyncResult asyn)
		{
			if (m_socket == null)
				return;

			try
			{
				// Completes a send queued by sendData, and the listener is told once per queued
				// send. A disposed socket triggers teardown; other send errors are ignored.
				m_socket.EndSend(asyn);

				if (m_socketCallback != null)
					m_socketCallback.onDataSentToServer();
			}
			catch (ObjectDisposedException ex)
			{
				closeSocket();
				m_socket = null;
			}
			catch (Exception ex)
			{
				return;
			}
		}

		// Callback
		private void onEndSentFile(IAsyncResult asyn)
		{
			if (m_socket == null)
				return;

			try
			{
				// AsyncState is the boxed last-block flag given by sendFile, so only the final
				// empty block raises onFileSentToServer.
				bool lastBlock = (bool)asyn.AsyncState;

				m_socket.EndSend(asyn);

				if (lastBlock)
				{
					if (m_socketCallback != null)
						m_socketCallback.onFileSentToServer();
				}
			}
			catch (ObjectDisposedException ex)
			{
				closeSocket();
				m_socket = null;
			}
			catch (Exception ex)
			{
				return;
			}
		}

		/// <summary>
		/// The timeout is in microseconds, as Socket.Poll expects. SelectRead with nothing to read
		/// means the peer has closed the connection.
		/// </summary>
		public bool socketOpen(Int32 timeout)		// timeout - In microseconds
		{
			if (m_socket == null)
				return false;

			if (m_socket.Poll(timeout, SelectMode.SelectRead) && m_socket.Available == 0)
				return false;
			return true;
		}

		/// <summary>
		/// Teardown for when the server ends the connection or an operation fails. Unlike close, it
		/// keeps the listener and notifies it. A call after teardown returns at once, so it reports
		/// nothing again.
		/// </summary>
		private void closeSocket()
		{
			if (m_socket == null)
				return;

			if (m_receiveFileStream != null)
			{
				m_receiveFileStream.Close();
				m_receiveFileStream = null;
				m_numFileBytesExpected = 0;
			}

			try
			{
				m_socket.Shutdown(SocketShutdown.Both);
			}
			catch (Exception ex)
			{
			}

			try
			{
				m_socket.Close();
			}
			catch (Exception ex)
			{
			}

			m_socket = null;
			if (m_socketCallback != null)
				m_socketCallback.onSocketDisconnectedByServer();
		}

		/// <summary>
		/// Creates the receive delegate once and reuses it, and each call queues one receive into
		/// the whole of m_dataBuffer. Returns false when there is no socket or BeginReceive throws,
		/// and the listener is not told.
		/// </summary>
		private bool waitForData()
		{
			if (m_socket == null)
				return false;

			try
			{
				if (m_asyncCallback == null)
				{
					m_asyncCallback = new AsyncCallback(onDataReceived);
					if (m_asyncCallback == null)
						return false;
				}
				m_socket.BeginReceive(m_dataBuffer, 0, m_dataBuffer.Length, SocketFlags.None, m_asyncCallback, null);
			}
			catch (Exception ex)
			{
				return false;
			}

			return true;
		}
	}

	/// <summary>
	/// A per-connection bundle with the same receive, send and file fields and defaults as
	/// PD_SocketClient, plus an index, a peer address string and a file-completion flag; it has no
	/// behavior of its own.
	/// </summary>
	public class SocketConnection
	{
		public Int32 m_socketIndex;
		public string m_ipAddress;
		public System.Net.Sockets.Socket m_socketPtr;
		public System.AsyncCallback m_asyncCallback;
		public Encoding m_encodingReceive;
		public Decoder m_decoderReceive;
		public Encoding m_encodingSend;
		public Byte[] m_dataBuffer;
		public string m_dataReceived;
		public System.IO.FileStream m_receiveFileStream;
		public Int32 m_numFileBytesExpected;
		public Boolean m_fileTransferComplete;

		public SocketConnection()
		{
			m_socketIndex = 0;
			m_ipAddress = null;
			m_socketPtr = null;
			m_asyncCallback = null;
			m_encodingReceive = Encoding.UTF8;
			m_decoderReceive = m_encodingReceive.GetDecoder();
			m_encodingSend = Encoding.UTF8;
			m_dataBuffer = new Byte[1024 * 10];		// 10K buffer
			m_dataReceived = null;
			m_receiveFileStream = null;
			m_numFileBytesExpected = 0;
			m_fileTransferComplete = false;
		}
	}
}
