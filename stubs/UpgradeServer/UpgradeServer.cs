// STAND-IN: the upgrade address that the program's check for upgrade asks (GeoVISpro.CheckForUpgrade:
// registry setting Interface\UpgradeAddress, asked with ?version=<current version>), which can't be
// reached from here. A small HTTP server on 127.0.0.1 that answers every request with the latest
// version it was given on the first line and the page of that version on the second.
//   mono UpgradeServer.exe <latest version> [port] [page]
// It prints the address to put in the setting and serves until it is stopped.
using System;
using System.IO;
using System.Net;
using System.Threading;

namespace UpgradeServer
{
	public static class Program
	{
		public static int Main(string[] args)
		{
			if (args.Length < 1)
			{
				Console.Error.WriteLine("usage: UpgradeServer <latest version> [port] [page]");
				return 1;
			}
			int port = args.Length > 1 ? int.Parse(args[1]) : 8765;
			using (HttpListener server = Start(args[0], port, args.Length > 2 ? args[2] : null))
			{
				Console.WriteLine("http://127.0.0.1:" + port + "/");
				Thread.Sleep(Timeout.Infinite);
			}
			return 0;
		}

		/// <summary>Starts answering at http://127.0.0.1:port/; the page defaults to
		/// http://127.0.0.1:port/download/&lt;version&gt;. Stop it with Close.</summary>
		public static HttpListener Start(string latest, int port, string page = null)
		{
			string prefix = "http://127.0.0.1:" + port + "/";
			var server = new HttpListener();
			server.Prefixes.Add(prefix);
			server.Start();
			string answer = latest + "\r\n" + (page ?? prefix + "download/" + latest) + "\r\n";
			new Thread(() =>
			{
				while (server.IsListening)
				{
					HttpListenerContext call;
					try { call = server.GetContext(); }
					catch (Exception e) when (e is HttpListenerException || e is ObjectDisposedException || e is InvalidOperationException) { return; }
					Console.WriteLine("asked by version " + (call.Request.QueryString["version"] ?? "?"));
					using (var w = new StreamWriter(call.Response.OutputStream)) w.Write(answer);
				}
			}) { IsBackground = true }.Start();
			return server;
		}
	}
}
