/*
 * Typed list of persistent objects. AddRange accepts any collection unchecked, so a wrong item
 * fails only when the indexer casts it.
 */
using System;
using System.Collections;

namespace DevExpress.Xpo.Persisters {
	[Serializable]
	public sealed class XPSimpleObjectCollection:CollectionBase {
		public void Add(IXPSimpleObject obj) {
			InnerList.Add(obj);
		}
		public void AddRange(ICollection objects) {
			InnerList.AddRange(objects);
		}
		public IXPSimpleObject this[int index] {
			get {
				return (IXPSimpleObject)List[index];
			}
		}
	}
}
