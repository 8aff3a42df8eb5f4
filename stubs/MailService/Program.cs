// Stands in for the error-report web service: answers the SOAP SendMail call of the client's
// PelvanixWebService proxy on 127.0.0.1 and writes each message to a file in an outbox folder.
// Usage: MailService <port> <outbox folder>
using System;
using System.IO;
using System.Net;
using System.Text;
using System.Threading;
using System.Xml;

namespace MailService {
	public static class Program {
		const string ServiceNamespace = "http://tempuri.org/PelvanixWebService/Service1";
		const string SoapNamespace = "http://schemas.xmlsoap.org/soap/envelope/";
		static int count;

		public static int Main(string[] args) {
			if (args.Length < 2) {
				Console.Error.WriteLine("usage: MailService <port> <outbox folder>");
				return 2;
			}
			string outbox = Path.GetFullPath(args[1]);
			Directory.CreateDirectory(outbox);
			HttpListener listener = new HttpListener();
			listener.Prefixes.Add("http://127.0.0.1:" + int.Parse(args[0]) + "/");
			listener.Start();
			Console.WriteLine("mail service listening on 127.0.0.1:" + args[0] + ", outbox " + outbox);
			while (true) {
				HttpListenerContext context = listener.GetContext();
				try {
					Answer(context, outbox);
				} catch (Exception ex) {
					Console.Error.WriteLine(ex.Message);
				} finally {
					context.Response.Close();
				}
			}
		}

		static void Answer(HttpListenerContext context, string outbox) {
			XmlDocument request = new XmlDocument();
			request.XmlResolver = null;
			try {
				request.Load(context.Request.InputStream);
			} catch (XmlException ex) {
				Reply(context, 500, Fault("soap:Client", "The request is not XML: " + ex.Message));
				return;
			}
			XmlNamespaceManager ns = new XmlNamespaceManager(request.NameTable);
			ns.AddNamespace("soap", SoapNamespace);
			ns.AddNamespace("s", ServiceNamespace);
			// The operation is chosen from the body element alone and the SOAPAction header is
			// never read, whereas an ASP.NET web service routes calls by that header by default.
			XmlNode call = request.SelectSingleNode("/soap:Envelope/soap:Body/s:SendMail", ns);
			if (call == null) {
				Reply(context, 500, Fault("soap:Client", "Unknown operation; this service answers SendMail only."));
				return;
			}
			string subject = Value(call, "subject", ns), message = Value(call, "message", ns);
			string to = Value(call, "recepientEmail", ns), from = Value(call, "senderEmail", ns);
			string name = DateTime.UtcNow.ToString("yyyyMMdd-HHmmss-fff") + "-" + Interlocked.Increment(ref count) + ".eml";
			File.WriteAllText(Path.Combine(outbox, name), "From: " + from + "\r\nTo: " + to + "\r\nSubject: " + subject + "\r\nDate: " + DateTime.UtcNow.ToString("R") + "\r\n\r\n" + message, new UTF8Encoding(false));
			Console.WriteLine("message '" + subject + "' to " + to + " written to " + name);
			Reply(context, 200, "<SendMailResponse xmlns=\"" + ServiceNamespace + "\"><SendMailResult>true</SendMailResult></SendMailResponse>");
		}

		static string Value(XmlNode call, string name, XmlNamespaceManager ns) {
			XmlNode node = call.SelectSingleNode("s:" + name, ns);
			return node == null ? "" : node.InnerText;
		}

		static string Fault(string code, string text) {
			return "<soap:Fault><faultcode>" + code + "</faultcode><faultstring>" + Escape(text) + "</faultstring></soap:Fault>";
		}

		static string Escape(string text) {
			return text.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;");
		}

		static void Reply(HttpListenerContext context, int status, string body) {
			byte[] bytes = Encoding.UTF8.GetBytes("<?xml version=\"1.0\" encoding=\"utf-8\"?><soap:Envelope xmlns:soap=\"" + SoapNamespace + "\"><soap:Body>" + body + "</soap:Body></soap:Envelope>");
			context.Response.StatusCode = status;
			context.Response.ContentType = "text/xml; charset=utf-8";
			context.Response.ContentLength64 = bytes.Length;
			context.Response.OutputStream.Write(bytes, 0, bytes.Length);
		}
	}
}
