/*
 * Pairs one setting name with an untyped value, and from that name derives two things: the kind of
 * data the value holds, and the size an image for that setting should have for a given book width
 * and height. Both answers come from switches on the stored name, so changing ParameterName
 * changes both at once. The constants are the layout margins the size arithmetic is built from, so
 * editing one resizes every image kind whose formula uses it.
 */
using System;
using System.Drawing;
using System.Runtime.CompilerServices;
namespace Photon.Koob
{
	public class Parameter
	{
		/// <summary>
		/// The single piece of state behind both ParameterDataType and the ImageSize indexer; it is
		/// set by the constructor and can be replaced later through ParameterName.
		/// </summary>
		KoobEnums.Parameters _parm;
		public const int DESKMARGINS = 60;
		public const int PAGESTACKMARGINS = 12;
		public const int MIDBOOKWIDTH = 50;
		public const int CONTROLMARGIN = 40;
		public const int PAGEUPDOWNMARGINS = 120;
		public const int ACKPAGETOPDOWNMARGINS = 80;
		public const int EDGEBUFFER = 2;
		
		/// <summary>
		/// Held as object, and nothing here checks it against ParameterDataType, so readers must
		/// cast it according to that kind.
		/// </summary>
		public object Value { get; set; }
		public KoobEnums.Parameters ParameterName {
			get { return _parm; }
			set { _parm = value; }
		}
		public Parameter (KoobEnums.Parameters name)
		{
			_parm = name;
		}
		public KoobEnums.ParameterType ParameterDataType {
			get {
				switch (_parm) {
					// ACKNOWLEDGEMENTS is the only setting classed as rich text.
					case KoobEnums.Parameters.ACKNOWLEDGEMENTS:
						return KoobEnums.ParameterType.Richtext;
					case KoobEnums.Parameters.FRONTCOVER:
					case KoobEnums.Parameters.FRONTINNER:
					case KoobEnums.Parameters.BACKCOVER:
					case KoobEnums.Parameters.BACKINNER:
					case KoobEnums.Parameters.DESKLEFTIMAGE:
					case KoobEnums.Parameters.DESKRIGHTIMAGE:
					case KoobEnums.Parameters.MIDBOOKIMAGE:
					case KoobEnums.Parameters.PAGETOPIMAGE:
					case KoobEnums.Parameters.PAGEBOTTOMIMAGE:
					case KoobEnums.Parameters.CONTROLSIMAGE:
					case KoobEnums.Parameters.ABOUTIMAGE:
					case KoobEnums.Parameters.CHAPTERSIMAGE:
					case KoobEnums.Parameters.GOTOIMAGE:
					case KoobEnums.Parameters.NEXTIMAGE:
					case KoobEnums.Parameters.BACKIMAGE:
					case KoobEnums.Parameters.MINIMIZEIMAGE:
					case KoobEnums.Parameters.EXITIMAGE:
					case KoobEnums.Parameters.BOOKMARKIMAGE:
					case KoobEnums.Parameters.INDEXIMAGE:
					case KoobEnums.Parameters.BOOKMARKBUTTONIMAGE:
					case KoobEnums.Parameters.THUMBNAIL:
					case KoobEnums.Parameters.SHELFBUTTONIMAGE:
						return KoobEnums.ParameterType.Image;
					// Tile choices and show or draw switches are all classed as Character,
					// including DRAWBOTTOMLINE, which the size indexer does not list.
					case KoobEnums.Parameters.DESKLEFTTILE:
					case KoobEnums.Parameters.DESKRIGHTTILE:
					case KoobEnums.Parameters.PAGETOPTILE:
					case KoobEnums.Parameters.PAGEBOTTOMTILE:
					case KoobEnums.Parameters.CONTROLSTILE:
					case KoobEnums.Parameters.DRAWBOTTOMLINE:
					case KoobEnums.Parameters.DRAWTOPLINE:
					case KoobEnums.Parameters.SHOWPAGENO:
					case KoobEnums.Parameters.SHOWCHAPTER:
					case KoobEnums.Parameters.SHOWCHAPTERNO:
					case KoobEnums.Parameters.SHOWCHAPTERPAGENO:
					case KoobEnums.Parameters.SHOWACKNOWLEDGEMENTS:
					case KoobEnums.Parameters.SHOWTITLESINNER:
					case KoobEnums.Parameters.SHOWTITLESOUTER:
					case KoobEnums.Parameters.SHOWBACKCOVERDETAILS:
						return KoobEnums.ParameterType.Character;
					case KoobEnums.Parameters.PAGEMARGINLEFT:
					case KoobEnums.Parameters.PAGEMARGINRIGHT:
						return KoobEnums.ParameterType.WholeNumber;
					case KoobEnums.Parameters.PAGEFONT:
					case KoobEnums.Parameters.HEADERFONT:
					case KoobEnums.Parameters.FOOTERFONT:
					case KoobEnums.Parameters.COVERTITLEFONT:
					case KoobEnums.Parameters.INNERCOVERTITLEFONT:
					case KoobEnums.Parameters.COVERSUBTITLEFONT:
					case KoobEnums.Parameters.INNERCOVERSUBTITLEFONT:
					case KoobEnums.Parameters.BACKCOVERDETAILFONT:
						return KoobEnums.ParameterType.Font;
					case KoobEnums.Parameters.PAGECOLOR:
					case KoobEnums.Parameters.HEADERFOOTERCOLOR:
					case KoobEnums.Parameters.COVERTITLECOLOR:
					case KoobEnums.Parameters.INNERCOVERTITLECOLOR:
					case KoobEnums.Parameters.COVERSUBTITLECOLOR:
					case KoobEnums.Parameters.INNERCOVERSUBTITLECOLOR:
					case KoobEnums.Parameters.BACKCOVERDETAILCOLOR:
						return KoobEnums.ParameterType.Color;
					// BACKCOVERDETAILS is the only StringData setting; its font and color are
					// separate parameters classed above.
					case KoobEnums.Parameters.BACKCOVERDETAILS:
						return KoobEnums.ParameterType.StringData;
					default:
						// A name not listed gets the enum's zero-valued member, so it cannot be
						// told apart from a setting that really has that kind.
						return default(KoobEnums.ParameterType);
				}
			}
		}
		/// <summary>
		/// IndexerName only renames the indexer as seen from other .NET languages; C# callers still
		/// write p[width, height].
		/// </summary>
		[IndexerName("ImageSize")]
		public Size this[int bookwidth, int bookheight] {
			get {
				int x, y;
			
				switch (_parm) {
					case KoobEnums.Parameters.FRONTCOVER:
					case KoobEnums.Parameters.BACKCOVER:
						// A book 800 x 600 gives 800-30-2 = 768 wide and 600-2-40 = 558 high.
						x = bookwidth - 30 - EDGEBUFFER;
						y = bookheight - EDGEBUFFER - CONTROLMARGIN;
						return new Size(x, y);
					case KoobEnums.Parameters.FRONTINNER:
					case KoobEnums.Parameters.BACKINNER:
						// Inner covers drop the desk margin from the width and only the edge
						// buffer from the height: 800 x 600 gives 738 x 598.
						x = bookwidth - DESKMARGINS - EDGEBUFFER;
						y = bookheight - EDGEBUFFER;
						return new Size(x, y);
					case KoobEnums.Parameters.CONTROLSIMAGE:
						// The controls strip spans the book width less the edge buffer and is
						// always CONTROLMARGIN (40) high.
						x = bookwidth - EDGEBUFFER;
						y = CONTROLMARGIN;
						return new Size(x, y);
					case KoobEnums.Parameters.DESKLEFTIMAGE:
					case KoobEnums.Parameters.DESKRIGHTIMAGE:
						// Desk side images have a fixed width of 30; only the height follows the
						// book, so 600 high gives 558.
						x = 30;
						y = bookheight - CONTROLMARGIN - EDGEBUFFER;
						return new Size(x, y);
					case KoobEnums.Parameters.MIDBOOKIMAGE:
						x = MIDBOOKWIDTH;
						y = bookheight - EDGEBUFFER - CONTROLMARGIN;
						return new Size(x, y);
					case KoobEnums.Parameters.PAGETOPIMAGE:
					case KoobEnums.Parameters.PAGEBOTTOMIMAGE:
						// Each page half gets what is left of the width after the desk margin,
						// edge buffer, page stack margin and middle strip: 800 gives
						// (800-60-2-12-50)/2 = 338. Math.Round rounds halves to even, so 801 gives
						// 338.5 → 338 but 803 gives 339.5 → 340.
						x = (int)Math.Round(((double)bookwidth - DESKMARGINS - EDGEBUFFER - PAGESTACKMARGINS - MIDBOOKWIDTH) / 2);
						// The strip height reuses DESKMARGINS, so it is 60 for any book size.
						y = DESKMARGINS;
						return new Size(x, y);
					case KoobEnums.Parameters.NEXTIMAGE:
					case KoobEnums.Parameters.BACKIMAGE:
						// Next and back images are a fixed 60 x 30, independent of the book size.
						return new Size(DESKMARGINS, 30);
					case KoobEnums.Parameters.ABOUTIMAGE:
					case KoobEnums.Parameters.CHAPTERSIMAGE:
					case KoobEnums.Parameters.GOTOIMAGE:
					case KoobEnums.Parameters.MINIMIZEIMAGE:
					case KoobEnums.Parameters.EXITIMAGE:
					case KoobEnums.Parameters.BOOKMARKIMAGE:
					case KoobEnums.Parameters.INDEXIMAGE:
					case KoobEnums.Parameters.BOOKMARKBUTTONIMAGE:
					case KoobEnums.Parameters.SHELFBUTTONIMAGE:
						// Every small button image is a fixed 20 x 20.
						return new Size(20,20);
					case KoobEnums.Parameters.THUMBNAIL:
						// The thumbnail is 120 x 160, taking its width from PAGEUPDOWNMARGINS.
						return new Size(PAGEUPDOWNMARGINS, 160 );
					case KoobEnums.Parameters.DESKLEFTTILE:
					case KoobEnums.Parameters.DESKRIGHTTILE:
					case KoobEnums.Parameters.PAGETOPTILE:
					case KoobEnums.Parameters.PAGEBOTTOMTILE:
					case KoobEnums.Parameters.CONTROLSTILE:
					case KoobEnums.Parameters.DRAWTOPLINE:
					case KoobEnums.Parameters.SHOWPAGENO:
					case KoobEnums.Parameters.SHOWCHAPTER:
					case KoobEnums.Parameters.SHOWCHAPTERNO:
					case KoobEnums.Parameters.SHOWCHAPTERPAGENO:
					case KoobEnums.Parameters.PAGEMARGINLEFT:
					case KoobEnums.Parameters.PAGEMARGINRIGHT:
					case KoobEnums.Parameters.SHOWACKNOWLEDGEMENTS:
					case KoobEnums.Parameters.PAGECOLOR:
					case KoobEnums.Parameters.PAGEFONT:
					case KoobEnums.Parameters.HEADERFOOTERCOLOR:
					case KoobEnums.Parameters.HEADERFONT:
					case KoobEnums.Parameters.FOOTERFONT:
					case KoobEnums.Parameters.BACKCOVERDETAILS:
					case KoobEnums.Parameters.SHOWTITLESINNER:
					case KoobEnums.Parameters.COVERTITLEFONT:
					case KoobEnums.Parameters.INNERCOVERTITLEFONT:
					case KoobEnums.Parameters.COVERTITLECOLOR:
					case KoobEnums.Parameters.INNERCOVERTITLECOLOR:
					case KoobEnums.Parameters.COVERSUBTITLEFONT:
					case KoobEnums.Parameters.INNERCOVERSUBTITLEFONT:
					case KoobEnums.Parameters.COVERSUBTITLECOLOR:
					case KoobEnums.Parameters.INNERCOVERSUBTITLECOLOR:
					case KoobEnums.Parameters.SHOWBACKCOVERDETAILS:
					case KoobEnums.Parameters.BACKCOVERDETAILFONT:
					case KoobEnums.Parameters.BACKCOVERDETAILCOLOR:
					// Any name without a size above, whether listed here or not, gets an empty 0 x
					// 0 size, so callers can treat a zero size as not an image.
					default:
						return default(Size);
				}
			}
		}
	}
}
