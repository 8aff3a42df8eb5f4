using System;
using System.Collections;
using System.ComponentModel;
using DevExpress.Xpo.Helpers;
using DevExpress.Xpo.Metadata;

namespace DevExpress.Xpo {
	/// <summary>
	/// Base of persistent classes: the session and class info, Save/Delete/Reload through the session, one
	/// association collection per member, a type descriptor that shows public fields, properties and
	/// dotted paths to data binding, and an edit that a bound control ends by saving the object.
	/// </summary>
	[NonPersistent]
	[MemberDesignTimeVisibility(false)]
	public abstract class XPBaseObject : IXPSimpleObject, ICustomTypeDescriptor, IEditableObject {
		/// <summary>
		/// When true (the default), an object saves itself when a bound control ends its edit (IEditableObject.EndEdit).
		/// </summary>
		public static bool AutoSaveOnEndEdit = true;
		Session session;
		XPClassInfo classInfo;
		Hashtable collections;
		static Hashtable descriptors = new Hashtable();

		protected XPBaseObject(Session session) {
			this.session = session;
		}
		protected XPBaseObject(Session session, XPClassInfo classInfo) : this(session) {
			this.classInfo = classInfo;
		}
		internal void SetSession(Session session) {
			this.session = session;
		}
		[Browsable(false)]
		public Session Session { get { return session; } }
		[Browsable(false)]
		public XPClassInfo ClassInfo {
			get {
				if(classInfo == null) classInfo = session.GetClassInfo(GetType());
				return classInfo;
			}
		}
		public event ObjectChangeEventHandler Changed;
		protected void OnChanged(string propertyName) {
			if(Changed != null) Changed(this, new ObjectChangeEventArgs(ObjectChangeReason.PropertyChanged, propertyName));
		}
		/// <summary>
		/// The association collection of the member, the same instance on every call.
		/// </summary>
		protected XPCollection GetCollection(string propertyName) {
			if(collections == null) collections = new Hashtable();
			XPCollection collection = (XPCollection)collections[propertyName];
			if(collection == null) {
				XPMemberInfo member = ClassInfo.GetMember(propertyName);
				if(member == null) throw new DevExpress.Xpo.Exceptions.PropertyMissingException(ClassInfo.FullName, propertyName);
				collections[propertyName] = collection = new XPCollection(session, this, member);
			}
			return collection;
		}
		internal ICollection OwnedCollections { get { return collections == null ? (ICollection)new object[0] : new ArrayList(collections.Values); } }
		public void Save() { session.Save(this); }
		public void Delete() { session.Delete(this); }
		public void Reload() { session.Reload(this); }
		public static object GetKeyValue(IXPSimpleObject theObject) {
			return theObject.ClassInfo.KeyProperty.GetValue(theObject);
		}
		public static void Change(IXPSimpleObject theObject) {
			XPBaseObject obj = theObject as XPBaseObject;
			if(obj != null) obj.OnChanged(null);
		}
		/// <summary>
		/// Descriptors of the public, browsable, non-collection members of a class; other names are
		/// resolved as paths on request.
		/// </summary>
		internal static XPPropertyDescriptorCollection GetDescriptors(XPClassInfo classInfo) {
			lock(descriptors) {
				XPPropertyDescriptorCollection result = (XPPropertyDescriptorCollection)descriptors[classInfo];
				if(result == null) {
					ArrayList list = new ArrayList();
					foreach(XPMemberInfo mi in classInfo.Members) {
						if(!mi.IsPublic || mi.IsCollection) continue;
						BrowsableAttribute browsable = (BrowsableAttribute)mi.GetAttributeInfo(typeof(BrowsableAttribute));
						if(browsable != null && !browsable.Browsable) continue;
						list.Add(new XPPropertyDescriptor(classInfo, mi.Name));
					}
					descriptors[classInfo] = result = new XPPropertyDescriptorCollection(classInfo, (PropertyDescriptor[])list.ToArray(typeof(PropertyDescriptor)));
				}
				return result;
			}
		}

		#region IEditableObject
		void IEditableObject.BeginEdit() { }
		void IEditableObject.EndEdit() {
			if(AutoSaveOnEndEdit) Save();
		}
		void IEditableObject.CancelEdit() { }
		#endregion

		#region ICustomTypeDescriptor
		AttributeCollection ICustomTypeDescriptor.GetAttributes() { return TypeDescriptor.GetAttributes(this, true); }
		string ICustomTypeDescriptor.GetClassName() { return TypeDescriptor.GetClassName(this, true); }
		string ICustomTypeDescriptor.GetComponentName() { return TypeDescriptor.GetComponentName(this, true); }
		TypeConverter ICustomTypeDescriptor.GetConverter() { return TypeDescriptor.GetConverter(this, true); }
		EventDescriptor ICustomTypeDescriptor.GetDefaultEvent() { return TypeDescriptor.GetDefaultEvent(this, true); }
		PropertyDescriptor ICustomTypeDescriptor.GetDefaultProperty() { return null; }
		object ICustomTypeDescriptor.GetEditor(Type editorBaseType) { return TypeDescriptor.GetEditor(this, editorBaseType, true); }
		EventDescriptorCollection ICustomTypeDescriptor.GetEvents() { return TypeDescriptor.GetEvents(this, true); }
		EventDescriptorCollection ICustomTypeDescriptor.GetEvents(Attribute[] attributes) { return TypeDescriptor.GetEvents(this, attributes, true); }
		PropertyDescriptorCollection ICustomTypeDescriptor.GetProperties() { return GetDescriptors(ClassInfo); }
		PropertyDescriptorCollection ICustomTypeDescriptor.GetProperties(Attribute[] attributes) { return GetDescriptors(ClassInfo); }
		object ICustomTypeDescriptor.GetPropertyOwner(PropertyDescriptor pd) { return this; }
		#endregion
	}
}
