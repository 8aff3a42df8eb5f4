/*
 * Declares attributes that place persistence settings on classes, properties or fields:
 * converters, null substitutes, loading depth, column types, keys, indexes, inheritance mapping,
 * sizes, associations and design-time visibility. Each attribute stores plain values from its
 * public constructors. Each also has a private constructor that reads the same settings from the
 * attributes of an XmlNode. Some of those XML constructors keep the default when an XML attribute
 * is missing, while others read it without a check and so need it to be present.
 */
using System;
using System.Data;
using System.Reflection;
using System.Reflection.Emit;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Globalization;
using System.Xml;
using System.Security;
using System.Security.Permissions;
using System.Drawing.Design;
using DevExpress.Xpo;
using DevExpress.Xpo.DB;
using DevExpress.Xpo.DB.Helpers;
using DevExpress.Xpo.Exceptions;
using DevExpress.Xpo.Metadata;
using DevExpress.Xpo.Metadata.Helpers;
using DevExpress.Xpo.Generators;
using DevExpress.Data.Filtering;

namespace DevExpress.Xpo {
	[
	Serializable,
	AttributeUsage(
		AttributeTargets.Property | AttributeTargets.Field,
		Inherited = true
	)]
	public sealed class ValueConverterAttribute : System.Attribute
	{
		Type converterType;
		/// <summary>
		/// Cache for the converter instance, created on first use.
		/// </summary>
		DevExpress.Xpo.DB.ValueConverter converter;
		public Type ConverterType
		{
			get
			{
				return converterType;
			}
			set
			{
				converterType = value;
			}
		}
		public ValueConverterAttribute(Type converterType)
		{
			this.converterType = converterType;
		}
		ValueConverterAttribute(XmlNode attributeNode)
		{
			if(attributeNode.Attributes["ConverterType"] != null)
			{
				// The one-argument Type.GetType resolves names without an assembly only against
				// the calling assembly and mscorlib, and returns null when nothing is found.
				this.converterType = Type.GetType(attributeNode.Attributes["ConverterType"].Value);
			}
		}
		public DevExpress.Xpo.DB.ValueConverter Converter
		{
			get
			{
				 // The converter is built once with the converter type's parameterless
				 // constructor. Changing ConverterType after the first read does not replace it.
				 if(converter == null) converter = (DevExpress.Xpo.DB.ValueConverter)Activator.CreateInstance(ConverterType);
				return converter;
			}
		}
	}
	[
	Serializable,
	AttributeUsage(
		AttributeTargets.Property | AttributeTargets.Field,
		Inherited = true
	) ]
	public sealed class NullValueAttribute : System.Attribute
	{
		object value;
		public object Value
		{
			get
			{
				return value;
			}
			set
			{
				this.value = value;
			}
		}
		public NullValueAttribute(object value)
		{
			this.value = value;
		}
		/// <summary>
		/// The typed overloads let attribute usages pass constants of these types, and each one
		/// boxes its value into the object constructor.
		/// </summary>
		public NullValueAttribute(Byte value) : this((object)value) {}
		public NullValueAttribute(Int16 value) : this((object)value) {}
		public NullValueAttribute(Int32 value) : this((object)value) {}
		public NullValueAttribute(Int64 value) : this((object)value) {}
		public NullValueAttribute(Single value) : this((object)value) {}
		public NullValueAttribute(Double value) : this((object)value) {}
		public NullValueAttribute(Char value) : this((object)value) {}
		public NullValueAttribute(String value) : this((object)value) {}
		public NullValueAttribute(Boolean value) : this((object)value) {}
		NullValueAttribute(XmlNode attributeNode)
		{
			if(attributeNode.Attributes["Value"] != null)
			{
				// Read from XML, the value stays a string and is not converted to the member's
				// type.
				this.value = attributeNode.Attributes["Value"].Value;
			}
		}
	}
	[
	Serializable,
	AttributeUsage(
		AttributeTargets.Property | AttributeTargets.Field,
		Inherited = true
	) ]
	public sealed class ExplicitLoadingAttribute : System.Attribute
	{
		private int depth;
		public int Depth {
			get {
				return depth;
			}
			set {
				depth = value;
			}
		}
		/// <summary>
		/// With no argument, the depth defaults to 1.
		/// </summary>
		public ExplicitLoadingAttribute() : this(1) { }
		public ExplicitLoadingAttribute(int depth) {
			this.depth = depth;
		}
		ExplicitLoadingAttribute(XmlNode attributeNode) {
			if(attributeNode.Attributes["Depth"] != null) {
				// Parsed with the invariant culture; text that is not numeric throws.
				depth = ((IConvertible)attributeNode.Attributes["Depth"].Value).ToInt32(CultureInfo.InvariantCulture);
			}
		}
	}
	[
	Serializable,
	AttributeUsage(
		AttributeTargets.Property | AttributeTargets.Field,
		Inherited = true
	) ]
	public sealed class DbTypeAttribute : System.Attribute
	{
		/// <summary>
		/// Starts as an empty string when no type name is supplied.
		/// </summary>
		string dbColumnTypeName = String.Empty;
		public string DbColumnTypeName
		{
			get { return dbColumnTypeName; }
			set { dbColumnTypeName = value; }
		}
		public DbTypeAttribute(string dbColumnTypeName)
		{
			this.dbColumnTypeName = dbColumnTypeName;
		}
		private DbTypeAttribute(XmlNode attributeNode)
		{
			if(attributeNode.Attributes["DbColumnTypeName"] != null)
			{
				this.dbColumnTypeName = attributeNode.Attributes["DbColumnTypeName"].Value;
			}
		}
	}
	[
	Serializable,
	AttributeUsage(
		AttributeTargets.Property | AttributeTargets.Field,
		Inherited = true
	) ]
	public sealed class AggregatedAttribute : System.Attribute
	{
		/// <summary>
		/// A marker attribute with no settings.
		/// </summary>
		public AggregatedAttribute()
		{
		}
	}
	[
	Serializable,
	AttributeUsage(
		AttributeTargets.Class,
		Inherited = true
	) ]
	public sealed class OptimisticLockingAttribute : System.Attribute
	{
		bool enabled;
		public bool Enabled
		{
			get
			{
				return enabled;
			}
			set
			{
				enabled = value;
			}
		}
		/// <summary>
		/// Applying the attribute with no argument turns locking on.
		/// </summary>
		public OptimisticLockingAttribute() : this(true) { }
		public OptimisticLockingAttribute(bool enabled)
		{
			this.enabled = enabled;
		}
		OptimisticLockingAttribute(XmlNode attributeNode)
		{
			if(attributeNode.Attributes["Enabled"] != null)
			{
				// The match ignores case and needs the exact word true; any other text, such as
				// "yes" or "1", gives false.
				this.enabled = attributeNode.Attributes["Enabled"].Value.ToLower(CultureInfo.InvariantCulture) == "true";
			}
		}
	}
	[
	Serializable,
	AttributeUsage(
		AttributeTargets.Property | AttributeTargets.Field,
		Inherited = true
	) ]
	public sealed class KeyAttribute : System.Attribute
	{
		bool autoGenerate;
		public bool AutoGenerate
		{
			get
			{
				return autoGenerate;
			}
			set
			{
				autoGenerate = value;
			}
		}
		public KeyAttribute() : this(false) { }
		public KeyAttribute(bool autoGenerate)
		{
			this.autoGenerate = autoGenerate;
		}
		KeyAttribute(XmlNode attributeNode)
		{
			if(attributeNode.Attributes["AutoGenerate"] != null)
			{
				this.autoGenerate = attributeNode.Attributes["AutoGenerate"].Value.ToLower(CultureInfo.InvariantCulture) == "true";
			}
		}
	}
	[
	Serializable,
	AttributeUsage(
		AttributeTargets.Class,
		Inherited = false
	) ]
	public sealed class MapInheritanceAttribute : System.Attribute
	{
		MapInheritanceType mapType;
		/// <summary>
		/// Read-only, so the mapping type is fixed when the attribute is built.
		/// </summary>
		public MapInheritanceType MapType
		{
			get
			{
				return mapType;
			}
		}
		public MapInheritanceAttribute(MapInheritanceType mapType)
		{
			this.mapType = mapType;
		}
		MapInheritanceAttribute(XmlNode attributeNode)
		{
			// The MapType XML attribute must be present. The enum member name is parsed by
			// EnumConverter.
			this.mapType = (MapInheritanceType)new EnumConverter(typeof(MapInheritanceType)).ConvertFromString(attributeNode.Attributes["MapType"].Value);
		}
	}
	[
	Serializable,
	AttributeUsage(
		AttributeTargets.Property | AttributeTargets.Field,
		Inherited = true
	) ]
	public sealed class PersistentAttribute : System.Attribute
	{
		string mapTo;
		public string MapTo
		{
			get { return mapTo; }
		}
		/// <summary>
		/// A null MapTo means no explicit mapping name was given.
		/// </summary>
		public PersistentAttribute(): this((string)null) { }
		public PersistentAttribute(string mapTo)
		{
			this.mapTo = mapTo;
		}
		private PersistentAttribute(XmlNode attributeNode)
		{
			if(attributeNode.Attributes["MapTo"] != null)
			{
				this.mapTo = attributeNode.Attributes["MapTo"].Value;
			}
		}
	}
	[
	Serializable,
	AttributeUsage(
		AttributeTargets.Property | AttributeTargets.Field,
		Inherited = true
	) ]
	public sealed class AssociationAttribute : System.Attribute
	{
		string name;
		public string Name
		{
			get { return name; }
		}
		string elementTypeName = String.Empty;
		public string ElementTypeName
		{
			get { return elementTypeName; }
			set { elementTypeName = value; }
		}
		string assemblyName = String.Empty;
		public string AssemblyName
		{
			get { return assemblyName; }
			set { assemblyName = value; }
		}
		AssociationAttribute(XmlNode attributeNode)
		{
			// The Name, ElementTypeName and AssemblyName XML attributes must all be present.
			this.name = attributeNode.Attributes["Name"].Value;
			this.elementTypeName = attributeNode.Attributes["ElementTypeName"].Value;
			this.assemblyName = attributeNode.Attributes["AssemblyName"].Value;
		}
		public AssociationAttribute(string name)
		{
			this.name = name;
		}
		public AssociationAttribute(string name, Type elementType)
		{
			this.name = name;
			// Stores the type's full name and its simple assembly name rather than the Type, so
			// the element type can be resolved again from these strings.
			this.elementTypeName = elementType.FullName;
			this.assemblyName = elementType.Assembly.GetName().Name;
		}
	}
	[
	Serializable,
	AttributeUsage(
		AttributeTargets.Class | AttributeTargets.Property | AttributeTargets.Field,
		Inherited = true
	) ]
	public sealed class NonPersistentAttribute : System.Attribute
	{
		public NonPersistentAttribute() { }
	}
	[
	Serializable,
	AttributeUsage(
		AttributeTargets.Class,
		Inherited = true
	) ]
	public sealed class MapToAttribute : System.Attribute
	{
		private string mappingName;
		public string MappingName
		{
			get
			{
				return mappingName;
			}
		}
		private MapToAttribute(XmlNode attributeNode)
		{
			this.mappingName = attributeNode.Attributes["MappingName"].Value;
		}
		public MapToAttribute(string mappingName)
		{
			this.mappingName = mappingName;
		}
	}
	[
	Serializable,
	AttributeUsage(
		AttributeTargets.Property | AttributeTargets.Field,
		Inherited = true
	) ]
	public sealed class SizeAttribute : System.Attribute
	{
		/// <summary>
		/// Sentinel for a size with no limit.
		/// </summary>
		public const int Unlimited = -1;
		public const int DefaultStringMappingFieldSize = 100;
		public int Size
		{
			get { return size; }
		}
		/// <summary>
		/// Zero until a constructor sets a size.
		/// </summary>
		int size = 0;
		private SizeAttribute(XmlNode attributeNode)
		{
			string val = attributeNode.Attributes["Size"].Value;
			// The literal text "Unlimited" maps to -1; any other text goes through Convert.ToInt32
			// with the current culture, so "255" gives 255.
			this.size = val == "Unlimited" ? SizeAttribute.Unlimited : Convert.ToInt32(val);
		}
		public SizeAttribute(int size)
		{
			this.size = size;
		}
	}
	[
	Serializable,
	AttributeUsage(
		AttributeTargets.Property,
		Inherited = true
	) ]
	public sealed class DelayedAttribute : System.Attribute
	{
		string fieldName;
		private DelayedAttribute(XmlNode attributeNode)
		{
			// The FieldName XML attribute must be present.
			this.fieldName = attributeNode.Attributes["FieldName"].Value;
		}
		public DelayedAttribute(string fieldName)
		{
			this.fieldName = fieldName;
		}
		public string FieldName
		{
			get
			{
				return fieldName;
			}
		}
	}
	[
	Serializable,
	AttributeUsage(
		AttributeTargets.Class | AttributeTargets.Property | AttributeTargets.Field,
		Inherited = true
	) ]
	public sealed class CustomAttribute : System.Attribute
	{
		string theName;
		public string Name { get { return theName; } }
		string theValue;
		public string Value { get { return theValue; } }
		/// <summary>
		/// Both Name and Value must be present in the XML node.
		/// </summary>
		private CustomAttribute(XmlNode attributeNode)
		{
			this.theName = attributeNode.Attributes["Name"].Value;
			this.theValue = attributeNode.Attributes["Value"].Value;
		}
		public CustomAttribute(string theName, string theValue)
		{
			this.theName = theName;
			this.theValue = theValue;
		}
	}
	[
	Serializable,
	AttributeUsage(
		AttributeTargets.Property | AttributeTargets.Field,
		Inherited = true
	) ]
	public sealed class IndexedAttribute : System.Attribute
	{
		bool unique;
		public bool Unique
		{
			get
			{
				return unique;
			}
			set
			{
				unique = value;
			}
		}
		private IndexedAttribute(XmlNode attributeNode)
		{
			if(attributeNode.Attributes["Unique"] != null)
			{
				// Unlike the lowercase comparison used elsewhere, Convert.ToBoolean throws on any
				// text other than true or false, in any casing.
				this.unique = Convert.ToBoolean(attributeNode.Attributes["Unique"].Value);
			}
		}
		public IndexedAttribute()
		{
			this.unique = false;
		}
	}
	[
	Serializable,
	AttributeUsage(
		AttributeTargets.Class | AttributeTargets.Property | AttributeTargets.Field,
		Inherited =true
		),
	]
	public sealed class MemberDesignTimeVisibility : System.Attribute {
		/// <summary>
		/// Members are visible by default; the parameterless constructor and missing XML both keep
		/// true.
		/// </summary>
		private bool isVisible = true;
		private MemberDesignTimeVisibility(XmlNode attributeNode) {
			if(attributeNode.Attributes["IsVisible"] != null) {
				this.isVisible = Convert.ToBoolean(attributeNode.Attributes["IsVisible"].Value);
			}
		}
		public MemberDesignTimeVisibility() {
		}
		public MemberDesignTimeVisibility(bool isVisible) {
			this.isVisible = isVisible;
		}
		public bool IsVisible {
			get {
				return isVisible;
			}
		}
	}
}
