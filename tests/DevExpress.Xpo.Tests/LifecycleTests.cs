/*
 * Tests saving, loading, deleting and purging persistent objects on a real SQL Server catalog,
 * along with the int keys and table mapping of the Voucher hierarchy. Each test saves through the
 * default session and checks the result through Database.Fresh, a second session with an empty
 * cache, so assertions see the stored rows rather than cached objects. Comparisons with
 * Assert.Same inside one fresh session rely on that session returning one instance per key. The
 * last test writes a table directly with SqlClient to check that a missing column gets added.
 */
using System;
using System.Collections;
using System.Data.SqlClient;
using DevExpress.Xpo;
using DevExpress.Xpo.Exceptions;
using DevExpress.Xpo.Metadata;
using Pelvanix.Concept.Objects.Bookings;
using Pelvanix.Concept.Objects.Guests;
using Pelvanix.Concept.Objects.Mapping;
using Xunit;

namespace DevExpress.Xpo.Tests {
	/// <summary>
	/// Classes with an int identity key and a persistent subclass with its own table.
	/// </summary>
	public class Voucher : XPObject {
		public Voucher(Session session) : base(session) { }
		/// <summary>
		/// Public fields of these classes are mapped as columns; the tests read them back after a
		/// fresh load.
		/// </summary>
		public string Code;
		public decimal Amount;
	}
	public class GiftVoucher : Voucher {
		public GiftVoucher(Session session) : base(session) { }
		public string Recipient;
	}
	/// <summary>
	/// Between the own tables of Voucher and StaffVoucher: a class kept in its parent's table and one that is
	/// not persistent.
	/// </summary>
	[MapInheritance(MapInheritanceType.ParentTable)]
	public class DiscountVoucher : Voucher {
		public DiscountVoucher(Session session) : base(session) { }
		public int Percent;
	}
	/// <summary>
	/// NamedVoucher adds nothing and is not stored, yet StaffVoucher below still keeps Code and
	/// Percent from the stored classes above it.
	/// </summary>
	[NonPersistent]
	public class NamedVoucher : DiscountVoucher {
		public NamedVoucher(Session session) : base(session) { }
	}
	public class StaffVoucher : NamedVoucher {
		public StaffVoucher(Session session) : base(session) { }
		public string Staff;
	}

	/// <summary>
	/// Objects saved through the session and read back through another one, against the SQL Server stand-in.
	/// </summary>
	public class LifecycleTests {
		static readonly string catalog = "XpoLifecycle_" + Guid.NewGuid().ToString("N");
		Session session = Database.OpenDefault(catalog);
		/// <summary>
		/// Loads by key through T's class info in the given session and casts the result to T.
		/// </summary>
		static T Reload<T>(Session fresh, object key) { return (T)fresh.GetObjectByKey(fresh.GetClassInfo(typeof(T)), key); }

		[Fact]
		public void ObjectsAreStoredAndLoadedInAFreshSession() {
			Booking booking = new Booking();
			booking.Status = new BookingStatus("Confirmed", 2);
			booking.Guest = new Guest();
			booking.Guest.LastName = "O'Neil";
			booking.Guest.Photo = new byte[] { 1, 2, 255 };
			booking.Type = Booking.BookingType.Hold;
			booking.Size = 4;
			booking.Note = new string('n', 5000);
			booking.Time = new DateTime(2024, 3, 4, 19, 30, 0);
			Assert.True(session.IsNewObject(booking));
			booking.Save();
			Assert.False(session.IsNewObject(booking));
			Assert.NotEqual(Guid.Empty, booking.Oid);
			// Saving the booking also stored the new status it refers to.
			Assert.False(session.IsNewObject(booking.Status));

			Session fresh = Database.Fresh(session);
			Booking loaded = Reload<Booking>(fresh, booking.Oid);
			Assert.Same(fresh, loaded.Session);
			Assert.Equal(Booking.BookingType.Hold, loaded.Type);
			Assert.Equal(4, loaded.Size);
			// 5000 characters checks the long text column, the byte 255 checks the binary round
			// trip, and an unset MemberSince reads back as DateTime.MinValue.
			Assert.Equal(5000, loaded.Note.Length);
			Assert.Equal(new DateTime(2024, 3, 4, 19, 30, 0), loaded.Time);
			Assert.Equal("Confirmed", loaded.Status.Description);
			Assert.Equal("O'Neil", loaded.Guest.LastName);
			Assert.Equal(DateTime.MinValue, loaded.Guest.MemberSince);
			Assert.Equal(new byte[] { 1, 2, 255 }, loaded.Guest.Photo);

			// a preset key does not make an object stored
			Table table = new Table();
			table.Oid = Guid.NewGuid();
			Assert.True(session.IsNewObject(table));
		}

		[Fact]
		public void AggregatedPartsAreSavedAndDeletedWithTheirOwner() {
			Guest guest = new Guest();
			guest.LastName = "Smith";
			Address address = new Address();
			address.Street = "1 High Street";
			guest.AddressCollection.Add(address);
			guest.DefaultAddress = address;
			Activity activity = new Activity();
			activity.AmountSpent = 12.5f;
			activity.FollowUpDate = new DateTime(2024, 5, 6);
			guest.ActivityCollection.Add(activity);
			guest.Save();

			Session fresh = Database.Fresh(session);
			Guest loaded = Reload<Guest>(fresh, guest.Oid);
			Assert.Equal("1 High Street", loaded.DefaultAddress.Street);
			Assert.Equal(1, loaded.AddressCollection.Count);
			// The default address and the collection's element are one instance in the fresh
			// session; LastVisit reads null because it is not persistent.
			Assert.Same(loaded.DefaultAddress, loaded.AddressCollection[0]);
			Assert.Same(loaded, loaded.DefaultAddress.Guest);
			Assert.Equal(12.5f, ((Activity)loaded.ActivityCollection[0]).AmountSpent);
			Assert.Equal(new DateTime(2024, 5, 6), ((Activity)loaded.ActivityCollection[0]).FollowUpDate);
			Assert.Null(loaded.LastVisit);

			Address second = new Address();
			second.Street = "2 Low Road";
			guest.AddressCollection.Add(second);
			guest.Save();
			guest.AddressCollection.Remove(second);
			guest.Save();
			Assert.Equal(1, Reload<Guest>(Database.Fresh(session), guest.Oid).AddressCollection.Count);

			// Delete takes effect without a later Save: the fresh session finds neither the guest
			// nor its addresses, yet with deleted objects included both addresses remain, marked
			// deleted rather than erased.
			guest.Delete();
			Session after = Database.Fresh(session);
			Assert.Null(after.FindObject(typeof(Guest), new BinaryOperator("LastName", "Smith")));
			Assert.Empty(after.GetObjects(after.GetClassInfo(typeof(Address)), null, null, null, false));
			Assert.Equal(2, after.GetObjects(after.GetClassInfo(typeof(Address)), null, null, null, true).Count);
		}

		[Fact]
		public void AStaleUpdateIsRefused() {
			BookingStatus status = new BookingStatus("Waiting", 1);
			status.Save();
			BookingStatus other = Reload<BookingStatus>(Database.Fresh(session), status.Oid);
			status.Description = "Arrived";
			status.Save();
			other.Description = "Left";
			// other was loaded before the rename, so its lock value is stale; its update must
			// throw LockingException and leave "Arrived" stored.
			Assert.Throws<LockingException>(() => other.Save());
			Assert.Equal("Arrived", Reload<BookingStatus>(Database.Fresh(session), status.Oid).Description);
		}

		[Fact]
		public void PurgeRemovesDeletedRowsThatNothingRefersTo() {
			BookingStatus unused = new BookingStatus("Unused", 5);
			BookingStatus used = new BookingStatus("Used", 6);
			Table table = new Table();
			table.Name = "7";
			Booking booking = new Booking();
			booking.Status = used;
			booking.Tables.Add(table);
			booking.Save();
			unused.Save();
			// unused, used and the table are each deleted and saved, but the booking still refers
			// to used and, through its link row, to the table.
			foreach(XPCustomObject obj in new XPCustomObject[] { unused, used, table }) {
				obj.Delete();
				obj.Save();
			}
			XPClassInfo info = session.GetClassInfo(typeof(BookingStatus));
			Assert.Empty(Database.Fresh(session).GetObjects(info, null, null, null, false));

			// Purging erases only deleted rows that nothing refers to: Used survives, and the
			// erased unused becomes new again in the session.
			session.PurgeDeletedObjects();
			ICollection left = Database.Fresh(session).GetObjects(info, null, null, null, true);
			Assert.Single(left);
			Assert.Equal("Used", ((BookingStatus)new ArrayList(left)[0]).Description);
			Assert.True(session.IsNewObject(unused));
			// a purged key is stored again; a kept one (still referred to) is taken over by the new object
			BookingStatus again = new BookingStatus("Unused again", 5);
			// Reusing the keys is what ties the new objects to the old rows: the booking's status
			// and link row still hold these keys, which is how the fresh load sees "Used again"
			// and "7a".
			again.Oid = unused.Oid;
			again.Save();
			BookingStatus back = new BookingStatus("Used again", 6);
			back.Oid = used.Oid;
			back.Save();
			Table tableAgain = new Table();
			tableAgain.Oid = table.Oid;
			tableAgain.Name = "7a";
			tableAgain.Save();
			Session fresh = Database.Fresh(session);
			Assert.Equal("7a", Reload<Booking>(fresh, booking.Oid).TableString);
			Assert.Equal("Unused again", Reload<BookingStatus>(fresh, unused.Oid).Description);
			Assert.Equal("Used again", Reload<Booking>(fresh, booking.Oid).Status.Description);
			Assert.Equal(2, fresh.GetObjects(info, null, null, null, false).Count);
		}

		[Fact]
		public void IdentityKeysAndSubclassesLoadAsTheirOwnType() {
			GiftVoucher gift = new GiftVoucher(session);
			gift.Code = "G1";
			gift.Amount = 25m;
			gift.Recipient = "Ann";
			gift.Save();
			Voucher plain = new Voucher(session);
			plain.Code = "P1";
			plain.Save();
			// Keys are assigned on save as positive integers, distinct per object even when the
			// subclass has its own table.
			Assert.True(gift.Oid > 0);
			Assert.NotEqual(gift.Oid, plain.Oid);

			Session fresh = Database.Fresh(session);
			Voucher loaded = Reload<Voucher>(fresh, gift.Oid);
			// Loading through Voucher's class info yields a GiftVoucher with its own fields
			// filled, so the stored row must carry its object type.
			Assert.IsType<GiftVoucher>(loaded);
			Assert.Equal("Ann", ((GiftVoucher)loaded).Recipient);
			Assert.Equal(25m, loaded.Amount);
			Assert.IsType<Voucher>(Reload<Voucher>(fresh, plain.Oid));
		}

		[Fact]
		public void ClassesBetweenOwnTablesInTheirParentsTableOrNotPersistentAreStored() {
			StaffVoucher staff = new StaffVoucher(session);
			staff.Code = "S1";
			staff.Percent = 20;
			staff.Staff = "Bea";
			staff.Save();
			StaffVoucher loaded = Reload<StaffVoucher>(Database.Fresh(session), staff.Oid);
			Assert.Equal("S1", loaded.Code);
			Assert.Equal(20, loaded.Percent);
			Assert.Equal("Bea", loaded.Staff);
		}

		[Fact]
		public void AMissingColumnIsAddedAndTheStatementRetried() {
			// Touching the session first makes it connect and, with DatabaseAndSchema, create the
			// catalog that the raw connection below opens.
			session.FindObject(typeof(XPObjectType), null);
			using(SqlConnection connection = new SqlConnection(session.ConnectionString)) {
				connection.Open();
				// The table is created by hand without Sequence and the other mapped columns;
				// saving must add what is missing and retry, and Sequence then reads back as 3.
				new SqlCommand("create table [TableBookingStatus] ([OID] uniqueidentifier NOT NULL, [Description] nvarchar(100) NULL)", connection).ExecuteNonQuery();
			}
			TableBookingStatus status = new TableBookingStatus("Reserved", 3);
			status.Save();
			TableBookingStatus loaded = Reload<TableBookingStatus>(Database.Fresh(session), status.Oid);
			Assert.Equal(3, loaded.Sequence);
		}
	}
}
