/*
 * Checks the bitmap that MicrFont.renderFontTogether returns: its size unrotated and after a
 * quarter turn, and null for null or empty text.
 */
using System.Drawing;
using MidaDex.MICRServerControl;
using Xunit;

public class MicrFontTests
{
	static MicrFont Font(RotateFlipType rotation) =>
		new MicrFont(Color.Black, Color.White, 4, rotation, PrintCharacterIntensities.Nominal);

	[Fact]
	public void EachCharacterIs55PixelsPlusTheSpacingBetweenBy60()
	{
		Bitmap line = Font(RotateFlipType.RotateNoneFlipNone).renderFontTogether("123");
		// For "123" the width is 3 × 55 + 2 × 4 = 173, which adds the constructor's 4 once for
		// each of the two gaps, and the height is 60.
		Assert.Equal(new Size(55 * 3 + 4 * 2, 60), line.Size);
	}

	[Fact]
	public void AQuarterTurnSwapsTheSides()
	{
		Assert.Equal(new Size(60, 173), Font(RotateFlipType.Rotate90FlipNone).renderFontTogether("123").Size);
	}

	[Theory]
	[InlineData(null)]
	[InlineData("")]
	public void NoTextGivesNull(string text)
	{
		Assert.Null(Font(RotateFlipType.RotateNoneFlipNone).renderFontTogether(text));
	}
}
