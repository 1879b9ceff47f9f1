namespace Photon.Koob.My {
	using System.ComponentModel;
	using Microsoft.VisualBasic;


	[System.CodeDom.Compiler.GeneratedCodeAttribute("MyTemplate", "10.0.0.0"), EditorBrowsable(EditorBrowsableState.Never)]
	internal class MyApplication : Microsoft.VisualBasic.ApplicationServices.ApplicationBase {
		
		public MyApplication() {
		}
	}
}
