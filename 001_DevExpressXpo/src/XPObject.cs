using DevExpress.Xpo.Metadata;
using DevExpress.Xpo.DB;

namespace DevExpress.Xpo {
		[MemberDesignTimeVisibility(false)]
	[NonPersistent]
	public abstract class XPObject : XPCustomObject {
		protected XPObject() : this(Session.DefaultSession) {}
		/// <summary>
		/// This stays -1 until a generated key is assigned.
		/// </summary>
		private int oid = -1;

		protected XPObject(Session session) : base(session) {}

		[Key(AutoGenerate = true)]
		[Persistent("OID")]
		public int Oid { 
			get { 
				return oid; 
			} 
			set {
				oid = value;
				OnChanged("Oid");
			}
		}
	}
}
