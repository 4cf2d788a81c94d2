namespace MidaDex.MICRServerControl
{
    public partial class MicrFont
    {
        internal string[] GetGlyphStrings()
        {
            var start = new[]
                            {
                                StringDecoder.Decode(""),
                                StringDecoder.Decode(""),
                                StringDecoder.Decode(""),
                                StringDecoder.Decode(""),
                                StringDecoder.Decode(""),
                                StringDecoder.Decode(""),
                                StringDecoder.Decode(""),
                                StringDecoder.Decode(""),
                                StringDecoder.Decode(""),
                                StringDecoder.Decode(""),
                                StringDecoder.Decode(""),
                                StringDecoder.Decode(""),
                                StringDecoder.Decode(""),
                                StringDecoder.Decode(""),
                                StringDecoder.Decode("")
                            };

            return start;
        }
    }
}
