/*
 * Tests XPO collections on a real SQL Server catalog: class collections with criteria and sorting,
 * one-to-many and many-to-many associations, the XtraData adapter's row filter, null checks on
 * paths, criteria XML and the row-filter parser. Objects are built without a session, saved, then
 * read back through Database.Fresh, whose empty cache forces a database read. xUnit makes a new
 * instance per test, so each test opens a new default session, while all tests share one catalog
 * and the rows earlier tests left in it.
 */
using System;
using System.Collections;
using System.ComponentModel;
using DevExpress.Data.Filtering;
using DevExpress.Xpo;
using DevExpress.Xpo.Exceptions;
using DevExpress.Xpo.XtraData;
using Pelvanix.Concept.Objects.Bookings;
using Pelvanix.Concept.Objects.Guests;
using Pelvanix.Concept.Objects.Mapping;
using Xunit;

namespace DevExpress.Xpo.Tests {
	/// <summary>
	/// XPCollection (class and association collections), the XtraData adapter and its row filter, against the
	/// SQL Server stand-in.
	/// </summary>
	public class CollectionTests {
		/// <summary>
		/// Static, so every test in the class uses this one catalog; the "N" format leaves no
		/// hyphens in the name.
		/// </summary>
		static readonly string catalog = "XpoCollections_" + Guid.NewGuid().ToString("N");
		Session session = Database.OpenDefault(catalog);
		static string Names(IEnumerable objects) {
			ArrayList names = new ArrayList();
			foreach(object obj in objects) names.Add(obj.ToString());
			return string.Join(",", (string[])names.ToArray(typeof(string)));
		}

		[Fact]
		public void AClassCollectionFiltersSortsAndKeepsItsObjectsUntilReload() {
			// Saved out of sequence so that only the sort puts them in order; "Gone" is deleted
			// and "Zero" fails Sequence >= 1, so neither may appear.
			new BookingStatus("Third", 3).Save();
			new BookingStatus("First", 1).Save();
			BookingStatus second = new BookingStatus("Second", 2);
			second.Save();
			BookingStatus gone = new BookingStatus("Gone", 4);
			gone.Save();
			gone.Delete();
			gone.Save();
			new BookingStatus("Zero", 0).Save();

			XPCollection statuses = new XPCollection(typeof(BookingStatus), new BinaryOperator("Sequence", 1, BinaryOperatorType.GreaterOrEqual),
				new SortProperty("Sequence", SortingDirection.Ascending));
			Assert.Equal("First,Second,Third", Names(statuses));
			// Fifth is saved after the collection has loaded; the count stays 3 because the
			// collection queries again only on Reload.
			new BookingStatus("Fifth", 5).Save();
			Assert.Equal(3, statuses.Count);
			statuses.Reload();
			Assert.Equal("First,Second,Third,Fifth", Names(statuses));
			// Changing the sort reorders without a Reload: descending by description gives Third,
			// Second, First, Fifth, as "First" sorts above "Fifth" at r against f.
			statuses.Sorting.Clear();
			statuses.Sorting.Add(new SortProperty("Description", SortingDirection.Descending));
			Assert.Equal("Third,Second,First,Fifth", Names(statuses));
			// Lookup accepts the key as a Guid or as its string and returns the cached instance;
			// Object(1) is the second element in the current sort, which is Second.
			Assert.Same(second, statuses.Lookup(second.Oid.ToString()));
			Assert.Same(second, statuses.Lookup(second.Oid));
			Assert.Same(second, statuses.Object(1));

			PropertyDescriptorCollection columns = ((ITypedList)statuses).GetItemProperties(null);
			ArrayList columnNames = new ArrayList();
			foreach(PropertyDescriptor column in columns) columnNames.Add(column.Name);
			Assert.Equal("Description,Sequence,Oid", string.Join(",", (string[])columnNames.ToArray(typeof(string))));
			Assert.Equal(2, columns.Find("Sequence", false).GetValue(second));
		}

		[Fact]
		public void AssociationAddAndRemoveAreStored() {
			Location location = new Location("Harbour");
			Outlet outlet = new Outlet("Bar");
			location.OutletCollection.Add(outlet);
			Assert.Same(location, outlet.ParentLocation);
			location.Save();
			outlet.Save();
			location.OutletCollection.Add(outlet);
			Assert.Equal(1, location.OutletCollection.Count);

			Location loaded = (Location)Database.Fresh(session).GetObjectByKey(session.GetClassInfo(typeof(Location)), location.OID);
			Assert.Equal("Bar", ((Outlet)loaded.OutletCollection[0]).Name);

			// Only the location is saved, yet the fresh load must find no outlets, so saving the
			// owner has to write the outlet's cleared reference.
			location.OutletCollection.Remove(outlet);
			Assert.Null(outlet.ParentLocation);
			location.Save();
			loaded = (Location)Database.Fresh(session).GetObjectByKey(session.GetClassInfo(typeof(Location)), location.OID);
			Assert.Equal(0, loaded.OutletCollection.Count);
		}

		[Fact]
		public void AnElementSavedBeforeItsNewOwnerKeepsItsPlaceInTheCollection() {
			// Only the first schedule is saved; the fresh load expects the outlet and all three
			// schedules in the order they were added, so saving one element must carry its unsaved
			// owner and that owner's other elements with it.
			Outlet outlet = new Outlet("Terrace");
			for(int day = 1; day <= 3; day++)
				outlet.RegularSchedule.Add(new RegularSchedule("Day " + day, day, true, true, DateTime.Today, DateTime.Today, null, outlet));
			((RegularSchedule)outlet.RegularSchedule[0]).Save();

			Session fresh = Database.Fresh(session);
			Outlet loaded = (Outlet)fresh.GetObjectByKey(fresh.GetClassInfo(typeof(Outlet)), outlet.OID);
			Assert.Equal("Day 1,Day 2,Day 3", string.Join(",", Array.ConvertAll(new ArrayList(loaded.RegularSchedule).ToArray(), o => ((RegularSchedule)o).Name)));
		}

		[Fact]
		public void ManyToManyLinksAreWrittenAndRemoved() {
			Table four = new Table();
			four.Name = "4";
			Table five = new Table();
			five.Name = "5";
			Booking booking = new Booking();
			booking.Tables.Add(four);
			booking.Tables.Add(five);
			booking.Save();
			Assert.False(session.IsNewObject(four));

			Session fresh = Database.Fresh(session);
			Booking loaded = (Booking)fresh.GetObjectByKey(fresh.GetClassInfo(typeof(Booking)), booking.Oid);
			Assert.Equal(2, loaded.Tables.Count);
			// The link rows come back in no fixed order, so either order of table names is
			// accepted.
			Assert.Contains(loaded.TableString, new string[] { "4, 5", "5, 4" });
			Table loadedFive = (Table)fresh.GetObjectByKey(fresh.GetClassInfo(typeof(Table)), five.Oid);
			// The inverse side, loaded separately, yields the same booking instance through the
			// fresh session's cache.
			Assert.Same(loaded, loadedFive.Bookings[0]);

			booking.Tables.Remove(four);
			booking.Save();
			fresh = Database.Fresh(session);
			loaded = (Booking)fresh.GetObjectByKey(fresh.GetClassInfo(typeof(Booking)), booking.Oid);
			Assert.Equal("5", loaded.TableString);
		}

		[Fact]
		public void TheAdapterShowsTheObjectsThatMeetItsRowFilter() {
			string[] names = { "O'Neil", "Oliver", "Smith" };
			string[] phones = { "555-0101", "556-0102", "555-0103" };
			for(int i = 0; i < names.Length; i++) {
				Guest guest = new Guest();
				guest.LastName = names[i];
				guest.DisplayAs = names[i];
				guest.DefaultTelephone = new Telephone();
				guest.DefaultTelephone.PhoneNumber = phones[i];
				guest.Save();
			}
			XPCollection guests = new XPCollection(typeof(Guest));
			guests.Sorting.Add(new SortProperty("DisplayAs", SortingDirection.Ascending));
			XpoXtraDataAdapter adapter = new XpoXtraDataAdapter(guests);
			// A doubled quote escapes the apostrophe and * is the wildcard, so only O'Neil
			// matches.
			adapter.RowFilter = "[LastName] LIKE 'O''Neil*'";
			Assert.Equal("O'Neil", Names(Last(adapter)));
			adapter.RowFilter = "[DefaultTelephone.PhoneNumber] LIKE '555*'";
			Assert.Equal("O'Neil,Smith", Names(Last(adapter)));
			((IBindingListView)adapter).Filter = "[LastName] LIKE 'o*' AND NOT ([LastName] = 'Oliver')";
			// The IBindingListView Filter set above takes the same syntax; 'o*' matches O'Neil and
			// Oliver regardless of case, and NOT drops Oliver.
			Assert.Equal(1, adapter.Count);

			Guest added = new Guest();
			added.LastName = "Oakley";
			// Unsaved Oakley meets the filter, so the adapter, which follows the collection's
			// changes, shows it and then drops it again on removal.
			guests.Add(added);
			Assert.Equal(2, adapter.Count);
			guests.Remove(added);
			Assert.Equal(1, adapter.Count);

			Booking booking = new Booking();
			booking.Time = DateTime.Today.AddHours(19.5);
			booking.Save();
			Booking earlier = new Booking();
			earlier.Time = DateTime.Today.AddHours(18);
			earlier.Save();
			XpoXtraDataAdapter bookings = new XpoXtraDataAdapter(new XPCollection(typeof(Booking)));
			// The literal carries only a time of day in the current culture's format; only the
			// 19:30 booking, not the 18:00 one, must match.
			bookings.RowFilter = "[Time] = #" + new DateTime(2000, 1, 1, 19, 30, 0).ToLongTimeString() + "#";
			Assert.Equal(1, bookings.Count);
			Assert.Same(booking, bookings[0]);
		}
		static IEnumerable Last(IEnumerable guests) {
			ArrayList names = new ArrayList();
			foreach(Guest guest in guests) names.Add(guest.LastName);
			return names;
		}

		[Fact]
		public void AnOrGroupWithANullCheckOnAPathKeepsObjectsWithoutTheReference() {
			Booking alone = new Booking();
			alone.TakenBy = "Or";
			alone.Save();
			foreach(string name in new string[] { "Kent", "Lee" }) {
				Booking booking = new Booking();
				booking.TakenBy = "Or";
				booking.Size = name.Length;
				booking.Guest = new Guest();
				booking.Guest.LastName = name;
				booking.Save();
			}
			// alone has no guest, Kent has Size 4 and Lee has Size 3: the null check keeps alone,
			// Size keeps Kent, and Lee fails both, giving 2.
			XPCollection found = new XPCollection(typeof(Booking), new GroupOperator(new BinaryOperator("TakenBy", "Or"),
				new GroupOperator(GroupOperatorType.Or, new NullOperator("Guest.LastName"), new BinaryOperator("Size", 4))));
			Assert.Equal(2, found.Count);
			Assert.True(found.Contains(alone));
		}

		[Fact]
		public void ACriteriaWithANullValueIsSavedAsXmlAndReadBack() {
			BinaryOperator read = (BinaryOperator)CriteriaXml.Xml2Criteria(CriteriaXml.Criteria2Xml(new BinaryOperator("Note", null)));
			Assert.Equal("Note", ((OperandProperty)read.LeftOperand).PropertyName);
			Assert.Null(((OperandValue)read.RightOperand).Value);
		}

		[Fact]
		public void AMalformedFilterIsRefused() {
			// The doubled quote is an escape, so the first literal never closes; the second filter
			// lacks an operand after >=; the third leaves a parenthesis open.
			Assert.Throws<InvalidCriteriaFormatException>(() => RowFilterParser.Parse("[LastName] LIKE 'O''Neil"));
			Assert.Throws<InvalidCriteriaFormatException>(() => RowFilterParser.Parse("[Size] >= AND [Note] = '{0}'"));
			Assert.Throws<InvalidCriteriaFormatException>(() => RowFilterParser.Parse("([Size] = 4"));
		}
	}
}
