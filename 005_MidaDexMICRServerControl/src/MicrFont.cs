using System;
using System.Drawing;
using System.Web;

namespace MidaDex.MICRServerControl
{
	public partial class MicrFont
	{
		internal Color ForegroundColor;
		internal Color BackgroundColor;
		internal int CharSpacing = 0;
		internal RotateFlipType Rotation;
		internal PrintCharacterIntensities Intensity;

		public MicrFont (Color CharColor, Color BackgroundColor, int CharSpacing, RotateFlipType rotate, PrintCharacterIntensities PrintIntensity)
		{
			ForegroundColor = CharColor;
			this.BackgroundColor = BackgroundColor;
			this.CharSpacing = CharSpacing;
			Rotation = rotate;
			Intensity = PrintIntensity;
		}

		public Bitmap renderFontTogether (string micrString)
		{
			//returns the MICR font as single image.
			if (string.IsNullOrEmpty(micrString))
			{
				return null;
			}

			micrString = GetTextOrDefault(micrString);

			string[] fonts = null;

			// For an intensity matching none of these branches, fonts stays null and drawing stops
			// at the first character.
			if (Intensity == 0)
			{
				fonts = GetSymbolTable ();
			}
			else if (Intensity == PrintCharacterIntensities.Nominal)
			{
				fonts = GetFontPatterns();
			}
			else if (Intensity == PrintCharacterIntensities.Minumum)
			{
				fonts = GetGlyphStrings();
			}

			int imgHeight = 60;
			// Glyphs are 55 pixels wide with spacing only between characters, e.g. 3 characters
			// and CharSpacing 4 give 165 + 8 = 173 pixels.
			int imgWidth = (55 * micrString.Length) + (CharSpacing * (micrString.Length - 1));

			Bitmap workingBitmap = new Bitmap(imgWidth, imgHeight);
			workingBitmap.SetResolution(600, 600);
			Graphics g = Graphics.FromImage(workingBitmap);
			g.PageUnit = GraphicsUnit.Pixel;
			g.PageScale = 1;
			g.Clear(BackgroundColor);
			g.CompositingQuality = System.Drawing.Drawing2D.CompositingQuality.HighQuality;
			g.PixelOffsetMode = System.Drawing.Drawing2D.PixelOffsetMode.HighQuality;
			g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality;
			g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias;
			int pW = 0;
			int strW = 0;

			try
			{
				for (int i = 0; i < micrString.Length; i++)
				{
					// j is -1 for a character not in the decoded lookup string, so fonts[j] throws
					// and the catch returns the bitmap drawn so far.
					int j = StringDecoder.Decode("jkhinolmbc\u001B\u0018\u0019\u001Ez").IndexOf(micrString.Substring(i, 1));
					for (int height = 0; height < imgHeight; height++)
					{
						for (int width = 0; width < 55; width++)
						{
							pW = strW + width;
							//Current position of settter
							// Each glyph pattern is read as a 60-row by 55-column grid, row-major,
							// so cell (height, width) sits at index height * 55 + width.
							Boolean blnCheck = fonts[j].Substring((height * 55) + width, 1).Equals(StringDecoder.Decode("y"));
							if (blnCheck)
							{
								//determines whether to use the fontcolor
								workingBitmap.SetPixel(pW, height, ForegroundColor);
							}
							else
							{
								workingBitmap.SetPixel(pW, height, BackgroundColor);
							}
						}
						//This if checks to see whether it has set a character for the next character it will wait till the next loop and not set the character spacing
						if (i != micrString.Length - 1)
						{
							// Spacing columns follow every row except for the last character,
							// which keeps pW inside imgWidth.
							for (int charSp = 0; charSp < CharSpacing; charSp++)
							{
								pW += 1;
								workingBitmap.SetPixel(pW, height, BackgroundColor);
							}
						}
					}
					strW += 55 + CharSpacing;
				}
			}
			catch (Exception)
			{

			}

			g.Dispose();
			g = null;
			fonts = null;
			// Rotation runs after all pixels are set, so the bitmap size follows the rotation.
			workingBitmap.RotateFlip(Rotation);
			return workingBitmap;
		}

		internal string GetTextOrDefault(string text)
		{
			if (text == null)
			{
				return StringDecoder.Decode("");
			}
			else
			{
				return text;
			}
		}
	}
}
