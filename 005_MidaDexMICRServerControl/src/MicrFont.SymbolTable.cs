/*
 * Returns a third fifteen-entry table for MicrFont, filled three indices per line, with each slot
 * holding the StringDecoder.Decode result for its verbatim literal.
 */
namespace MidaDex.MICRServerControl;


public partial class MicrFont
{
    internal string[] GetSymbolTable() {
        // Sized at 15 slots, like the other two tables; a slot left unassigned would stay null.
        var letters = new string[15];
        letters[0] = StringDecoder.Decode(@""); letters[1] = StringDecoder.Decode(@""); letters[2] = StringDecoder.Decode(@"");
        letters[3] = StringDecoder.Decode(@""); letters[4] = StringDecoder.Decode(@""); letters[5] = StringDecoder.Decode(@"");
        letters[6] = StringDecoder.Decode(@""); letters[7] = StringDecoder.Decode(@""); letters[8] = StringDecoder.Decode(@"");
        letters[9] = StringDecoder.Decode(@""); letters[10] = StringDecoder.Decode(@""); letters[11] = StringDecoder.Decode(@"");
        letters[12] = StringDecoder.Decode(@""); letters[13] = StringDecoder.Decode(@""); letters[14] = StringDecoder.Decode(@"");
        return letters;
    }
}
