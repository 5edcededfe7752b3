using PD_NetLayer;
using NUnit.Framework;

// NetLayer.splitString as obvafen's property readers call it: lines first, then the fields of each line.
[TestFixture]
public class NetLayerTests
{
	[Test]
	public void J27_SplitStringGivesLinesThenFields()
	{
		string[] lines;
		Assert.AreEqual(3, NetLayer.splitString("a b\r\n\r\nc\nd\r", out lines));
		Assert.AreEqual(new[] { "a b", "c", "d" }, lines);
		string[] fields;
		Assert.AreEqual(2, NetLayer.splitString("10, 20", ", ", out fields));
		Assert.AreEqual(new[] { "10", "20" }, fields);
	}

	[Test]
	public void QuotedFieldsStayWholeAndEmptyQuotesCount()
	{
		string[] fields;
		Assert.AreEqual(3, NetLayer.splitString("\"File, Open\", \"\", 100", " ,", out fields, "\"", "\"", false, true));
		Assert.AreEqual(new[] { "File, Open", "", "100" }, fields);
	}

	[Test]
	public void WithoutSkipEmptyTheTrailingEmptyPartIsKept()
	{
		string[] index;
		Assert.AreEqual(4, NetLayer.splitString("0 1 2 ", " ,", out index, null, null, false, false));
		Assert.AreEqual(new[] { "0", "1", "2", "" }, index);
	}
}
