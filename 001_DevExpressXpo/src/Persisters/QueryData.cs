/*
 * Gives cursor-style access to query rows, where each row is an object array whose columns match,
 * by position, the member paths in Properties. A root instance maps single-member paths to column
 * indexes. Nested instances, created per member by GetNestedData and cached, share the parent's
 * current row and map members one step further along their parent path. SetData must come before
 * MoveNext. GetNestedData must be called again after each move, because that call is what copies
 * the current row.
 */
using System;
using System.Collections;
using System.Collections.Specialized;
using DevExpress.Xpo.DB;
using DevExpress.Xpo.Metadata;
using DevExpress.Xpo.Metadata.Helpers;

namespace DevExpress.Xpo.Persisters {
	public sealed class QueryData {
		public MemberPathCollection Properties { get { return properties; } }
		MemberInfoCollection parentPath;
		object[] row;
		MemberPathCollection properties;
		IDictionary members;
		IDictionary nestedData;
		IEnumerator data;
		int count;

		public QueryData(QueryData parent, XPMemberInfo parentProperty) {
			parentPath = new MemberInfoCollection();
			parentPath.AddRange(parent.parentPath);
			parentPath.Add(parentProperty);
			row = parent.row;
			properties = parent.properties;
			InitMembers();
		}
		/// <summary>
		/// With parentPath [Customer] and paths [Name], [Customer, City], [Customer, Address,
		/// Street], only the second path has length 2 and a matching prefix, so members maps City
		/// to 1.
		/// </summary>
		void InitMembers() {
			members = new HybridDictionary();
			int parentCount = parentPath.Count;
			int propIndex = 0;
			foreach(MemberInfoCollection mInfo in properties) {
				if(mInfo.Count == parentCount + 1) {
					int i = parentCount - 1;
					for(; i >= 0; i--) {
						if(!object.ReferenceEquals(mInfo[i], parentPath[i])) break;
					}
					if(i < 0) {
						members[mInfo[parentCount]] = propIndex;
					}
				}
				propIndex++;
			}
		}
		public void SetData(ArrayList data) {
			this.data = data.GetEnumerator(0, data.Count);
			count = data.Count;
		}
		public QueryData GetNestedData(XPMemberInfo mi) {
			if(nestedData == null) {
				nestedData = new Hashtable();
			}
			QueryData res = (QueryData)nestedData[mi];
			if(res == null) {
				res = new QueryData(this, mi);
				nestedData[mi] = res;
			}
			res.row = row;
			return res;
		}
		public int Count { get { return count; } }
		public bool MoveNext() {
			bool res = data.MoveNext();
			if(res)
				row = (object[])data.Current;
			return res;
		}

		public QueryData(object[] row, MemberPathCollection properties)
			: this(properties) {
			this.row = row;
		}
		public QueryData(MemberPathCollection properties) {
			parentPath = new MemberInfoCollection();
			this.properties = properties;
			InitMembers();
		}
		public object GetIndex(XPMemberInfo member) {
			return members[member];
		}
		public object this[int index] {
			get { return row[index]; }
		}
	}
}
