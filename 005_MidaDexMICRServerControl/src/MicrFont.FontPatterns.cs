namespace MidaDex.MICRServerControl
{
    public partial class MicrFont
    {
        internal string[] GetFontPatterns()
        {
            string[] strArray1 = new string[15];
            strArray1[0] = global::StringDecoder.Decode("");
            strArray1[1] = global::StringDecoder.Decode("");
            strArray1[2] = global::StringDecoder.Decode("");
            strArray1[3] = global::StringDecoder.Decode("");
            strArray1[4] = global::StringDecoder.Decode("");
            strArray1[5] = global::StringDecoder.Decode("");
            strArray1[6] = global::StringDecoder.Decode("");
            strArray1[7] = global::StringDecoder.Decode("");
            strArray1[8] = global::StringDecoder.Decode("");
            strArray1[9] = global::StringDecoder.Decode("");
            strArray1[10] = global::StringDecoder.Decode("");
            strArray1[11] = global::StringDecoder.Decode("");
            strArray1[12] = global::StringDecoder.Decode("");
            strArray1[13] = global::StringDecoder.Decode("");
            strArray1[14] = global::StringDecoder.Decode("");
            return strArray1;
        }
    }
}
