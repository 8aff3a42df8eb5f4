/*
 * Checks the class metadata XPO derives from the business objects, and the SQL that the insert,
 * update, delete and select generators write from it. Class infos come from the default session;
 * Columns lists mapping fields in PersistentProperties order, and Sql joins a statement into one
 * line. Assertions therefore compare whole strings and depend on member order.
 */
using System;
using System.Collections;
using DevExpress.Xpo;
using DevExpress.Xpo.DB;
using DevExpress.Xpo.Generators;
using DevExpress.Xpo.Metadata;
using Pelvanix.Concept.Objects.Bookings;
using Pelvanix.Concept.Objects.Guests;
using Pelvanix.Concept.Objects.Mapping;
using Xunit;

namespace DevExpress.Xpo.Tests {
	/// <summary>
	/// Class infos of the business objects (004) and the SQL text the generators build from them; no database.
	/// </summary>
	public class MetadataTests {
		static XPClassInfo Info(Type type) { return Session.DefaultSession.GetClassInfo(type); }
		static string Columns(XPClassInfo ci) {
			ArrayList names = new ArrayList();
			foreach(XPMemberInfo mi in ci.PersistentProperties) names.Add(mi.MappingField);
			return string.Join(",", (string[])names.ToArray(typeof(string)));
		}
		static string Sql(Query query) { return query.Sql.Replace(Environment.NewLine, " "); }

		[Fact]
		public void PersistentMembersFollowTheRules() {
			XPClassInfo booking = Info(typeof(Booking));
			Assert.Equal("Booking", booking.TableName);
			// Besides the mapped members, the list includes the service columns GCRecord,
			// OptimisticLockField and ObjectType; TableString is absent.
			Assert.Equal("GCRecord,Size,Note,TakenBy,UserField1,UserField2,Status,TurnMinutes,Guest,Type,Event,Section,Outlet,Location,OID,Date,Time,Created,OptimisticLockField,ObjectType", Columns(booking));
			Assert.Equal("Oid", booking.KeyProperty.Name);
			Assert.True(booking.GetMember("Note").MappingFieldSize > 4000);
			Assert.Equal(100, booking.GetMember("TakenBy").MappingFieldSize);
			Assert.False(booking.GetMember("TableString").IsPersistent);
			Assert.Same(Info(typeof(BookingStatus)), booking.GetMember("Status").ReferenceType);
			// A dotted path resolves to the member of the last class on it, the very XPMemberInfo
			// of Telephone.
			Assert.Same(Info(typeof(Telephone)).GetMember("PhoneNumber"), booking.GetMember("Guest.DefaultTelephone.PhoneNumber"));
			// private fields persist only with [Persistent]; their [NonPersistent] public wrappers do not
			Assert.Equal("GCRecord,Guest,Type,Number,Cardholder,Expiry,OID,OptimisticLockField,ObjectType", Columns(Info(typeof(CreditCard))));
			XPClassInfo guest = Info(typeof(Guest));
			// An event is not a member at all, while a non-persistent property and an aggregated
			// collection are members without a column.
			Assert.Null(guest.GetMember("GuestChangedEvent"));
			Assert.False(guest.GetMember("LastVisit").IsPersistent);
			Assert.False(guest.GetMember("AddressCollection").IsPersistent);
			Assert.True(guest.GetMember("AddressCollection").IsAggregated);
		}

		[Fact]
		public void AssociationsPairUpAndManyToManyGetsALinkClass() {
			Assert.Same(Info(typeof(Booking)).GetMember("Guest"), Info(typeof(Guest)).GetMember("BookingCollection").GetAssociatedProperty());
			Assert.False(Info(typeof(Guest)).GetMember("BookingCollection").IsManyToMany);
			XPMemberInfo tables = Info(typeof(Booking)).GetMember("Tables");
			XPMemberInfo bookings = Info(typeof(Table)).GetMember("Bookings");
			Assert.True(tables.IsManyToMany);
			Assert.Same(bookings, tables.ManyToManyRelatedProperty);
			Assert.Same(tables.IntermediateClass, bookings.IntermediateClass);
			// The link class takes its table name from the owner class and member, and holds only
			// a key, the two references and a lock field.
			Assert.Equal("BookingTables", tables.IntermediateClass.TableName);
			Assert.Equal("OID,Tables,Bookings,OptimisticLockField", Columns(tables.IntermediateClass));
			// a third member reusing the association name does not disturb the pair
			Assert.NotNull(Info(typeof(BookedTables)).GetMember("Booking").ReferenceType);
		}

		[Fact]
		public void GeneratorsWriteTheStatements() {
			BookingStatus status = new BookingStatus("Seated", 2);
			Assert.Equal("insert into [BookingStatus]([GCRecord],[Description],[Sequence],[OID],[OptimisticLockField],[ObjectType])values(?,?,?,?,?,?)",
				Sql(InsertSqlGenerator.GenerateInsert(status, null)[0]));
			// The extra criteria adds the lock check to the key in the where clause: five set
			// values, the OID and the lock value 3 make seven parameters, the last at index 6.
			QueryCollection update = UpdateSqlGenerator.GenerateUpdate(status, null, new BinaryOperator("OptimisticLockField", 3));
			Assert.Equal("update [BookingStatus] set [GCRecord]=?,[Description]=?,[Sequence]=?,[OptimisticLockField]=?,[ObjectType]=? where ([BookingStatus].[OID] = ? and [BookingStatus].[OptimisticLockField] = ?)",
				Sql(update[0]));
			Assert.Equal(7, update[0].Parameters.Count);
			Assert.Equal(3, update[0].Parameters[6].Value);
			Assert.Equal("delete from [BookingStatus] where [BookingStatus].[OID] = ?", Sql(DeleteSqlGenerator.GenerateDelete(status)[0]));

			XPClassInfo booking = Info(typeof(Booking));
			// The path Guest.LastName becomes an inner join on Guest, "Oid;Note" picks two columns
			// aliased f0 and f1, and the enum parameter is passed as its integer value.
			Query select = SelectSqlGenerator.GenerateSelect(booking,
				new GroupOperator(new BinaryOperator("Guest.LastName", "O'Neil*", BinaryOperatorType.Like), new BinaryOperator("Type", Booking.BookingType.Hold)),
				"Oid;Note", new SortingCollection(new SortProperty("Time", SortingDirection.Descending)));
			Assert.Equal("select  N0.[OID] as f0,N0.[Note] as f1 from ([Booking] N0 inner join [Guest] N1 on N0.[Guest] = N1.[OID]) where (N1.[LastName] like ? and N0.[Type] = ?) order by N0.[Time] desc", Sql(select));
			Assert.Equal(10, select.Parameters[1].Value);
			// Contains over a many-to-many member becomes an exists subquery through the link
			// table BookingTables.
			Assert.Equal("select  N0.[OID] as f0 from [Booking] N0 where exists (select * from ([BookingTables] N1 inner join [Table] N2 on N1.[Tables] = N2.[OID]) where (N0.[OID] = N1.[Bookings] and N2.[Name] = ?))",
				Sql(SelectSqlGenerator.GenerateSelect(booking, new ContainsOperator("Tables", new BinaryOperator("Name", "4")), "Oid")));
		}
	}
}
