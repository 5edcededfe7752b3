using System;

namespace wellerel
{
	// Base class of the callback object handed to PD_SocketServer.setSocketCallback and
	// PD_SocketClient.setSocketCallback. The server and client call it from their socket
	// threads; a derived class overrides the events it wants. The base drops every event.
	public class PD_SocketCallback
	{
		public PD_SocketCallback()
		{
		}

		// Server events; socketIndex is the client ID.
		public virtual void onSocketConnecting(Int32 socketIndex) { }
		public virtual void onSocketConnected(Int32 socketIndex) { }
		public virtual void onSocketDisconnectedByClient(Int32 socketIndex) { }
		public virtual void onDataReceivedFromClient(Int32 socketIndex, string dataReceived) { }
		public virtual void onDataSentToClient(Int32 socketIndex) { }
		public virtual void onFileSentToClient(Int32 socketIndex) { }
		public virtual void onFileReceivedFromClient(Int32 socketIndex) { }

		// Client events.
		public virtual void onDataReceivedFromServer(string dataReceived) { }
		public virtual void onDataSentToServer() { }
		public virtual void onFileSentToServer() { }
		public virtual void onFileReceivedFromServer() { }
		public virtual void onSocketDisconnectedByServer() { }
	}
}
