// Stand-in for the vendor's release-info web server, which Help > Check Latest Release
// (003 FormMain.menuHelpUpdateCheck_Click) asks for "http://www.vendor.example/en/update/<id>.txt".
// This machine has no such host, so the try points HttpWebRequest here with http_proxy: the
// request then arrives proxy-style, with the absolute URL in the request line.
// Usage: mono ReleaseServer.exe <folder> <port>
// Serves <folder>/<file name of the URL's path> on 127.0.0.1:<port>; anything else is 404.
using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;

namespace ReleaseServer
{
	class Program
	{
		static int Main(string[] args)
		{
			if (args.Length != 2)
			{
				Console.Error.WriteLine("usage: ReleaseServer.exe <folder> <port>");
				return 2;
			}
			string folder = Path.GetFullPath(args[0]);
			TcpListener listener = new TcpListener(IPAddress.Loopback, int.Parse(args[1]));
			listener.Start();
			Console.WriteLine("serving " + folder + " on 127.0.0.1:" + args[1]);
			while (true)
			{
				using (TcpClient client = listener.AcceptTcpClient())
				{
					try
					{
						answer(client.GetStream(), folder);
					}
					catch (IOException)
					{
					}
				}
			}
		}

		/// <summary>
		/// Reads one request and answers it with the file or 404, then closes the connection.
		/// </summary>
		static void answer(NetworkStream stream, string folder)
		{
			StreamReader reader = new StreamReader(stream, Encoding.ASCII);
			string requestLine = reader.ReadLine();
			string line;
			while ((line = reader.ReadLine()) != null && line != "")
			{
			}
			if (requestLine == null)
			{
				return;
			}

			// "GET http://host/path HTTP/1.1" through a proxy, "GET /path HTTP/1.1" directly.
			string[] parts = requestLine.Split(' ');
			string path = parts.Length == 3 ? parts[1] : "";
			Uri uri;
			if (Uri.TryCreate(path, UriKind.Absolute, out uri))
			{
				path = uri.AbsolutePath;
			}
			string name = Path.GetFileName(path);
			string file = Path.Combine(folder, name);
			byte[] body;
			string status;
			if (parts[0] == "GET" && name != "" && File.Exists(file))
			{
				body = File.ReadAllBytes(file);
				status = "200 OK";
			}
			else
			{
				body = Encoding.ASCII.GetBytes("Not Found");
				status = "404 Not Found";
			}
			Console.WriteLine(requestLine + " -> " + status);

			byte[] head = Encoding.ASCII.GetBytes("HTTP/1.1 " + status + "\r\n"
				+ "Content-Type: text/plain\r\n"
				+ "Content-Length: " + body.Length + "\r\n"
				+ "Connection: close\r\n\r\n");
			stream.Write(head, 0, head.Length);
			stream.Write(body, 0, body.Length);
		}
	}
}
