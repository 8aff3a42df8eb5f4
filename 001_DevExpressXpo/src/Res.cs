/*
 * Keeps the exception message formats in a static table keyed by name, filled once by the static
 * constructor before first use. GetString looks a key up and returns the key itself when it is
 * unknown, the format unchanged when no arguments are given, and otherwise the format filled with
 * the arguments under the invariant culture. Placeholders are positional, so each caller must pass
 * its arguments in the order the format numbers them, even where a text uses them out of order.
 */
using System;
using System.Collections;
using System.Globalization;

namespace DevExpress.Xpo {
	/// <summary>
	/// The message texts of the mapper's exceptions, by key; arguments are filled in with the invariant culture.
	/// </summary>
	internal static class Res {
		/// <summary>
		/// Written only in the static constructor; after that it is only read.
		/// </summary>
		static readonly Hashtable strings = new Hashtable();
		static Res() {
			strings["ConnectionProvider_AtLeastOneColumnExpected"] = "At least one column is expected.";
			// Needs one argument, the key type's name.
			strings["ConnectionProvider_KeysAutogenerationNonSupportedTypeException"] = "Keys of type {0} cannot be generated automatically; only Guid and Int32 keys can.";
			strings["ConnectionProvider_SchemaCorrectionNeeded"] = "The database schema does not match the persistent classes: {0}";
			// Needs two arguments, the statement and the error text, each placed on its own line
			// by the embedded line breaks.
			strings["ConnectionProvider_SqlExecutionError"] = "Executing the SQL statement failed.\nStatement: {0}\nError: {1}";
			strings["ConnectionProvider_TypeMappingMissing"] = "No database column type is mapped to the type {0}.";
			strings["ConnectionProvider_UnableToCreateDBObject"] = "Unable to create the {0} '{1}' of '{2}': {3}";
			// The owner goes first and the member second, though the text names the member first.
			strings["ConnectionProvider_UnableToFillRefType"] = "Unable to fill the reference member {1} of {0}: {2}";
			strings["Criteria_NotImplementedForFiltering"] = "{0} cannot be evaluated in memory.";
			strings["DataObject_ClassInfoArgumentIncorrect"] = "The class info of a data object must be an XPDataObjectClassInfo.";
			strings["Generator_OneOfBinaryOperatorsOperandsIsNull"] = "Both operands of a binary operator must be set.";
			strings["Generator_UnknownCriteriaOperator"] = "The criteria operator {0} cannot be translated to SQL.";
			strings["MetaData_AssociationElementTypeMissing"] = "The association collection {0} does not name its element type.";
			// The assembly name goes first, matching the call in CollectionElementType, which
			// passes the assembly before the element type name.
			strings["MetaData_CannotResolveClassInfo"] = "Cannot find the class info of {1} in assembly {0}.";
			strings["MetaData_DuplicateKeyProperty"] = "The class {0} declares more than one key member.";
			strings["MetaData_IncorrectPath"] = "The property path '{1}' is not valid for the class {0}.";
			// Takes four arguments; the three texts that follow use the same numbering for class,
			// path, class reached and member.
			strings["MetaData_IncorrectPathMemberNotExists"] = "The path '{1}' of {0} is not valid: {2} has no member '{3}'.";
			strings["MetaData_IncorrectPathNonPersistentMember"] = "The path '{1}' of {0} is not valid: the member '{3}' of {2} is not persistent.";
			strings["MetaData_IncorrectPathNonReferenceMember"] = "The path '{1}' of {0} is not valid: the member '{3}' of {2} is not a reference.";
			strings["MetaData_KeyPropertyAbsent"] = "The class {0} has no {1} member.";
			strings["MetaData_NonPersistentReferenceFound"] = "A persistent member refers to the non-persistent class {0}.";
			strings["MetaData_PropertyMissing"] = "The member {0} is missing from {1}.";
			strings["MetaData_PropertyNameMismatch"] = "No member is named '{0}'.";
			strings["MetaData_PropertyTypeMismatch"] = "The member {0} does not fit the association '{1}'.";
			strings["MetaData_RequiredAttributeMissing"] = "The member {0} needs the {1} attribute.";
			strings["MetaData_RequiredInterfaceMissing"] = "The type {0} does not implement IXPSimpleObject.";
			strings["MetaData_SessionCtorAbsent"] = "The class {0} has neither a constructor taking a Session nor a parameterless one.";
			strings["MetaData_XMLLoadError"] = "Loading the XML metadata failed: {0}";
			strings["MetaData_XMLLoadErrorCannotFindClassinfoType"] = "The class info type of a description cannot be found.";
			strings["MetaData_XMLLoadErrorCannotFindConstructor"] = "The class info type of a description has no constructor for XML loading.";
			// The member name is the third argument and its class the second.
			strings["MetaData_XMLLoadErrorCannotLoadMember"] = "The member {2} of {1} ({0}) cannot be loaded.";
			strings["MetaData_XMLLoadErrorCannotResolveClassinfoInstanceType"] = "A class that is not known needs a classinfo attribute.";
			strings["MetaData_XMLLoadErrorModelTagAbsent"] = "The Model element is missing.";
			strings["MetaData_XMLLoadErrorUnknownAttribute"] = "The attribute {0} is not known.";
			strings["Session_CannotAddObjectToObjectCache"] = "The {0} with key {1} cannot be added to the object cache: {2}";
			strings["Session_CannotChangePropertyWhenSessionIsConnected"] = "The {0} property cannot be changed once the session is connected.";
			strings["Session_CannotLoadInvalidType"] = "Objects of the type {0} cannot be loaded: the type is not available.";
			strings["Session_CannotReloadPurgedObject"] = "The object was purged from the database and cannot be reloaded.";
			strings["Session_DifferentObjectsWithSameKey"] = "Two different objects have the same key.";
			strings["Session_LoadedPropertyAssignmentError"] = "Assigning the loaded value of {0}.{1} failed: {2}";
			strings["Session_Locking"] = "The object was changed by another user ({0} locking): {1}";
			strings["Session_ObjectCannotBePurged"] = "The {0} with key {1} cannot be purged: other objects still refer to it.";
			strings["Session_RecursiveReferenceFound"] = "The objects refer to each other in a cycle.";
			strings["Session_SessionMixing"] = "The object belongs to another session.";
			strings["Session_TypeFieldIsEmpty"] = "The {0} field of a {1} row is empty.";
			strings["Session_TypeNotFound"] = "No object type has the id {0}.";
			strings["Session_WrongConnectionString"] = "No connection provider accepts the connection string '{0}'.";
		}
		public static string GetString(string key, params object[] args) {
			string format = (string)strings[key];
			// An unknown key is returned as the message, e.g. GetString("Foo") gives "Foo".
			if(format == null) return key;
			// Without arguments the format comes back with its placeholders, e.g. "The class {0}
			// declares more than one key member."
			if(args == null || args.Length == 0) return format;
			// E.g. MetaData_DuplicateKeyProperty with "Shop.Order" gives "The class Shop.Order
			// declares more than one key member."; passing fewer arguments than a format uses
			// makes string.Format throw a FormatException.
			return string.Format(CultureInfo.InvariantCulture, format, args);
		}
	}
}
