/*
 * Starts one server for the whole fixture on the port of the configured address and stops it after
 * the last test; both clients go to that same address.
 */
using System;
using System.Configuration;
using System.Runtime.InteropServices;
using System.Web.Services.Protocols;
using NUnit.Framework;
using BabelFish;

// The SOAP clients against the stand-in server, which the fixture starts at the address of the appSettings key
// BNQuoteService (App.config): 005's BN_getBookPrice reads it, BabelFish gets it as its Url.
[TestFixture]
public class SoapTests
{
	SoapStandIn.Server server;
	string url = ConfigurationManager.AppSettings["BNQuoteService"];

	[OneTimeSetUp]
	public void Start()
	{
		server = new SoapStandIn.Server(new Uri(url).Port);
		server.Start();
	}

	[OneTimeTearDown]
	public void Stop()
	{
		server.Stop();
	}

	[Test]
	public void BabelFishAnswersSyncAndAsyncAndFaultsOnAnUnknownMode()
	{
		var fish = new BabelFishService { Url = url };
		// Replies read as [mode] text; the ampersand and angle brackets come back unchanged
		// through the XML.
		Assert.AreEqual("[en_fr] cheese & <bread>", fish.BabelFish("en_fr", "cheese & <bread>"));
		Assert.AreEqual("[de_en] Guten Tag", fish.EndBabelFish(fish.BeginBabelFish("de_en", "Guten Tag", null, null)));
		Assert.Throws<SoapException>(() => fish.BabelFish("en_xx", "cheese"));
	}

	unsafe delegate float BookPrice(sbyte* isbn);

	[Test]
	public unsafe void BookPriceQuotesKnownIdentifiersAndMinusOneForOthers()
	{
		// BN_getBookPrice is a static method of type Module in the assembly holding
		// BNQuoteService, bound to a delegate taking an ANSI pointer.
		var price = (BookPrice)Delegate.CreateDelegate(typeof(BookPrice),
			typeof(BNQuoteService).Assembly.GetType("Module").GetMethod("BN_getBookPrice"));
		Func<string, float> quote = isbn =>
		{
			// A null identifier goes in as a null pointer.
			IntPtr p = isbn == null ? IntPtr.Zero : Marshal.StringToHGlobalAnsi(isbn);
			try { return price((sbyte*)p); }
			finally { Marshal.FreeHGlobal(p); }
		};
		Assert.AreEqual(52.5f, quote("0131103628"));
		Assert.AreEqual(44.99f, quote("0201633612"));
		Assert.AreEqual(-1f, quote("0000000000"));
		Assert.AreEqual(-1f, quote(null));
	}
}
