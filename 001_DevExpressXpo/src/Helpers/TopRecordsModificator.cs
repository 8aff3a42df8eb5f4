/*
 * A query modifier that limits the number of rows, either as a count or as a percentage; its
 * values cannot change after construction.
 */
using System;
using System.Globalization;

namespace DevExpress.Xpo.Helpers {
	[Serializable]
	public sealed class TopRecordsModificator : IQueryModificator {
		int topRecords;
		bool isPercentage;
		public TopRecordsModificator(int topRecords) : this(topRecords, false){}
		public TopRecordsModificator(int topRecords, bool isPercentage) {
			this.topRecords = topRecords;
			this.isPercentage = isPercentage;
		}
		public bool IsPercentage {
			get{return isPercentage;}
		}
		public int TopRecords {
			get { return topRecords; }
		}
		/// <summary>
		/// Example: 10 with the percentage flag gives " top 10 percent "; without the flag it gives
		/// " top 10  ", because the empty second argument leaves two spaces.
		/// </summary>
		string IQueryModificator.GetStringRepresentation() {
			return String.Format(CultureInfo.InvariantCulture, " top {0} {1} ", TopRecords, IsPercentage ? "percent" : string.Empty);
		}
	}
}
