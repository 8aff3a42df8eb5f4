using System;
using DevExpress.Xpo;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace DevExpress.Xpo.Tests {
	/// <summary>
	/// Connection strings to a database of the SQL Server stand-in (port from SQLSERVER_PORT).
	/// </summary>
	static class Database {
		public static string ConnectionString(string catalog) {
			string port = Environment.GetEnvironmentVariable("SQLSERVER_PORT");
			Assert.False(string.IsNullOrEmpty(port), "SQLSERVER_PORT is not set: the SQL Server stand-in must run for this test.");
			return string.Format("Data Source=127.0.0.1,{0};Initial Catalog={1};User ID=sa;Password=sa;Pooling=false", port, catalog);
		}
		/// <summary>
		/// A new default session on the catalog that may create the database and its tables.
		/// </summary>
		public static Session OpenDefault(string catalog) {
			Session session = new Session();
			session.ConnectionString = ConnectionString(catalog);
			session.AutoCreateOption = AutoCreateOption.DatabaseAndSchema;
			Session.DefaultSession = session;
			return session;
		}
		/// <summary>
		/// Another session on the same database, with an empty object cache.
		/// </summary>
		public static Session Fresh(Session session) {
			Session fresh = new Session();
			fresh.ConnectionString = session.ConnectionString;
			return fresh;
		}
	}
}
