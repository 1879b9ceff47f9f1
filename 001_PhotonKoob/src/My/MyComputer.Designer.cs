#pragma warning disable 1591

namespace Photon.Koob.My {
	using System.ComponentModel;
	using System.Resources;
	using System.Diagnostics;
	using Microsoft.VisualBasic.MyServices.Internal;
	
	
	
	[System.CodeDom.Compiler.GeneratedCodeAttribute("MyTemplate", "10.0.0.0"), EditorBrowsable(EditorBrowsableState.Never)]
	internal class MyComputer : Microsoft.VisualBasic.Devices.Computer {
		[EditorBrowsable(EditorBrowsableState.Never)]
		[System.Diagnostics.DebuggerHidden()]
		public MyComputer() {
		}
	}

}

#pragma warning restore 1591
