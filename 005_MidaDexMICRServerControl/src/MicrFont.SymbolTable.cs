namespace MidaDex.MICRServerControl;


public partial class MicrFont
{
    internal string[] GetSymbolTable() {
        var letters = new string[15];
        letters[0] = global::StringDecoder.Decode(@""); letters[1] = global::StringDecoder.Decode(@""); letters[2] = global::StringDecoder.Decode(@"");
        letters[3] = global::StringDecoder.Decode(@""); letters[4] = global::StringDecoder.Decode(@""); letters[5] = global::StringDecoder.Decode(@"");
        letters[6] = global::StringDecoder.Decode(@""); letters[7] = global::StringDecoder.Decode(@""); letters[8] = global::StringDecoder.Decode(@"");
        letters[9] = global::StringDecoder.Decode(@""); letters[10] = global::StringDecoder.Decode(@""); letters[11] = global::StringDecoder.Decode(@"");
        letters[12] = global::StringDecoder.Decode(@""); letters[13] = global::StringDecoder.Decode(@""); letters[14] = global::StringDecoder.Decode(@"");
        return letters;
    }
}
