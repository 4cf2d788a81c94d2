/*
 * Supplies a second fifteen-entry string table for MicrFont, built from an array initializer in
 * which each entry is the StringDecoder.Decode result for its own literal.
 */
namespace MidaDex.MICRServerControl
{
    public partial class MicrFont
    {
        internal string[] GetGlyphStrings()
        {
            // The initializer order fixes the indices: the first Decode call lands at index 0 and
            // the last at index 14, so inserting or moving an entry shifts every later index a
            // caller reads.
            return new[]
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
        }
    }
}
