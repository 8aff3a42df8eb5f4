// Stands in for Xheo.Licensing (ExtendedLicenseProvider, ExtendedLicense): the provider never grants a
// licence, so LicenseManager.Validate always throws a LicenseException. An ExtendedLicense is made only by
// code that stands behind the check (tests and tries) through its public constructor.
using System;
using System.ComponentModel;

namespace Xheo.Licensing {
	/// <summary>
	/// Refuses every request: no key, file, setting, environment variable or date makes it grant.
	/// </summary>
	public class ExtendedLicenseProvider : LicenseProvider {
		public override License GetLicense(LicenseContext context, Type type, object instance, bool allowExceptions) {
			if(allowExceptions)
				throw new LicenseException(type, instance, "No valid license was found for " + type.FullName + ".");
			return null;
		}
	}
	/// <summary>
	/// A licence of one edition (Type) granted to a user and an organization.
	/// </summary>
	public class ExtendedLicense : License {
		readonly string type, user, organization;
		public ExtendedLicense(string type, string user, string organization) {
			this.type = type ?? String.Empty;
			this.user = user ?? String.Empty;
			this.organization = organization ?? String.Empty;
		}
		public string Type { get { return type; } }
		public string User { get { return user; } }
		public string AbsoluteUser { get { return user; } }
		public string AbsoluteOrganization { get { return organization; } }
		public override string LicenseKey { get { return String.Empty; } }
		public override void Dispose() {
		}
	}
}
