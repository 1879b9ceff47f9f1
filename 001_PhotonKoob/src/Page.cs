using System;
using Microsoft.VisualBasic;
namespace Photon.Koob
{
	/// <summary>
	/// One page of a book: its place in the chapter and the whole book, a bookmark flag, and title
	/// and tag lists built from delimited strings.
	/// </summary>
	public class Page
	{
		int _ChapID;
		int _ChapterNo;
		int _PageID;
		string _ChapterName;
		int _PageNo;
		int _ChapterPageNo;
		bool _ChapterStart;
		string _Tags;
		string _Title;
		Collection _tagColl;
		Collection _ttlcoll;
		bool _bookmarked;
		public Page ()
		{
			_Title = "";
			_tagColl = new Collection();
			_ttlcoll = new Collection();
		}
		public bool BookMarked {
			get { return _bookmarked; }
			set { _bookmarked = value; }
		}
		public string Title {
			get { return _Title; }
			set {
				_Title = value;
				//break title collection
				string[] sections = _Title.Split(';');
				//clear anything already in this
				_ttlcoll.Clear();
				if ((sections.Length == 0)) {
					return;
				}
				//unlikely but guard anyway
				if (((sections.Length == 1)) & (sections[0] == "")) {
					return;
				}
				foreach (string sect in sections) {
					// Each section is its own key, so a repeated section (for example "a;a")
					// is listed once.
					if (!_ttlcoll.Contains(sect))
						_ttlcoll.Add(sect, sect, null, null);
				}
			}
		}
		public Collection PageTitleCollection {
			get { return _ttlcoll; }
		}
		public string Tags {
			get { return _Tags; }
			set {
				_Tags = value;
				_tagColl.Clear();
				// Tags start as null, so the getter returns null until set, and setting null
				// throws at Split.
				string[] sections = _Tags.Split(',');
				if ((sections.Length == 0)) {
					return;
				}
				//unlikely but guard anyway
				if (((sections.Length == 1)) & (sections[0] == "")) {
					return;
				}
				foreach (string sect in sections) {
					// Tags are keyed by their text too. A repeated tag, in any letter case, is
					// listed once, and spaces after commas are kept in the keys.
					if (!_tagColl.Contains(sect))
						_tagColl.Add(sect, sect, null, null);
				}
			}
		}
		public Collection TagCollection {
			get { return _tagColl; }
		}
		public int ChapterNo {
			get { return _ChapterNo; }
			set { _ChapterNo = value; }
		}
		public int ChapterID {
			get { return _ChapID; }
			set { _ChapID = value; }
		}
		public int ChapterPageNo {
			get { return _ChapterPageNo; }
			set { _ChapterPageNo = value; }
		}
		public int PageID {
			get { return _PageID; }
			set { _PageID = value; }
		}
		public string ChapterName {
			get { return _ChapterName; }
			set { _ChapterName = value; }
		}
		public int PageNo {
			get { return _PageNo; }
			set { _PageNo = value; }
		}
		public bool ChapterStart {
			get { return _ChapterStart; }
			set { _ChapterStart = value; }
		}
	}
}
