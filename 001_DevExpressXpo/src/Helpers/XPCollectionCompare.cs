/*
 * Sorts persistent objects by a list of sort columns and finds where an object belongs in a list
 * that is already sorted. The first constructor reads each object's sort values once and caches
 * them, and the public Compare uses that cache. The second constructor keeps only the list, and
 * GetPos reads values as needed. GetObjectValues produces both forms, ending each row with the
 * object's own key so that ties are always broken.
 */
using System;
using System.Collections;

using DevExpress.Xpo.DB;
using DevExpress.Xpo.DB.Helpers;
using DevExpress.Xpo.Metadata;
using DevExpress.Xpo.Metadata.Helpers;
using DevExpress.Xpo.Exceptions;
using DevExpress.Xpo.Generators;
using System.ComponentModel;

namespace DevExpress.Xpo.Helpers {
	public class XPCollectionCompare : IComparer {
		SortingCollection sortColumns;
		int sortColumnsCount;
		/// <summary>
		/// Maps each object to the row built by GetObjectValues; only the first constructor fills
		/// it.
		/// </summary>
		Hashtable values = new Hashtable();
		bool caseSensitive;
		IList objects;
		public XPCollectionCompare(SortingCollection sortColumns, bool caseSensitive, IList objects) {
			this.caseSensitive = caseSensitive;
			this.sortColumns = sortColumns;
			sortColumnsCount = sortColumns.Count;
			PropertyDescriptorCollection props = null;			
			// Property descriptors come from the first object and are reused for all the others,
			// so every item must expose the same sort properties.
			foreach(object obj in objects) {
				if(props == null)
					props = TypeDescriptor.GetProperties(obj);
				values[obj] = GetObjectValues(obj, props);
			}
		}
		public XPCollectionCompare(SortingCollection sortColumns, bool caseSensitive, IList objects, bool dontLoad) {
			this.caseSensitive = caseSensitive;
			this.sortColumns = sortColumns;
			sortColumnsCount = sortColumns.Count;
			this.objects = objects;
		}
		/// <summary>
		/// Binary search that returns the first index whose element does not sort before obj; the
		/// list must already be sorted by these columns. With 5 items it checks index 2; if that
		/// item is smaller, the position becomes 3 and 2 items remain.
		/// </summary>
		public int GetPos(object obj) {
			int array_length = objects.Count;
			int obj_pos = 0;
			PropertyDescriptorCollection props = TypeDescriptor.GetProperties(obj);
			ArrayList objValues = GetObjectValues(obj, props);
			while (array_length > 0) {
				int array_length_div_2 = array_length & 1;
				array_length = array_length >> 1; 
				if (Compare(objects[obj_pos + array_length], obj, GetObjectValues(objects[obj_pos + array_length], props), objValues) < 0) {
					obj_pos += (array_length + array_length_div_2);
				}
			}
			return obj_pos;
		}
		ArrayList GetObjectValues(object obj, PropertyDescriptorCollection props) {
			ArrayList values = new ArrayList();
			foreach(SortProperty sp in sortColumns) {
				PropertyDescriptor pd = props.Find(sp.PropertyName, false);
				if(pd == null) {
					throw new InvalidPropertyPathException(obj.ToString(), sp.PropertyName);
				}
				object value = pd.GetValue(obj);
				// A referenced persistent object is replaced by its key value, so references sort
				// by key rather than by identity.
				if(value != null && typeof(IXPSimpleObject).IsAssignableFrom(value.GetType())) value = ((IXPSimpleObject)value).ClassInfo.KeyProperty.GetValue((IXPSimpleObject)value);
				values.Add(value);
			}
			// The key is stored after the sort columns and is read as the final tie-breaker.
			values.Add(XPBaseObject.GetKeyValue((IXPSimpleObject)obj));
			return values;
		}
		public int Compare(object x, object y) {
			return Compare(x, y, (ArrayList)values[x], (ArrayList)values[y]);
		}
		int Compare(object x, object y, ArrayList vs1, ArrayList vs2) {
			int result=0;
			int i;
			for(i = 0; i < sortColumnsCount; i++) {
				object value1 = vs1[i];
				object value2 = vs2[i];
				// Values that are not comparable fall back to ordering by hash code, which is
				// stable but has no meaning.
				if ((value1 is IComparable) || (value2 is IComparable)) {
					if((value1 is string) || (value2 is string)) {
						// The third argument is ignoreCase, which is why caseSensitive is negated.
						result = String.Compare((string)value1, (string)value2, !caseSensitive);
					} else {
						result = Comparer.Default.Compare(value1, value2);
					}
				} else {
					result = Comparer.Default.Compare(value1 == null? null : (object)value1.GetHashCode(), value2 == null? null : (object)value2.GetHashCode());
				}
				if(result != 0) {
					if(sortColumns[i].Direction == SortingDirection.Ascending) {
						return result;
					}else {
							// Descending order flips the result to 1 or -1 rather than negating
							// it.
							result = result > 0? -1:1;
							return result;
					}
				}
			}
			if (result == 0) {
				// After the loop, i equals sortColumnsCount, so this compares the trailing keys in
				// ascending order.
				result = Comparer.Default.Compare(vs1[i], vs2[i]);
			}
			return result;
		}
	}
}
