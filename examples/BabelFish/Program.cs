// BabelFish example: asks the translation service through 003's BabelFishService, once with BabelFish and once with
// BeginBabelFish/EndBabelFish, at the address of the appSettings key BabelFishService. The public service is gone:
// start the SOAP stand-in first (mono bin/SoapStandIn.exe), which hands the text back marked with the mode.
// Usage: mono BabelFishExample.exe [mode [text]]
using System;
using System.Configuration;

class Program
{
	static int Main(string[] args)
	{
		string mode = args.Length > 0 ? args[0] : "en_fr";
		string text = args.Length > 1 ? args[1] : "Where is the station?";
		var fish = new BabelFish.BabelFishService();
		fish.Url = ConfigurationManager.AppSettings["BabelFishService"];
		try
		{
			Console.WriteLine(mode + ": " + fish.BabelFish(mode, text));
			IAsyncResult call = fish.BeginBabelFish(mode, text, null, null);
			Console.WriteLine(mode + " (async): " + fish.EndBabelFish(call));
			return 0;
		}
		catch (Exception e)
		{
			Console.WriteLine(fish.Url + ": " + e.Message);
			return 1;
		}
	}
}
