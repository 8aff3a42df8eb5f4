/*
 * Abstract persistent base that adds soft deletion. An object counts as deleted while GCRecord
 * holds a deleted-object record, and each assignment to GCRecord raises a change notification. The
 * parameterless constructor uses the default session.
 */
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Security.Permissions;

using DevExpress.Xpo.Metadata;
using DevExpress.Xpo.DB;
using DevExpress.Xpo.Exceptions;

namespace DevExpress.Xpo {
	[MemberDesignTimeVisibility(false)]
	[NonPersistent]
	public abstract class XPCustomObject:XPBaseObject {
		protected XPCustomObject() : this(Session.DefaultSession) {}
		protected XPCustomObject(Session session) : base(session) {}

		[Browsable(false)]
		public bool IsDeleted { get { return deleted != null; } }
		XPDeletedObject deleted;
		[Browsable(false)]
		[MemberDesignTimeVisibility(false)]
		public XPDeletedObject GCRecord {
			get {
				return deleted;
			}
			set {
				deleted = value;
				OnChanged("GCRecord");
			}
		}
	}
}
