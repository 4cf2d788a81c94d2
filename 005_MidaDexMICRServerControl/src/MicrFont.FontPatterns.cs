/*
 * Builds a fifteen-entry string table for MicrFont. Each index from 0 to 14 holds the
 * StringDecoder.Decode result for its own literal, and every call returns a new array.
 */
namespace MidaDex.MICRServerControl
{
    public partial class MicrFont
    {
        /// <summary>
        /// Each call allocates the array and runs Decode fifteen times again, so callers that read
        /// the table often repeat all of that work.
        /// </summary>
        internal string[] GetFontPatterns()
        {
            string[] patterns = new string[15];
            patterns[0] = StringDecoder.Decode("");
            patterns[1] = StringDecoder.Decode("");
            patterns[2] = StringDecoder.Decode("");
            patterns[3] = StringDecoder.Decode("");
            patterns[4] = StringDecoder.Decode("");
            patterns[5] = StringDecoder.Decode("");
            patterns[6] = StringDecoder.Decode("");
            patterns[7] = StringDecoder.Decode("");
            patterns[8] = StringDecoder.Decode("");
            patterns[9] = StringDecoder.Decode("");
            patterns[10] = StringDecoder.Decode("");
            patterns[11] = StringDecoder.Decode("");
            patterns[12] = StringDecoder.Decode("");
            patterns[13] = StringDecoder.Decode("");
            patterns[14] = StringDecoder.Decode("");
            return patterns;
        }
    }
}
