namespace MidaDex.MICRServerControl
{
	/// <summary>
	/// The print intensity MicrFont draws with; neither is 0, the value that selects the symbol table.
	/// </summary>
	public enum PrintCharacterIntensities
	{
		Nominal = 1,
		Minumum = 2
	}
}
