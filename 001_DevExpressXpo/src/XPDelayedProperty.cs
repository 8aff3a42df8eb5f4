/*
 * Holds a member value that is fetched on first read after Init. A plain member is loaded through
 * the session's delayed-property load; for a reference member, the stored key is turned into the
 * referenced object. Assigning Value marks it loaded, so no fetch later replaces it.
 */
using System.Security.Permissions;

using DevExpress.Xpo.Metadata;
using DevExpress.Xpo.Exceptions;

namespace DevExpress.Xpo {
	public class XPDelayedProperty {
		private bool isLoaded = false;
		private object _value = null;
		private IXPSimpleObject owner = null;
		private XPMemberInfo property = null;

		internal void Init(IXPSimpleObject theObject,XPMemberInfo mi,object val) {
			property = mi;
			owner = theObject;
			_value = val;
			isLoaded = false;
		}
		private void LoadValue() {
			if ((owner != null) && (!isLoaded)) {
				XPClassInfo referenceClassInfo = property.ReferenceType;
				if(referenceClassInfo == null) {
					_value = owner.Session.LoadDelayedProperty(owner,property); 
				}
				else {
					// A null key stays null, and the property still counts as loaded.
					if(_value != null) _value = owner.Session.GetObjectByKey(referenceClassInfo,_value);
				}
				isLoaded = true;
			}
		}

		public object Value {
			get {
				LoadValue();
				return _value;
			} 
			set {
				_value = value;
				isLoaded = true;
			}
		}
		public bool IsLoaded {
			get { return isLoaded; } 
		}
	}
}
