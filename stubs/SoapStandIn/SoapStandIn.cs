// STAND-IN: the public SOAP services that 003's BabelFishService and 005's BNQuoteService call are gone, so this
// small HTTP server on 127.0.0.1 answers their two operations in RPC/encoded SOAP 1.1, as Mono's client reads it.
// - BabelFish(translationmode, sourcedata): no translation can be had here, so it hands the text back marked with
//   the mode ("[en_fr] text"); a mode that is not two of its languages joined by "_" gets a SOAP fault.
// - getPrice(isbn): the price from BookPrices.txt beside this program, -1 for an identifier it doesn't hold.
// Start: mono bin/SoapStandIn.exe [port]  (8426 unless given; it runs until stopped).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Net;
using System.Text;
using System.Threading;
using System.Xml;

namespace SoapStandIn
{
	public class Server
	{
		public const int DefaultPort = 8426;
		const string Soap = "http://schemas.xmlsoap.org/soap/envelope/";
		const string Xsi = "http://www.w3.org/2001/XMLSchema-instance";
		static readonly string[] languages = { "en", "de", "fr", "it", "es", "pt", "nl", "ru", "ja", "ko", "zh" };

		HttpListener listener = new HttpListener();
		Dictionary<string, float> prices = new Dictionary<string, float>();

		public Server(int port)
		{
			string file = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BookPrices.txt");
			foreach (string line in File.ReadAllLines(file))
			{
				string[] f = line.Split((char[])null, StringSplitOptions.RemoveEmptyEntries);
				if (f.Length == 2 && !f[0].StartsWith("#"))
					prices[f[0]] = float.Parse(f[1], CultureInfo.InvariantCulture);
			}
			listener.Prefixes.Add("http://127.0.0.1:" + port + "/");
		}

		public void Start()
		{
			listener.Start();
			listener.BeginGetContext(OnRequest, null);
		}

		public void Stop()
		{
			listener.Close();
		}

		void OnRequest(IAsyncResult ar)
		{
			HttpListenerContext context;
			try
			{
				context = listener.EndGetContext(ar);
				listener.BeginGetContext(OnRequest, null);
			}
			catch (Exception)
			{
				return;		// stopped
			}
			string reply;
			int status = 200;
			try
			{
				reply = Answer(context.Request.InputStream);
			}
			catch (Exception e)
			{
				status = 500;
				reply = Envelope(w =>
				{
					w.WriteStartElement("soap", "Fault", Soap);
					w.WriteElementString("faultcode", e is ArgumentException ? "soap:Client" : "soap:Server");
					w.WriteElementString("faultstring", e.Message);
					w.WriteElementString("detail", "");		// a fault of the Body's call carries a detail
					w.WriteEndElement();
				});
			}
			byte[] body = Encoding.UTF8.GetBytes(reply);
			context.Response.StatusCode = status;
			context.Response.ContentType = "text/xml; charset=utf-8";
			context.Response.ContentLength64 = body.Length;
			context.Response.OutputStream.Write(body, 0, body.Length);
			context.Response.Close();
		}

		// The operation is the first element in the Body; its arguments are its child elements, by name.
		string Answer(Stream request)
		{
			var doc = new XmlDocument();
			doc.Load(request);
			var ns = new XmlNamespaceManager(doc.NameTable);
			ns.AddNamespace("soap", Soap);
			XmlElement call = (XmlElement)doc.SelectSingleNode("/soap:Envelope/soap:Body/*", ns);
			if (call == null)
				throw new ArgumentException("No operation in the request's Body");
			string result, type;
			if (call.LocalName == "BabelFish")
			{
				string mode = Argument(call, "translationmode");
				string[] pair = mode.Split('_');
				if (pair.Length != 2 || pair[0] == pair[1] || Array.IndexOf(languages, pair[0]) < 0 || Array.IndexOf(languages, pair[1]) < 0)
					throw new ArgumentException("Unknown translation mode: " + mode);
				result = "[" + mode + "] " + Argument(call, "sourcedata");
				type = "xsd:string";
			}
			else if (call.LocalName == "getPrice")
			{
				float price;
				result = (prices.TryGetValue(Argument(call, "isbn").Trim(), out price) ? price : -1).ToString("R", CultureInfo.InvariantCulture);
				type = "xsd:float";
			}
			else
				throw new ArgumentException("Unknown operation: " + call.LocalName);

			return Envelope(w =>
			{
				w.WriteStartElement("m", call.LocalName + "Response", call.NamespaceURI);
				w.WriteStartElement("return");
				w.WriteAttributeString("xsi", "type", Xsi, type);
				w.WriteString(result);
				w.WriteEndElement();
				w.WriteEndElement();
			});
		}

		static string Argument(XmlElement call, string name)
		{
			foreach (XmlNode n in call.ChildNodes)
				if (n.LocalName == name)
					return n.InnerText;
			throw new ArgumentException("Missing argument: " + name);
		}

		static string Envelope(Action<XmlWriter> body)
		{
			var text = new StringWriter();
			using (XmlWriter w = XmlWriter.Create(text, new XmlWriterSettings { OmitXmlDeclaration = true }))
			{
				w.WriteStartElement("soap", "Envelope", Soap);
				w.WriteAttributeString("xmlns", "xsi", null, Xsi);
				w.WriteAttributeString("xmlns", "xsd", null, "http://www.w3.org/2001/XMLSchema");
				w.WriteAttributeString("soap", "encodingStyle", Soap, "http://schemas.xmlsoap.org/soap/encoding/");
				w.WriteStartElement("soap", "Body", Soap);
				body(w);
				w.WriteEndElement();
				w.WriteEndElement();
			}
			return text.ToString();
		}

		static void Main(string[] args)
		{
			int port = args.Length > 0 ? int.Parse(args[0]) : DefaultPort;
			new Server(port).Start();
			Console.WriteLine("SOAP stand-in on http://127.0.0.1:" + port + "/");
			Thread.Sleep(Timeout.Infinite);
		}
	}
}
