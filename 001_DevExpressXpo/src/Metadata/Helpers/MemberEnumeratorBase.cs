/*
 * Provides filtered enumerators over member collections, plus typed lists of members and of member
 * paths. MemberEnumeratorBase wraps the enumerator of an ICollection and advances past every item
 * that its subclass's AcceptItem rejects. The subclasses keep either persistent top-level members,
 * collection members, or persistent reference members. MemberInfoCollection turns a dotted
 * property path into the chain of members it walks through. MemberPathCollection turns a
 * semicolon-separated list of such paths into one chain per path.
 */
using System;
using System.Collections;

namespace DevExpress.Xpo.Metadata.Helpers {
	[Serializable]
	public abstract class MemberEnumeratorBase : IEnumerator, IEnumerable {
		IEnumerator allMembers;
		/// <summary>
		/// Returns itself rather than a fresh enumerator, so every foreach over one instance shares
		/// one position; a second pass yields nothing unless Reset is called first.
		/// </summary>
		IEnumerator IEnumerable.GetEnumerator() {
			return this;
		}
		protected abstract bool AcceptItem(XPMemberInfo subject);
		/// <summary>
		/// The wrapped enumerator is taken once here, and every later pass reads from it.
		/// </summary>
		protected MemberEnumeratorBase(ICollection allMembers) {
			this.allMembers = allMembers.GetEnumerator();
		}
		void IEnumerator.Reset() {
			allMembers.Reset();
		}
		object IEnumerator.Current { get { return allMembers.Current; } }
		/// <summary>
		/// Steps past rejected members until one is accepted or the source ends. Each item is cast
		/// to XPMemberInfo, so an item of any other type throws InvalidCastException.
		/// </summary>
		bool IEnumerator.MoveNext() {
			while(true) {
				if(!allMembers.MoveNext()) return false;
				if(AcceptItem((XPMemberInfo)allMembers.Current)) return true;
			}
		}
	}
	[Serializable]
	public class PersistentMemberEnumerator : MemberEnumeratorBase {
		public PersistentMemberEnumerator(ICollection allMembers) : base(allMembers) { }
		/// <summary>
		/// Members with a ValueParent are skipped, so only persistent members that stand on their
		/// own are yielded.
		/// </summary>
		protected override bool AcceptItem(XPMemberInfo subject) { return subject.IsPersistent && subject.ValueParent == null; }
	}
	[Serializable]
	public class CollectionMemberEnumerator : MemberEnumeratorBase {
		public CollectionMemberEnumerator(ICollection allMembers) : base(allMembers) { }
		protected override bool AcceptItem(XPMemberInfo subject) { return subject.IsCollection; }
	}
	[Serializable]
	public class ObjectMemberEnumerator : MemberEnumeratorBase {
		public ObjectMemberEnumerator(ICollection allMembers) : base(allMembers) { }
		protected override bool AcceptItem(XPMemberInfo subject) { return subject.IsPersistent && subject.ReferenceType != null; }
	}
	[Serializable]
	public sealed class MemberInfoCollection : System.Collections.CollectionBase {
		/// <summary>
		/// Insert, Remove, Add and AddRange write to InnerList, which skips CollectionBase's
		/// OnValidate and OnInsert hooks; the indexer setter goes through List and so does not skip
		/// them.
		/// </summary>
		public void Insert(int index, XPMemberInfo mi) { InnerList.Insert(index, mi); }
		public void Remove(XPMemberInfo mi) { InnerList.Remove(mi); }
		public void Add(XPMemberInfo mi) { InnerList.Add(mi); }
		public void AddRange(ICollection range) { InnerList.AddRange(range); }
		public XPMemberInfo this[int index] { get { return (XPMemberInfo)List[index]; } set { List[index] = value; } }
		public MemberInfoCollection() { }
		public MemberInfoCollection(params XPMemberInfo[] members) {
			InnerList.AddRange(members);
		}
		public MemberInfoCollection(XPClassInfo classInfo, string path) : this(classInfo, path, false) { }
		/// <summary>
		/// Walks the path one segment at a time, looking each part up on the class reached so far.
		/// For example, "Customer.Name" resolves Customer on classInfo, then Name on Customer's
		/// ReferenceType, which yields two entries. Unknown members throw, and so do non-persistent
		/// members that are not collections (unless addNonPersistent is set). Any member before the
		/// last that has no ReferenceType also throws.
		/// </summary>
		public MemberInfoCollection(XPClassInfo classInfo, string path, bool addNonPersistent) {
			XPClassInfo currentClass = classInfo;
			string[] pathParts = path.Split('.');
			for(int i = 0; i < pathParts.Length && currentClass != null; ++i) {
				XPMemberInfo mi = currentClass.GetMember(pathParts[i]);
				// A struct member consumes the next part as well: for "Address.City", when Address
				// is a struct, the lookup is "Address.City" on the same class, and that one member
				// is the only one added.
				while(mi != null && mi.IsStruct && i < pathParts.Length - 1) {
					++i;
					mi = currentClass.GetMember(mi.Name + '.' + pathParts[i]);
				}
				if(mi == null) throw new DevExpress.Xpo.Exceptions.InvalidPropertyPathException(Res.GetString("MetaData_IncorrectPathMemberNotExists", classInfo.FullName,path,currentClass.FullName,pathParts[i]), classInfo.FullName, path);
				if(!addNonPersistent && !mi.IsPersistent && !mi.IsCollection)
					throw new DevExpress.Xpo.Exceptions.InvalidPropertyPathException(Res.GetString("MetaData_IncorrectPathNonPersistentMember", classInfo.FullName, path, currentClass.FullName, mi.Name), classInfo.FullName, path);
				Add(mi);
				// The member is added before this check, so a throw here happens after the list
				// has already grown.
				if(i < pathParts.Length - 1 && mi.ReferenceType == null)
					throw new DevExpress.Xpo.Exceptions.InvalidPropertyPathException(Res.GetString("MetaData_IncorrectPathNonReferenceMember", classInfo.FullName, path, currentClass.FullName, mi.Name), classInfo.FullName, path);
				currentClass = mi.ReferenceType;
			}
		}
		/// <summary>
		/// Collection members can pass the path check without being persistent, so they also make
		/// this return true.
		/// </summary>
		public bool HasNonPersistent() {
			foreach(XPMemberInfo mi in this) {
				if(!mi.IsPersistent) return true;
			}
			return false;
		}
	}
	[Serializable]
	public sealed class MemberPathCollection : System.Collections.CollectionBase {
		public void Insert(int index, MemberInfoCollection mic) { InnerList.Insert(index, mic); }
		public void Remove(MemberInfoCollection mic) { InnerList.Remove(mic); }
		public void Add(MemberInfoCollection mic) { InnerList.Add(mic); }
		public void AddRange(ICollection range) { InnerList.AddRange(range); }
		public MemberInfoCollection this[int index] { get { return (MemberInfoCollection)List[index]; } }
		public MemberPathCollection() { }
		public MemberPathCollection(XPMemberInfo member) {
			Add(new MemberInfoCollection(member));
		}
		/// <summary>
		/// Each ';'-separated path is parsed strictly, with non-persistent members other than
		/// collections rejected.
		/// </summary>
		public MemberPathCollection(XPClassInfo classInfo, string pathes) {
			string[] paths = pathes.Split(';');
			for(int i = 0; i < paths.Length; ++i) {
				Add(new MemberInfoCollection(classInfo, paths[i]));
			}
		}
	}
}
