// Stands in for SQL Server: the console program that listens on 127.0.0.1 and serves each TDS connection
// on its own thread. Usage: SqlServer <port> <datafolder>; each database is <datafolder>/<name>.sqlite.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Runtime.InteropServices;
using System.Threading;

namespace SqlServerStandIn {
	static class Program {
		static int Main(string[] args) {
			if(args.Length < 2) {
				Console.Error.WriteLine("usage: SqlServer <port> <datafolder>");
				return 2;
			}
			int port = int.Parse(args[0]);
			Engine.Folder = Path.GetFullPath(args[1]);
			Directory.CreateDirectory(Engine.Folder);
			Engine.CreateDatabase("master", true);
			// Listens on the loopback address only, whereas SQL Server can accept connections on
			// every network address it is configured for.
			TcpListener listener = new TcpListener(IPAddress.Loopback, port);
			listener.Start();
			List<Session> sessions = new List<Session>();
			Action<PosixSignalContext> stop = c => { c.Cancel = true; listener.Stop(); };
			using PosixSignalRegistration term = PosixSignalRegistration.Create(PosixSignal.SIGTERM, stop);
			using PosixSignalRegistration interrupt = PosixSignalRegistration.Create(PosixSignal.SIGINT, stop);
			Console.WriteLine("listening on " + port);
			try {
				while(true) {
					Session session = new Session(listener.AcceptTcpClient());
					lock(sessions) sessions.Add(session);
					session.Thread = new Thread(() => {
						session.Run();
						lock(sessions) sessions.Remove(session);
					});
					session.Thread.IsBackground = true;
					session.Thread.Start();
				}
			} catch(SocketException) {
			} catch(ObjectDisposedException) {
			}
			Session[] open;
			lock(sessions) open = sessions.ToArray();
			foreach(Session session in open)
				session.Close();
			foreach(Session session in open)
				session.Thread.Join(5000);
			Console.WriteLine("stopped");
			return 0;
		}
	}
}
