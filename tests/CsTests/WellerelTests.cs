using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using NUnit.Framework;
using wellerel;

// The socket server and client in one process on 127.0.0.1, as a library user runs them.
[TestFixture]
public class WellerelTests
{
	// Records the events, which arrive on socket threads; Until waits for them a few seconds at most.
	class Recorder : PD_SocketCallback
	{
		List<string> events = new List<string>();
		public string fromClient, fromServer;

		void Add(string e) { lock (events) { events.Add(e); Monitor.PulseAll(events); } }
		public int Count(string e) { lock (events) return events.FindAll(x => x == e).Count; }
		public bool Until(Func<bool> done)
		{
			DateTime end = DateTime.Now.AddSeconds(5);
			lock (events)
				while (!done())
					if (DateTime.Now >= end || !Monitor.Wait(events, end - DateTime.Now))
						return done();
			return true;
		}

		public override void onSocketConnecting(int i) { Add("connecting " + i); }
		public override void onSocketConnected(int i) { Add("connected " + i); }
		public override void onSocketDisconnectedByClient(int i) { Add("disconnected " + i); }
		public override void onDataReceivedFromClient(int i, string d) { fromClient = d; Add("text from " + i); }
		public override void onDataSentToClient(int i) { Add("text sent to " + i); }
		public override void onFileSentToClient(int i) { Add("file sent to " + i); }
		public override void onFileReceivedFromClient(int i) { Add("file from " + i); }
		public override void onDataReceivedFromServer(string d) { fromServer = d; Add("text from server"); }
		public override void onDataSentToServer() { Add("text sent to server"); }
		public override void onFileSentToServer() { Add("file sent to server"); }
		public override void onFileReceivedFromServer() { Add("file from server"); }
		public override void onSocketDisconnectedByServer() { Add("disconnected by server"); }
	}

	Recorder cb;
	PD_SocketServer server;
	List<PD_SocketClient> clients;
	string fileIn = Path.Combine(Path.GetTempPath(), "wellerel_in.bin");
	string fileOut = Path.Combine(Path.GetTempPath(), "wellerel_out.bin");
	byte[] bytes = new byte[25000];

	static int FreePort()
	{
		var l = new TcpListener(IPAddress.Loopback, 0);
		l.Start();
		int port = ((IPEndPoint)l.LocalEndpoint).Port;
		l.Stop();
		return port;
	}

	PD_SocketClient Client()
	{
		var c = new PD_SocketClient();
		c.setSocketCallback(cb);
		clients.Add(c);
		return c;
	}

	[SetUp]
	public void SetUp()
	{
		new Random(25).NextBytes(bytes);
		File.WriteAllBytes(fileIn, bytes);
		cb = new Recorder();
		server = new PD_SocketServer();
		server.setSocketCallback(cb);
		clients = new List<PD_SocketClient>();
	}

	[TearDown]
	public void TearDown()
	{
		foreach (var c in clients)
			c.close();
		server.close();
	}

	[Test]
	public void TextBothWaysAFileAndClose()
	{
		int port = FreePort();
		server.setAutoAcceptConnections(true);
		Assert.IsTrue(server.open(port, 2, 2));
		var client = Client();
		Assert.IsTrue(client.connect("127.0.0.1", port));
		Assert.IsTrue(cb.Until(() => cb.Count("connected 0") == 1));
		Assert.AreEqual(1, server.getNumSocketConnections());
		Assert.AreEqual("127.0.0.1", server.getClientIpAddress(0));

		Assert.IsTrue(client.sendData("hello server", true));
		Assert.IsTrue(cb.Until(() => cb.fromClient == "hello server" && cb.Count("text sent to server") == 1));
		Assert.AreEqual("hello server", server.getDataReceived(0, true));
		Assert.IsTrue(server.sendData(0, "hello client", true));
		Assert.IsTrue(cb.Until(() => cb.fromServer == "hello client" && cb.Count("text sent to 0") == 1));

		Assert.IsTrue(client.receiveFile(fileOut, bytes.Length));
		Assert.IsTrue(server.sendFile(0, fileIn, true));
		Assert.IsTrue(cb.Until(() => cb.Count("file from server") == 1 && cb.Count("file sent to 0") >= 1));
		Assert.AreEqual(bytes, File.ReadAllBytes(fileOut));
		// One short block, full blocks and a short one, exactly one full block: each file is reported sent once.
		int sent = 0;
		foreach (int size in new[] { 777, 21257, 10240 })
		{
			var part = new byte[size];
			Array.Copy(bytes, part, size);
			File.WriteAllBytes(fileIn, part);
			Assert.IsTrue(server.receiveFile(0, fileOut, size));
			Assert.IsTrue(client.sendFile(fileIn, true));
			sent++;
			Assert.IsTrue(cb.Until(() => cb.Count("file from 0") == sent && cb.Count("file sent to server") >= sent));
			Assert.AreEqual(sent, cb.Count("file sent to server"), size + " bytes");
			Assert.AreEqual(part, File.ReadAllBytes(fileOut), size + " bytes");
		}

		// A file of many blocks to a second client that reads it slowly, through a small buffer: the file is
		// reported sent only once its last block has gone, not while blocks are still queued behind the part read.
		var big = new byte[16 << 20];
		new Random(20).NextBytes(big);
		File.WriteAllBytes(fileIn, big);
		var slow = new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);
		slow.ReceiveTimeout = 5000;
		slow.ReceiveBufferSize = 1 << 16;
		slow.Connect(IPAddress.Loopback, port);
		Assert.IsTrue(cb.Until(() => cb.Count("connected 1") == 1));
		Assert.IsTrue(server.sendFile(1, fileIn, true));
		var got = new byte[big.Length];
		int read = 0;
		for (int n = 1; read < (1 << 20) && n > 0; read += n)
			n = slow.Receive(got, read, (1 << 20) - read, SocketFlags.None);
		Thread.Sleep(300);
		Assert.AreEqual(0, cb.Count("file sent to 1"), "reported sent with " + read + " of " + big.Length + " bytes read");
		for (int n = 1; read < big.Length && n > 0; read += n)
			n = slow.Receive(got, read, big.Length - read, SocketFlags.None);
		Assert.IsTrue(cb.Until(() => cb.Count("file sent to 1") == 1));
		Assert.IsTrue(got.SequenceEqual(big));
		slow.Close();
		Assert.IsTrue(cb.Until(() => cb.Count("disconnected 1") == 1));

		// Closed while a file is awaited, the client lets the file go and can await one on its next connection.
		Assert.IsTrue(client.receiveFile(fileOut, bytes.Length));
		client.close();
		Assert.IsTrue(cb.Until(() => cb.Count("disconnected 0") == 1));
		Assert.AreEqual(0, server.getNumSocketConnections());
		client.setSocketCallback(cb);
		Assert.IsTrue(client.connect("127.0.0.1", port));
		Assert.IsTrue(cb.Until(() => cb.Count("connected 0") == 2));
		Assert.IsTrue(client.receiveFile(fileOut, big.Length));
		Assert.IsTrue(server.sendFile(0, fileIn, true));
		Assert.IsTrue(cb.Until(() => cb.Count("file from server") == 2));
		Assert.IsTrue(File.ReadAllBytes(fileOut).SequenceEqual(big));
		// The server closed while a file is awaited keeps the part that has come.
		Assert.IsTrue(server.receiveFile(0, fileOut, 1000));
		Assert.IsTrue(client.sendData("part", false));
		Thread.Sleep(300);
		server.close();
		Assert.AreEqual("part", File.ReadAllText(fileOut));
		Assert.IsFalse(server.serverOpened());
	}

	// Room for one: a second client is turned away and hears it; the first leaves by a reset, which frees its
	// slot, and the next client is accepted.
	[Test]
	public void OneSlotRejectsAnotherClientAndIsFreedByAReset()
	{
		int port = FreePort();
		server.setAutoAcceptConnections(true);
		Assert.IsTrue(server.open(port, 0, 1));
		var first = new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);
		first.Connect(IPAddress.Loopback, port);
		Assert.IsTrue(cb.Until(() => cb.Count("connected 0") == 1));
		var second = Client();
		Assert.IsTrue(second.connect("127.0.0.1", port));
		Assert.IsTrue(cb.Until(() => cb.Count("disconnected by server") == 1));
		Assert.IsFalse(second.connected());
		Assert.AreEqual(1, server.getNumSocketConnections());

		first.LingerState = new LingerOption(true, 0);
		first.Close();
		Assert.IsTrue(cb.Until(() => cb.Count("disconnected 0") == 1));
		Assert.AreEqual(0, server.getNumSocketConnections());
		Assert.IsTrue(Client().connect("127.0.0.1", port));
		Assert.IsTrue(cb.Until(() => cb.Count("connected 0") == 2));
	}

	[Test]
	public void SocketOpenHoldsWhileIdleAndTheClientHearsTheServerClose()
	{
		int port = FreePort();
		server.setAutoAcceptConnections(true);
		Assert.IsTrue(server.open(port, 1, 1));
		var client = Client();
		Assert.IsTrue(client.connect("127.0.0.1", port));
		Assert.IsTrue(cb.Until(() => cb.Count("connected 0") == 1));
		Assert.IsTrue(client.socketOpen(100000));
		Assert.IsTrue(server.socketOpen(0, 100000));

		server.close();
		Assert.IsTrue(cb.Until(() => cb.Count("disconnected by server") == 1));
		Assert.IsFalse(client.connected());
		Assert.IsFalse(client.socketOpen(0));
	}

	[Test]
	public void ManualModeReadsNothingUntilEnabledThenSplitsFileFromText()
	{
		int port = FreePort();
		Assert.IsTrue(server.open(port, 1, 1));
		var client = Client();
		Assert.IsTrue(client.connect("127.0.0.1", port));
		Assert.IsTrue(cb.Until(() => cb.Count("connecting 0") == 1));
		Assert.IsTrue(server.receiveFile(0, fileOut, bytes.Length));
		// Sent in full before the server reads, so the file's last bytes and the text come in one read.
		Assert.IsTrue(client.sendFile(fileIn, false));
		Assert.IsTrue(client.sendData("tail", false));
		Thread.Sleep(300);
		Assert.AreEqual(0, cb.Count("connected 0") + cb.Count("file from 0"));

		Assert.IsTrue(server.enableClientConnection(0));
		Assert.IsTrue(cb.Until(() => cb.Count("file from 0") == 1 && cb.fromClient == "tail"));
		Assert.AreEqual(1, cb.Count("connected 0"));
		Assert.AreEqual(bytes, File.ReadAllBytes(fileOut));
	}

	// A client that resets while it waits to be accepted fails its accept; the server goes on taking clients.
	[Test]
	public void AClientResetBeforeItIsAcceptedLeavesTheServerAccepting()
	{
		int port = FreePort();
		server.setSocketCallback(null);
		Assert.IsTrue(server.open(port, 2, 2));
		// In manual mode with no callback, accepting starts again only when the first client is enabled.
		var first = new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);
		first.Connect(IPAddress.Loopback, port);
		var aborted = new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);
		aborted.Connect(IPAddress.Loopback, port);
		aborted.LingerState = new LingerOption(true, 0);
		aborted.Close();
		Thread.Sleep(300);
		server.setSocketCallback(cb);
		Assert.IsTrue(server.enableClientConnection(0));
		Assert.IsTrue(Client().connect("127.0.0.1", port));
		Assert.IsTrue(cb.Until(() => cb.Count("connecting 1") == 1));
		first.Close();
	}

	// A character whose bytes come in two reads arrives whole both ways; a client whose server resets hears it.
	[Test]
	public void ACharacterSplitAcrossReadsArrivesWholeAndAResetIsHeard()
	{
		var split = new[] { new byte[] { (byte)'a', 0xF0, 0x9F, 0x98 }, new byte[] { 0x80 } };
		var listener = new TcpListener(IPAddress.Loopback, 0);
		listener.Start();
		var client = Client();
		Assert.IsTrue(client.connect("127.0.0.1", ((IPEndPoint)listener.LocalEndpoint).Port));
		var peer = listener.AcceptSocket();
		listener.Stop();
		peer.Send(split[0]);
		Thread.Sleep(200);
		peer.Send(split[1]);
		Assert.IsTrue(cb.Until(() => cb.fromServer == "a\U0001F600"), cb.fromServer);
		peer.LingerState = new LingerOption(true, 0);
		peer.Close();
		Assert.IsTrue(cb.Until(() => cb.Count("disconnected by server") == 1));
		Assert.IsFalse(client.connected());

		int port = FreePort();
		server.setAutoAcceptConnections(true);
		Assert.IsTrue(server.open(port, 1, 1));
		var raw = new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);
		raw.Connect(IPAddress.Loopback, port);
		Assert.IsTrue(cb.Until(() => cb.Count("connected 0") == 1));
		raw.Send(split[0]);
		Thread.Sleep(200);
		raw.Send(split[1]);
		Assert.IsTrue(cb.Until(() => cb.fromClient == "a\U0001F600"), cb.fromClient);
		raw.Close();
	}

	[Test]
	public void NothingIsSentWithoutAConnectionAndAFailedConnectCanBeRetried()
	{
		int port = FreePort();
		var client = Client();
		Assert.IsFalse(client.connect("127.0.0.1", port));
		Assert.IsFalse(client.connected());
		Assert.IsFalse(client.sendData("x", false));
		Assert.IsFalse(client.sendFile(fileIn, false));

		server.setAutoAcceptConnections(true);
		Assert.IsTrue(server.open(port, 1, 1));
		Assert.IsFalse(server.sendData(0, "x", false));
		Assert.IsTrue(client.connect("127.0.0.1", port));
		Assert.IsTrue(cb.Until(() => cb.Count("connected 0") == 1));
	}
}
