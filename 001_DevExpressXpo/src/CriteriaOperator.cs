/*
 * Defines the node types of a criteria expression tree and the XML form of that tree. Each
 * concrete node implements ICriteria explicitly and passes itself to the matching ProcessOperator
 * or ProcessOperand overload of an ICriteriaProcessor, so a processor walks a tree by calling
 * Process on child nodes from inside those overloads. Operators such as Not, Between, In, Binary
 * and Group combine operands, which are property references, literal values or aggregates.
 * CriteriaXml converts a tree to and from XML through one shared XmlSerializer. The XmlElement and
 * XmlArrayItem attributes on each child slot name the concrete types the serializer accepts there.
 */
using System;
using System.Xml.Serialization;
using System.Xml;
using System.Collections;
using System.Globalization;
using DevExpress.Xpo.Exceptions;

namespace DevExpress.Xpo {
	[Serializable()]
	public abstract class CriteriaOperator {
		/// <summary>
		/// Casts to ICriteria to reach the explicit implementation, so a subclass that does not
		/// implement ICriteria throws InvalidCastException here. The processor overload that runs
		/// decides the returned object.
		/// </summary>
		public object Process(ICriteriaProcessor processor) {
			return ((ICriteria)this).Process(processor);
		}
	}
	[Serializable()]
	public abstract class CriteriaOperand {
		/// <summary>
		/// Same cast-and-dispatch as CriteriaOperator.Process, used for operands.
		/// </summary>
		public object Process(ICriteriaProcessor processor) {
			return ((ICriteria)this).Process(processor);
		}
	}
	[Serializable()]
	public sealed class OperandProperty : CriteriaOperand, ICriteria {
		string propertyName;
		object ICriteria.Process(ICriteriaProcessor processor) {
			return processor.ProcessOperand(this);
		}
		/// <summary>
		/// XmlSerializer needs this parameterless constructor; it starts with an empty name.
		/// </summary>
		public OperandProperty() : this(String.Empty){}
		public OperandProperty(string propertyName) {
			PropertyName = propertyName;
		}
		[XmlAttribute()]
		public string PropertyName {
			get { return propertyName; }
			set { propertyName  = value; }
		}
	}
	[Serializable()]
	public abstract class OperandValueBase : CriteriaOperand, ICriteria {
		object ICriteria.Process(ICriteriaProcessor processor) {
			return processor.ProcessOperand(this);
		}
		public abstract object Value { get; set; }
	}
	[Serializable()]
	public sealed class OperandValue : OperandValueBase, IXmlSerializable {
		/// <summary>
		/// Reads the attribute back as a string, so a value written from 5 returns as "5" and not
		/// as the original type. ObjectValidator.Compare converts the right side to the left side's
		/// type before comparing. Read then moves past the element, which WriteXml leaves without
		/// content.
		/// </summary>
		void IXmlSerializable.ReadXml(XmlReader r) {
			operandValue = r.GetAttribute("PropertyValue");
			r.Read();
		}
		System.Xml.Schema.XmlSchema IXmlSerializable.GetSchema() {
			return null;
		}
		/// <summary>
		/// IConvertible values are written with the invariant culture, so 1.5 becomes "1.5"
		/// whatever the current culture is. Other non-null objects fall back to ToString.
		/// </summary>
		void IXmlSerializable.WriteXml(XmlWriter w) {
			object value = Value;
			IConvertible conv = value as IConvertible;
			if(conv != null)
				value = conv.ToString(CultureInfo.InvariantCulture);
			else if(value != null)
				value = value.ToString();
			// A null value writes no attribute, so ReadXml reads it back as null.
			if(value != null)
				w.WriteAttributeString(string.Empty, "PropertyValue", string.Empty, value as string);
		}
		private object operandValue;
		[XmlAttribute()]
		public override object Value {
			get { return operandValue; }
			set { operandValue = value; }
		}
		/// <summary>
		/// The default instance holds null, which WriteXml leaves out.
		/// </summary>
		public OperandValue() : this(null){}
		public OperandValue(object value) {
			Value = value;
		}
	}
	[Serializable()]
	public class AggregateOperand : CriteriaOperand, ICriteria {
		CriteriaOperator operand;
		object ICriteria.Process(ICriteriaProcessor processor) {
			return processor.ProcessOperand(this);
		}
		public AggregateOperand(OperandProperty objectProperty, OperandProperty aggregateProperty, Aggregate type, CriteriaOperator criteria) {
			Operand = criteria;
			Property = objectProperty;
			AggregateProperty = aggregateProperty;
			AggregateType = type;
		}
		/// <summary>
		/// Shorthand for a Count over the property; no aggregated member is set, so
		/// AggregateProperty is null.
		/// </summary>
		public AggregateOperand(string property, CriteriaOperator criteria) : this(new OperandProperty(property), null, Aggregate.Count, criteria) {
		}
		/// <summary>
		/// XmlSerializer writes the element named after whichever of these listed types the value
		/// has.
		/// </summary>
		[XmlElement(typeof(NotOperator)), XmlElement(typeof(NullOperator)), XmlElement(typeof(BinaryOperator)),
		 XmlElement(typeof(GroupOperator)), XmlElement(typeof(ContainsOperator)), XmlElement(typeof(InOperator))]
		public CriteriaOperator Operand {
			get { return operand; }
			set { operand = value; }
		}
		OperandProperty property;
		public OperandProperty Property {
			get { return property; }
			set { property = value; }
		}
		OperandProperty aggregateProperty;
		public OperandProperty AggregateProperty {
			get { return aggregateProperty; }
			set { aggregateProperty = value; }
		}
		Aggregate type;
		public Aggregate AggregateType {
			get { return type; }
			set { type = value; }
		}
	}
	[Serializable()]
	public sealed class NotOperator : CriteriaOperator, ICriteria {
		CriteriaOperator operand;
		object ICriteria.Process(ICriteriaProcessor processor) {
			return processor.ProcessOperator(this);
		}
		public NotOperator() : this(null) {}
		public NotOperator(CriteriaOperator operand) {
			Operand = operand;
		}
		[XmlElement(typeof(NotOperator)), XmlElement(typeof(NullOperator)), XmlElement(typeof(BinaryOperator)),
		 XmlElement(typeof(GroupOperator)), XmlElement(typeof(ContainsOperator)), XmlElement(typeof(InOperator))]
		public CriteriaOperator Operand {
			get { return operand; }
			set { operand  = value; }
		}
	}
	[Serializable()]
	public sealed class ContainsOperator : CriteriaOperator, ICriteria {
		CriteriaOperator operand;
		object ICriteria.Process(ICriteriaProcessor processor) {
			return processor.ProcessOperator(this);
		}
		/// <summary>
		/// The cast selects the OperandProperty overload, because a bare null would match both
		/// two-argument constructors.
		/// </summary>
		public ContainsOperator() : this((OperandProperty)null, null) {}
		public ContainsOperator(OperandProperty objectProperty, CriteriaOperator operand) {
			Operand = operand;
			Property = objectProperty;
		}
		public ContainsOperator(string property, CriteriaOperator operand) : this(new OperandProperty(property), operand) { }
		[XmlElement(typeof(NotOperator)), XmlElement(typeof(NullOperator)), XmlElement(typeof(BinaryOperator)),
		 XmlElement(typeof(GroupOperator)), XmlElement(typeof(ContainsOperator)), XmlElement(typeof(InOperator))]
		public CriteriaOperator Operand {
			get { return operand; }
			set { operand = value; }
		}
		OperandProperty property;
		public OperandProperty Property {
			get { return property; }
			set { property = value; }
		}
	}
	[Serializable()]
	public sealed class BetweenOperator : CriteriaOperator, ICriteria {
		CriteriaOperand property;
		CriteriaOperand leftOperand;
		CriteriaOperand rightOperand;
		object ICriteria.Process(ICriteriaProcessor processor) {
			return processor.ProcessOperator(this);
		}
		/// <summary>
		/// The casts choose the CriteriaOperand overload, because three bare nulls would also match
		/// the string-based constructors.
		/// </summary>
		public BetweenOperator() : this((CriteriaOperand)null, (CriteriaOperand)null, (CriteriaOperand)null) { }
		/// <summary>
		/// Wraps the raw bounds in OperandValue. For example, ("Age", 18, 65) matches Age values
		/// from 18 to 65.
		/// </summary>
		public BetweenOperator(string propertyName, object leftOperand, object rightOperand)
			: this(new OperandProperty(propertyName), new OperandValue(leftOperand), new OperandValue(rightOperand)) { }
		public BetweenOperator(CriteriaOperand objectProperty, CriteriaOperand leftOperand, CriteriaOperand rightOperand) {
			this.leftOperand = leftOperand;
			this.rightOperand = rightOperand;
			this.property = objectProperty;
		}
		public BetweenOperator(string property, CriteriaOperand leftOperand, CriteriaOperand rightOperand)
			: this(new OperandProperty(property), leftOperand, rightOperand) { }
		[XmlElement(typeof(OperandProperty)), XmlElement(typeof(OperandValue))]
		public CriteriaOperand LeftOperand {
			get { return leftOperand; }
			set { leftOperand = value; }
		}
		[XmlElement(typeof(OperandProperty)), XmlElement(typeof(OperandValue))]
		public CriteriaOperand RightOperand {
			get { return rightOperand; }
			set { rightOperand = value; }
		}
		[XmlElement(typeof(OperandProperty)), XmlElement(typeof(OperandValue))]
		public CriteriaOperand Property {
			get { return property; }
			set { property = value; }
		}
	}
	[Serializable()]
	public sealed class NullOperator : CriteriaOperator, ICriteria {
		object ICriteria.Process(ICriteriaProcessor processor) {
			return processor.ProcessOperator(this);
		}
		OperandProperty operand;
		public OperandProperty Operand {
			get { return operand;}
			set { operand = value; }
		}
		public NullOperator() {}
		public NullOperator(OperandProperty operand) {
			Operand = operand;
		}
		public NullOperator(string propertyName) : this(new OperandProperty(propertyName)) {
		}
	}
	[Serializable()]
	public sealed class InOperator : CriteriaOperator, ICriteria {
		CriteriaOperand leftOperand;
		object ICriteria.Process(ICriteriaProcessor processor) {
			return processor.ProcessOperator(this);
		}
		[XmlElement(typeof(OperandProperty)), XmlElement(typeof(OperandValue))]
		public CriteriaOperand LeftOperand {
			get { return leftOperand; }
			set { leftOperand = value; }
		}
		/// <summary>
		/// Operands has only a getter, so XmlSerializer adds items into this existing list.
		/// </summary>
		ArrayList operands = new ArrayList();
		[XmlArrayItem(Type = typeof(OperandValue)), XmlArrayItem(Type = typeof(OperandProperty))]
		public ArrayList Operands {
			get { return operands; }
		}
		/// <summary>
		/// Null left side and an empty list, the form XmlSerializer fills in.
		/// </summary>
		public InOperator() : this((CriteriaOperand)null, new CriteriaOperand[0]) {}
		/// <summary>
		/// Each element of values becomes its own OperandValue, so {1, 2, 3} gives three operands
		/// and a null element becomes OperandValue(null).
		/// </summary>
		public InOperator(string propertyName, ICollection values)
			: this(new OperandProperty(propertyName), new CriteriaOperand[0]) {
			foreach(object value in values) {
				operands.Add(new OperandValue(value));
			}
		}
		public InOperator(CriteriaOperand leftOperand, params CriteriaOperand[] operands) {
			this.leftOperand = leftOperand;
			this.operands.AddRange(operands);
		}
	}
	[Serializable()]
	public sealed class BinaryOperator : CriteriaOperator, ICriteria {
		[XmlArrayItem(Type=typeof(OperandProperty)),XmlArrayItem(Type=typeof(OperandValue)),XmlArray()]
		public CriteriaOperand[] Operands;
		[XmlAttribute()]
		public BinaryOperatorType OperatorType;
		object ICriteria.Process(ICriteriaProcessor processor) {
			return processor.ProcessOperator(this);
		}
		/// <summary>
		/// The chained constructor already built a two-element array; this line replaces it with
		/// another empty pair of the same shape.
		/// </summary>
		public BinaryOperator(): this((CriteriaOperand)null, (CriteriaOperand)null, BinaryOperatorType.Equal) {
			Operands = new CriteriaOperand[2];
		}
		public BinaryOperator(CriteriaOperand opLeft, CriteriaOperand opRight, BinaryOperatorType type) {
			Operands =new CriteriaOperand[] {opLeft, opRight};
			OperatorType = type;
		}
		/// <summary>
		/// Example: ("Age", 30, Greater) compares property Age with the literal 30.
		/// </summary>
		public BinaryOperator(string propertyName, object value, BinaryOperatorType type): this(new OperandProperty(propertyName), new OperandValue(value), type) {
		}
		public BinaryOperator(string propertyName, object value): this(propertyName, value, BinaryOperatorType.Equal) {
		}
		/// <summary>
		/// Both accessors index the public array, so Operands must keep at least two elements or
		/// they throw IndexOutOfRangeException.
		/// </summary>
		public CriteriaOperand LeftOperand { get { return Operands[0];}}
		public CriteriaOperand RightOperand { get { return Operands[1];}}
	}
	[Serializable()]
	public sealed class GroupOperator : CriteriaOperator, ICriteria {
		ArrayList operands = new ArrayList();
		[XmlAttribute()]
		public GroupOperatorType OperatorType;
		object ICriteria.Process(ICriteriaProcessor processor) {
			return processor.ProcessOperator(this);
		}
		[XmlArrayItem(Type=typeof(BinaryOperator)),XmlArrayItem(Type=typeof(InOperator)),XmlArrayItem(Type=typeof(NotOperator)),XmlArrayItem(Type=typeof(ContainsOperator)), XmlArrayItem(Type= typeof(NullOperator)), XmlArrayItem(Type= typeof(GroupOperator))]
		public ArrayList Operands {
			get { return operands; }
		}
		/// <summary>
		/// An empty And group, which ObjectValidator evaluates to true.
		/// </summary>
		public GroupOperator() : this(GroupOperatorType.And, new CriteriaOperator[0]) {
		}
		public GroupOperator(GroupOperatorType type, params CriteriaOperator[] operands) {
			OperatorType = type;
			this.operands.AddRange(operands);
		}
		public GroupOperator(params CriteriaOperator[] operands) : this(GroupOperatorType.And, operands) {
		}
	}
	[XmlRoot("Criteria")]
	public sealed class CriteriaXml {
		[XmlElement(typeof(BinaryOperator)), XmlElement(typeof(InOperator)),XmlElement(typeof(ContainsOperator)),XmlElement(typeof(GroupOperator)),XmlElement(typeof(NotOperator)),XmlElement(typeof(NullOperator))]
		public CriteriaOperator Criteria;
		/// <summary>
		/// Private because callers go through Criteria2Xml; the public constructor exists for
		/// XmlSerializer.
		/// </summary>
		private CriteriaXml(CriteriaOperator Criteria) {
			this.Criteria = Criteria;
		}
		public CriteriaXml() {
		}
		/// <summary>
		/// Extra types registered with the serializer, so nested operators and operands of these
		/// types are recognized.
		/// </summary>
		private static Type[] Types {
			get {
				return new Type[] {typeof(NullOperator), typeof(BinaryOperator), typeof(GroupOperator),
									typeof(NotOperator), typeof(ContainsOperator), typeof(InOperator),
									typeof(OperandValue), typeof(OperandProperty)};
			}
		}
		/// <summary>
		/// Built once and shared by both conversion methods.
		/// </summary>
		static XmlSerializer serializer = new XmlSerializer(typeof(CriteriaXml), Types);
		public static CriteriaOperator Xml2Criteria(string s) {
			try {
				// Null or empty input means no criteria rather than an error.
				if(s == null || s.Length == 0)
					return null;
				// DTDs are refused and no resolver is set, so the reader resolves no external
				// entities.
				XmlReaderSettings settings = new XmlReaderSettings();
				settings.DtdProcessing = DtdProcessing.Prohibit;
				settings.XmlResolver = null;
				XmlReader r = XmlReader.Create(new System.IO.StringReader(s), settings);
				CriteriaXml xml = (CriteriaXml)
							serializer.Deserialize(r);
				return xml.Criteria;
			} catch(InvalidOperationException e) {
				throw new InvalidCriteriaFormatException(s, e.InnerException);
			}
		}
		public static string Criteria2Xml(CriteriaOperator criteria) {
			try {
				// The invariant culture makes the writer's formatting independent of the current
				// thread culture.
				System.IO.StringWriter wr = new System.IO.StringWriter(CultureInfo.InvariantCulture);
				serializer.Serialize(wr, new CriteriaXml(criteria));
				return wr.ToString();
			} catch(InvalidOperationException e) {
				// There is no input string to report here, so an empty one is passed.
				throw new InvalidCriteriaFormatException(String.Empty, e.InnerException);
			}
		}
	}
}
