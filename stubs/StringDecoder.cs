// Stand-in, not a decoder: part 005 hides its own strings behind StringDecoder.Decode, and they stay
// hidden. Decode hands its argument back unchanged.
internal static class StringDecoder
{
	internal static string Decode(string text)
	{
		return text;
	}
}
