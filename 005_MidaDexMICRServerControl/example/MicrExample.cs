using System;
using System.Drawing;
using System.Drawing.Imaging;
using MidaDex.MICRServerControl;

// Renders the MICR line given as the first argument and saves it as the PNG named by the second.
class MicrExample
{
	static void Main(string[] args)
	{
		var font = new MicrFont(Color.Black, Color.White, 4, RotateFlipType.RotateNoneFlipNone, PrintCharacterIntensities.Nominal);
		Bitmap line = font.renderFontTogether(args[0]);
		line.Save(args[1], ImageFormat.Png);
		Console.WriteLine("{0}: {1} by {2}", args[1], line.Width, line.Height);
	}
}
