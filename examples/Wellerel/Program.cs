// wellerel example: a socket server and a client in one process, over 127.0.0.1. The client sends the server a
// line, the server sends the client a file (this program's own, or the one named), then the server closes.
// Usage: mono WellerelExample.exe [port [file]]
using System;
using System.IO;
using System.Linq;
using System.Threading;
using wellerel;

class Program
{
	// Both ends report to one callback object, on their socket threads; each event printed wakes Main.
	class Callback : PD_SocketCallback
	{
		public AutoResetEvent heard = new AutoResetEvent(false);

		void Say(string what) { Console.WriteLine(what); heard.Set(); }
		public override void onSocketConnected(int i) { Say("server: client " + i + " connected"); }
		public override void onDataReceivedFromClient(int i, string data) { Say("server: client " + i + " sent \"" + data + "\""); }
		public override void onFileReceivedFromServer() { Say("client: file received"); }
		public override void onSocketDisconnectedByServer() { Say("client: the server closed the connection"); }
	}

	static int Main(string[] args)
	{
		int port = args.Length > 0 ? int.Parse(args[0]) : 5025;
		string file = args.Length > 1 ? args[1] : typeof(Program).Assembly.Location;
		string copy = Path.Combine(Path.GetTempPath(), "wellerel_example.copy");
		var callback = new Callback();
		var server = new PD_SocketServer();
		var client = new PD_SocketClient();
		server.setSocketCallback(callback);
		client.setSocketCallback(callback);
		server.setAutoAcceptConnections(true);

		bool ok = File.Exists(file) && server.open(port, 1, 1) && client.connect("127.0.0.1", port) && callback.heard.WaitOne(5000)
			&& client.sendData("hello, server", true) && callback.heard.WaitOne(5000)
			&& client.receiveFile(copy, (int)new FileInfo(file).Length) && server.sendFile(0, file, true)
			&& callback.heard.WaitOne(5000);
		if (ok)
		{
			ok = File.ReadAllBytes(copy).SequenceEqual(File.ReadAllBytes(file));
			Console.WriteLine("client: " + copy + (ok ? " matches " : " differs from ") + file);
			server.close();
			ok &= callback.heard.WaitOne(5000) && !client.connected();
		}
		client.close();
		server.close();
		Console.WriteLine(ok ? "done" : "failed");
		return ok ? 0 : 1;
	}
}
