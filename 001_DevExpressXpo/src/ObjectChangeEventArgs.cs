/*
 * Carries the reason for an object change and, only when the two-argument constructor is used, the
 * changed property's name; otherwise PropertyName is null.
 */
using System;

namespace DevExpress.Xpo {
	[Serializable()]
	public class ObjectChangeEventArgs : EventArgs {
		ObjectChangeReason reason;
		string propertyName;
		public ObjectChangeEventArgs(ObjectChangeReason reason) {
			this.reason = reason;
		}
		public ObjectChangeEventArgs(ObjectChangeReason reason,string propertyName) : this(reason) {
			this.propertyName = propertyName;
		}
		public ObjectChangeReason Reason {
			get {
				return reason;
			}
		}
		public string PropertyName {
			get {
				return propertyName;
			}
		}
	}
}
