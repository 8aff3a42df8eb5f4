/*
 * Static helpers that build string collections, add formatted entries to them and join them with a
 * delimiter; formatting always uses the invariant culture.
 */
using System.Globalization;
using System.Collections.Specialized;
using System.Text;

namespace DevExpress.Xpo.Helpers {
	public sealed class StringListHelper {
		/// <summary>
		/// The private constructor stops instances from being created, so only the static members
		/// are used.
		/// </summary>
		private StringListHelper() {
		}
		public static void AddFormat(StringCollection collection, string s, params object[] parameters) {
			collection.Add(string.Format(CultureInfo.InvariantCulture, s,parameters));
		}
		public static StringCollection CreateStringCollection(params string[] strings){
			StringCollection collection = new StringCollection();
			collection.AddRange(strings);
			return collection;
		}
		/// <summary>
		/// Puts the delimiter only between items; for example, ["a","b","c"] with ", " gives "a, b,
		/// c", one item gives that item alone, and an empty collection gives an empty string.
		/// </summary>
		public static string DelimitedText(StringCollection collection, string delimiter) {
			StringBuilder sb = new StringBuilder();
			for(int i=0,l=collection.Count;i<l;i++) {
				sb.Append(collection[i]);
				if(i!=collection.Count-1)
					sb.Append(delimiter);
			}
			return sb.ToString();			
		}
	}
}
