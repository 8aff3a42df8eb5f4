/*
 * Stores an object's member values in a dictionary keyed by XPMemberInfo instead of in fields.
 * Changes are tracked by keeping the value a member had before its first change. Its Session loads
 * it between BeginLoad and EndLoad. While Loading is true, SetMemberValue records no original
 * values and raises no Changed event. Save, Delete and Reload pass the object to its Session.
 */
using System;
using System.Collections;
using System.Collections.Specialized;

using DevExpress.Xpo.Metadata;

namespace DevExpress.Xpo.DataObject {
	[Serializable]
	[MemberDesignTimeVisibility(false)]
	[NonPersistent]
	public class XPDataObject : IXPChangeableObject, IXPDataObject
	{
		void IXPComplexObject.BeginLoad()
		{
			loading = true;
			ResetChangedStatus();
		}
		void IXPComplexObject.EndLoad()
		{
			loading = false;
		}
		void IXPComplexObject.AfterLoad()
		{
		}
		void IXPComplexObject.BeforeSave()
		{
		}
		[MemberDesignTimeVisibility(false)]
		public XPDeletedObject GCRecord
		{
			get
			{
				return (XPDeletedObject)GetMemberValue("GCRecord");
			}
			set
			{
				SetMemberValue("GCRecord", value);
			}
		}
		public bool IsDeleted
		{
			// Deletion is marked by a non-null GCRecord, which is stored like any other member.
			get { return !(GCRecord == null); }
		}
		public bool Loading
		{
			get { return loading; }
		}
		/// <summary>
		/// A member that was never set returns null, because the non-generic dictionary indexer
		/// does not throw for a missing key.
		/// </summary>
		public object GetMemberValue(XPMemberInfo property)
		{
			return values[property];
		}
		/// <summary>
		/// Example: Name is "A". Setting "B" records "A" as the initial value. Setting the same "A"
		/// instance again drops that record, so IsChanged becomes false if no other member changed.
		/// The check uses == on object, so only the same instance counts as a revert.
		/// </summary>
		public void SetMemberValue(XPMemberInfo property, object propertyValue) {
			if(!Loading) {
				if(GetMemberInitialValue(property) == propertyValue) {
					initialValues.Remove(property);
				} else if(!initialValues.Contains(property)) {
					initialValues.Add(property, GetMemberValue(property));
				}
			}
			// Removing and then adding replaces the entry, because Add throws when the key is
			// already present.
			values.Remove(property);
			values.Add(property, propertyValue);
			if(!Loading)
				OnChanged(property.Name);
		}
		public object GetMemberValue(string propertyName)
		{
			return GetMemberValue(ClassInfo.GetMember(propertyName));
		}
		public void SetMemberValue(string propertyName, object propertyValue)
		{
			SetMemberValue(ClassInfo.GetMember(propertyName), propertyValue);
		}
		public event ObjectChangeEventHandler Changed;
		protected void RaiseChangeEvent(ObjectChangeEventArgs args) {
			if(Changed != null)
				Changed(this, args);
		}
		protected void OnChanged(string propertyName) {
			RaiseChangeEvent(new ObjectChangeEventArgs(ObjectChangeReason.PropertyChanged, propertyName));
		}
		public void Save()
		{
			Session.Save(this);
		}
		public void Delete()
		{
			Session.Delete(this);
		}
		public void Reload()
		{
			Session.Reload(this);
		}
		[MemberDesignTimeVisibility(false)]
		public Session Session
		{
			get { return session; }
		}
		private bool loading;
		private Session session;
		private XPClassInfo classInfo;
		[MemberDesignTimeVisibility(false)]
		public virtual XPClassInfo ClassInfo {
			get {
				return classInfo;
			}
		}
		IDictionary values = new HybridDictionary();
		IDictionary initialValues = new ListDictionary();
		/// <summary>
		/// classInfo must be an XPDataObjectClassInfo or a subclass of it; any other kind throws
		/// ArgumentException.
		/// </summary>
		protected internal XPDataObject(Session session, XPClassInfo classInfo) {
			if(!(typeof(DevExpress.Xpo.DataObject.Metadata.XPDataObjectClassInfo).IsAssignableFrom(classInfo.GetType()))) {
				throw new ArgumentException(Res.GetString("DataObject_ClassInfoArgumentIncorrect"));
			}
			this.session = session;
            this.classInfo = classInfo;
        }
		public bool IsChanged() {
			return initialValues.Count > 0;
		}
		/// <summary>
		/// The object's own changes are checked first. Then each object property marked Aggregated
		/// whose value is an IXPChangeableObject is asked the same question, which recurses through
		/// its aggregates.
		/// </summary>
		public bool IsChanged(IXPChangeableObjectChangesArea area) {
			if(IsChanged())
				return true;
			foreach(XPMemberInfo mi in ClassInfo.ObjectProperties) {
				if(mi.HasAttribute(typeof(AggregatedAttribute))) {
					IXPSimpleObject obj = (IXPSimpleObject)mi.GetValue(this);
					if(obj != null && typeof(IXPChangeableObject).IsAssignableFrom(obj.GetType()) && ((IXPChangeableObject)obj).IsChanged(IXPChangeableObjectChangesArea.ObjectWithAggregates))
						return true;
				}
			}
			return false;
		}
		public bool IsMemberChanged(XPMemberInfo member) {
			return initialValues.Contains(member);
		}
		public ICollection ChangedMembers {
			get {
				return initialValues.Keys;
			}
		}
		/// <summary>
		/// Returns the recorded original value if the member changed; otherwise it returns the
		/// current value, which is then also the initial value.
		/// </summary>
		public object GetMemberInitialValue(XPMemberInfo member) {
			if(IsMemberChanged(member))
				return initialValues[member];
			return GetMemberValue(member);
		}
		public object GetMemberInitialValue(string memberName)
		{
			return GetMemberInitialValue(ClassInfo.GetMember(memberName));
		}
		public void ResetChangedStatus() {
			initialValues.Clear();
		}
    }
}
