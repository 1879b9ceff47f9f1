/*
 * Holds the shared enumerations for the Koob engine: page kinds, primary book data items,
 * parameter keys and parameter value kinds, along with static helpers around them.
 * MakeParameterObject turns a parameter key string into a Parameter built from the matching
 * Parameters member, so text keys become typed objects; any string it does not list gives null.
 * ParameterCount and PrimaryElementCount report how many members the two enumerations have.
 * GetParmName and GetPrimaryName turn a member back into its name, and for Parameters that name is
 * exactly the string MakeParameterObject accepts. The class keeps no state apart from the fixed
 * database version string.
 */
using System;



namespace Photon.Koob
{
	/// <summary>
	/// Every member is static, so the class only groups them; the nested enums are reached as
	/// KoobEnums.PageType, KoobEnums.Parameters and so on.
	/// </summary>
	public sealed class KoobEnums
	{
		// this contains all enumerations used by the KoobEngine along with some base type objects. It modeled after the enumerations in the vb6 project so the two platforms can easily match

        public enum PageType
        {

            //Page Generation pattern id
            FrontCover = 0, //FRONTCOVER
            /// <summary>
            /// The explicit values 0 to 6 fix each page kind's number, so reordering these members
            /// does not change what any of them is worth.
            /// </summary>
            FrontInner = 1, //FRONTINNER
            InnerPage = 2, //PAGE
            BackInner = 3, //BACKINNER
            BackCover = 4, //BACKCOVER
            Acknowledgements = 5, //ACKNOWLEDGEMENTS
            TableofContents = 6 //TABLEOFCONTENTS
        }

		/// <summary>
		/// No explicit values are given here, so members count up from 0 in declaration order,
		/// Author 0 through AppVersion 9; inserting or moving a member shifts the numbers of every
		/// member after it.
		/// </summary>
		public enum PrimaryData
		{

            //enums of each primary book data item
            Author, //AUTHOR
            Title, //TITLE
            SubTitle, //SUBTITLE
            PublishDate, //PUBLISHDATE
            BookSize, //BOOKSIZE
            UseTheme, //USETHEME
            Password, //LOCKACCESS
            CreatdApp, //CREATDAPP
            DBVersion, //DBVERSION
            AppVersion //APPVERSION
        }

        /// <summary>
        /// Members count up from 0 in declaration order, 56 in all. MakeParameterObject matches the
        /// member names, not the trailing comments, so ACKNOWLEDGEMENTS is accepted while THANKSID
        /// is not.
        /// </summary>
        public enum Parameters
        {
            
            ACKNOWLEDGEMENTS, //THANKSID
            FRONTCOVER, //FRONTCOVERID
            FRONTINNER, //FRONTINNERID
            BACKCOVER, //BACKCOVERID
            BACKINNER, //BACKINNERID
            DESKLEFTTILE, //DESKLEFTTILE
            DESKRIGHTTILE, //DESKRIGHTTILE
            DESKLEFTIMAGE, //DESKLEFTIMAGE
            DESKRIGHTIMAGE, //DESKRIGHTIMAGE
            MIDBOOKIMAGE, //MIDBOOKIMAGE
            PAGETOPIMAGE, //PAGETOPIMAGE
            PAGETOPTILE, //PAGETOPTILE
            PAGEBOTTOMIMAGE, //PAGEBOTTOMIMAGE
            PAGEBOTTOMTILE, //PAGEBOTTOMTILE
            CONTROLSIMAGE, //CONTROLSIMAGE
            CONTROLSTILE, //CONTROLSTILE
            DRAWBOTTOMLINE, //DRAWBOTTOMLINE
            DRAWTOPLINE, //DRAWTOPLINE
            SHOWPAGENO, //SHOWPAGENO
            SHOWCHAPTER, //SHOWCHAPTER
            SHOWCHAPTERNO, //SHOWCHAPTERNO
            SHOWCHAPTERPAGENO, //SHOWCHAPTERPAGENO
            PAGEMARGINLEFT, //PAGEMARGINLEFT
            PAGEMARGINRIGHT, //PAGEMARGINRIGHT
            SHOWACKNOWLEDGEMENTS, //SHOWTHANKSPAGE
            PAGECOLOR, //PAGECOLOR
            PAGEFONT, //PAGEFONT
            HEADERFOOTERCOLOR, //HEADERFOOTERCOLOR
            HEADERFONT, //HEADERFONT
            FOOTERFONT, //FOOTERFONT
            BACKCOVERDETAILS, //BACKCOVERDETAILS
            ABOUTIMAGE, //ABOUTIMAGE
            CHAPTERSIMAGE, //CHAPTERSIMAGE
            GOTOIMAGE, //GOTOIMAGE
            NEXTIMAGE, //NEXTIMAGE
            BACKIMAGE, //BACKIMAGE
            MINIMIZEIMAGE, //MINIMIZEIMAGE
            EXITIMAGE, //EXITIMAGE
            SHOWTITLESINNER, //SHOWINNERTITLES
            SHOWTITLESOUTER,  //SHOWCOVERTITLES
            COVERTITLEFONT, //COVERTITLEFONT
            INNERCOVERTITLEFONT, //INNERCOVERTITLEFONT
            COVERTITLECOLOR, //COVERTITLECOLOR
            INNERCOVERTITLECOLOR, //INNERCOVERTITLECOLOR
            COVERSUBTITLEFONT, //COVERSUBTITLEFONT
            INNERCOVERSUBTITLEFONT, //INNERCOVERSUBTITLEFONT
            COVERSUBTITLECOLOR, //COVERSUBTITLECOLOR
            INNERCOVERSUBTITLECOLOR, //INNERCOVERSUBTITLECOLOR
            SHOWBACKCOVERDETAILS, //SHOWBACKCOVERDETAILS
            BACKCOVERDETAILFONT, //BACKCOVERDETAILFONT
            BACKCOVERDETAILCOLOR, //BACKCOVERDETAILCOLOR
            BOOKMARKIMAGE, //BOOKMARKIMAGE
            INDEXIMAGE, //INDEXIMAGE
            BOOKMARKBUTTONIMAGE, //BOOKMARKBUTTONIMAGE
            THUMBNAIL, //THUMBNAIL
            SHELFBUTTONIMAGE  //SHELFBUTTONIMAGE
        }

        /// <summary>
        /// These are the kinds of value a parameter can hold; nothing in this class maps a
        /// Parameters member to one of these kinds.
        /// </summary>
        public enum ParameterType
        {
           Image,
           Richtext,
           Character,
           StringData,
           WholeNumber,
           Font,
           Color,
           Float
        }

		/// <summary>
		/// Fixed at 0.1 and exposed only through the getter below, so no code outside this class
		/// can change it.
		/// </summary>
		private static string _koobdbversion = "0.1";
		public static string KoobDBVersion 
		{
			get
			{
				return _koobdbversion;
			}
			
		}
		//creates a parameter of the passed name, returns null when the name is unknown
		public static Parameter MakeParameterObject(string parmname)
		{
			// The match is exact and case-sensitive: "frontcover", or "FRONTCOVER" with a trailing
			// space, falls to the default, and so does a null string. Each case builds a new
			// Parameter, so two calls with the same name give two separate objects. A member added
			// to Parameters needs its own case here, or its name will return null.
			switch (parmname) {
				case "ACKNOWLEDGEMENTS":
					return new Parameter(KoobEnums.Parameters.ACKNOWLEDGEMENTS);
				case "FRONTCOVER":
					return new Parameter(KoobEnums.Parameters.FRONTCOVER);
				case "FRONTINNER":
					return new Parameter(KoobEnums.Parameters.FRONTINNER);
				case "BACKCOVER":
					return new Parameter(KoobEnums.Parameters.BACKCOVER);
				case "DESKLEFTTILE":
					return new Parameter(KoobEnums.Parameters.DESKLEFTTILE);
				case "DESKRIGHTTILE":
					return new Parameter(KoobEnums.Parameters.DESKRIGHTTILE);
				case "DESKLEFTIMAGE":
					return new Parameter(KoobEnums.Parameters.DESKLEFTIMAGE);
				case "DESKRIGHTIMAGE":
					return new Parameter(KoobEnums.Parameters.DESKRIGHTIMAGE);
				case "MIDBOOKIMAGE":
					return new Parameter(KoobEnums.Parameters.MIDBOOKIMAGE);
				case "PAGETOPIMAGE":
					return new Parameter(KoobEnums.Parameters.PAGETOPIMAGE);
				case "PAGETOPTILE":
					return new Parameter(KoobEnums.Parameters.PAGETOPTILE);
				case "PAGEBOTTOMIMAGE":
					return new Parameter(KoobEnums.Parameters.PAGEBOTTOMIMAGE);
				case "PAGEBOTTOMTILE":
					return new Parameter(KoobEnums.Parameters.PAGEBOTTOMTILE);
				case "CONTROLSIMAGE":
					return new Parameter(KoobEnums.Parameters.CONTROLSIMAGE);
				case "CONTROLSTILE":
					return new Parameter(KoobEnums.Parameters.CONTROLSTILE);
				case "DRAWBOTTOMLINE":
					return new Parameter(KoobEnums.Parameters.DRAWBOTTOMLINE);
				case "DRAWTOPLINE":
					return new Parameter(KoobEnums.Parameters.DRAWTOPLINE);
				case "SHOWPAGENO":
					return new Parameter(KoobEnums.Parameters.SHOWPAGENO);
				case "SHOWCHAPTER":
					return new Parameter(KoobEnums.Parameters.SHOWCHAPTER);
				case "SHOWCHAPTERNO":
					return new Parameter(KoobEnums.Parameters.SHOWCHAPTERNO);
				case "SHOWCHAPTERPAGENO":
					return new Parameter(KoobEnums.Parameters.SHOWCHAPTERPAGENO);
				case "PAGEMARGINLEFT":
					return new Parameter(KoobEnums.Parameters.PAGEMARGINLEFT);
				case "PAGEMARGINRIGHT":
					return new Parameter(KoobEnums.Parameters.PAGEMARGINRIGHT);
				case "SHOWACKNOWLEDGEMENTS":
					return new Parameter(KoobEnums.Parameters.SHOWACKNOWLEDGEMENTS);
				case "PAGECOLOR":
					return new Parameter(KoobEnums.Parameters.PAGECOLOR);
				case "HEADERFOOTERCOLOR":
					return new Parameter(KoobEnums.Parameters.HEADERFOOTERCOLOR);
				case "PAGEFONT":
					return new Parameter(KoobEnums.Parameters.PAGEFONT);
				case "HEADERFONT":
					return new Parameter(KoobEnums.Parameters.HEADERFONT);
				case "FOOTERFONT":
					return new Parameter(KoobEnums.Parameters.FOOTERFONT);
				case "BACKCOVERDETAILS":
					return new Parameter(KoobEnums.Parameters.BACKCOVERDETAILS);
				case "ABOUTIMAGE":
					return new Parameter(KoobEnums.Parameters.ABOUTIMAGE);
				case "CHAPTERSIMAGE":
					return new Parameter(KoobEnums.Parameters.CHAPTERSIMAGE);
				case "NEXTIMAGE":
					return new Parameter(KoobEnums.Parameters.NEXTIMAGE);
				case "BACKIMAGE":
					return new Parameter(KoobEnums.Parameters.BACKIMAGE);
				case "GOTOIMAGE":
					return new Parameter(KoobEnums.Parameters.GOTOIMAGE);
				case "BACKINNER":
					return new Parameter(KoobEnums.Parameters.BACKINNER);
				case "MINIMIZEIMAGE":
					return new Parameter(KoobEnums.Parameters.MINIMIZEIMAGE);
				case "EXITIMAGE":
					return new Parameter(KoobEnums.Parameters.EXITIMAGE);
				case "SHOWTITLESINNER":
					return new Parameter(KoobEnums.Parameters.SHOWTITLESINNER);
				case "SHOWTITLESOUTER":
					return new Parameter(KoobEnums.Parameters.SHOWTITLESOUTER);
				case "COVERTITLEFONT":
					return new Parameter(KoobEnums.Parameters.COVERTITLEFONT);
				case "INNERCOVERTITLEFONT":
					return new Parameter(KoobEnums.Parameters.INNERCOVERTITLEFONT);
				case "COVERSUBTITLEFONT":
					return new Parameter(KoobEnums.Parameters.COVERSUBTITLEFONT);
				case "INNERCOVERSUBTITLEFONT":
					return new Parameter(KoobEnums.Parameters.INNERCOVERSUBTITLEFONT);
				case "COVERTITLECOLOR":
					return new Parameter(KoobEnums.Parameters.COVERTITLECOLOR);
				case "COVERSUBTITLECOLOR":
					return new Parameter(KoobEnums.Parameters.COVERSUBTITLECOLOR);
				case "INNERCOVERTITLECOLOR":
					return new Parameter(KoobEnums.Parameters.INNERCOVERTITLECOLOR);
				case "INNERCOVERSUBTITLECOLOR":
					return new Parameter(KoobEnums.Parameters.INNERCOVERSUBTITLECOLOR);
				case "BACKCOVERDETAILCOLOR":
					return new Parameter(KoobEnums.Parameters.BACKCOVERDETAILCOLOR);
				case "BACKCOVERDETAILFONT":
					return new Parameter(KoobEnums.Parameters.BACKCOVERDETAILFONT);
				case "SHOWBACKCOVERDETAILS":
					return new Parameter(KoobEnums.Parameters.SHOWBACKCOVERDETAILS);
				case "INDEXIMAGE":
					return new Parameter(KoobEnums.Parameters.INDEXIMAGE);
				case "BOOKMARKIMAGE":
					return new Parameter(KoobEnums.Parameters.BOOKMARKIMAGE);
				case "BOOKMARKBUTTONIMAGE":
					return new Parameter(KoobEnums.Parameters.BOOKMARKBUTTONIMAGE);
				case "THUMBNAIL":
					return new Parameter(KoobEnums.Parameters.THUMBNAIL);
				case "SHELFBUTTONIMAGE":
					return new Parameter(KoobEnums.Parameters.SHELFBUTTONIMAGE);
				default:
					// Unknown names give null rather than an exception, so a caller that uses the
					// result without checking it fails at that later point.
					return null;
			}
		}

		/// <summary>
		/// Enum.GetValues builds a new array on every read. With 56 members that each have a
		/// distinct value, the count is 56, which is also the number of cases in
		/// MakeParameterObject.
		/// </summary>
		public static int ParameterCount 
		{
			get
			{
				//returns the number of values in the Parameters enumeration

				return Enum.GetValues(typeof(Parameters)).Length;
			}
			
		}

		public static string GetParmName(Parameters val)
		{
			//returns the string name of a Parameter enumeration

			try {
				// Enum.GetName returns the member's name; for example, Parameters.PAGECOLOR gives
				// "PAGECOLOR", which MakeParameterObject maps back to the same member. A number
				// cast to Parameters that names no member, such as (Parameters)99, comes back from
				// this call as null and does not reach the catch.
				return Enum.GetName(typeof(Parameters), val);

			} catch (Exception ex) {
				// Any exception from the lookup is caught and replaced by this fixed text. It is
				// not a parameter name, so passing it back to MakeParameterObject returns null.
				return "Not found";
			}
		}

		/// <summary>
		/// Counts the ten PrimaryData members the same way ParameterCount counts Parameters.
		/// </summary>
		public static int PrimaryElementCount 
		{
			get
			{
				//returns the number of values in the PrimaryData enumeration

				return Enum.GetValues(typeof(PrimaryData)).Length;
			}
			
		}

		public static string GetPrimaryName(PrimaryData val)
		{
			//returns the string name of a PrimaryData enumeration

			try {
				// Works the same way as GetParmName; for example, PrimaryData.Password gives
				// "Password", the member name and not the text in its trailing comment.
				return Enum.GetName(typeof(PrimaryData), val);

			} catch (Exception ex) {
				// Uses the same fallback text as GetParmName, so the string alone does not show
				// which of the two lookups failed.
				return "Not found";
			}
		}
	}
	

}
