/*
 * Declares an abstract registry of class metadata and loads extra metadata into it from XML. The
 * filename and TextReader overloads wrap their input and pass it to the XmlReader overload, which
 * validates it against an embedded schema before handing the document to the private loader. That
 * loader first builds tables of constructors for custom class-info and member-info types. It then
 * resolves or creates a class info for every Class element, using retry passes, and last resolves
 * or creates each member and applies its attributes. GetClassInfo adds a throw-on-missing rule to
 * QueryClassInfo.
 */
using System;
using System.Collections;
using System.Reflection;
using DevExpress.Xpo;
using DevExpress.Xpo.Metadata;
using DevExpress.Xpo.Helpers;
using DevExpress.Xpo.Metadata.Helpers;
using DevExpress.Xpo.Exceptions;


namespace DevExpress.Xpo.Metadata {
	using System.Xml;
	using System.IO;
	public abstract class XPDictionary : MarshalByRefObject {
		public abstract ICollection Classes { get; }
		public abstract void AddClassInfo(XPClassInfo info);
		public abstract XPClassInfo QueryClassInfo(Type classType);
		public abstract XPClassInfo QueryClassInfo(string assemblyName, string className);
		/// <summary>
		/// Both tables map the name given in a description element to the constructor used later to
		/// create that kind of info.
		/// </summary>
		private class LoadXMLMetadataContext {
			public Hashtable ClassInfos = new Hashtable();
			public Hashtable MemberInfos = new Hashtable();
			/// <summary>
			/// Every description must name a loadable type with a constructor, public or not, of
			/// exactly the given parameter types. A repeated name makes Hashtable.Add throw
			/// ArgumentException.
			/// </summary>
			public static void LoadInfosDescriptions(Hashtable table, XmlNode parentNode, string infoTag, string attributeName, XmlNamespaceManager nsmgr, Type[] constructorArguments) {
				foreach(XmlNode item in parentNode.SelectNodes(infoTag, nsmgr)) {
					Type type = XPTypeActivator.GetType(item.Attributes["assembly"].Value, item.Attributes["type"].Value);
					if(type == null)
						throw new XMLDictionaryException(Res.GetString("MetaData_XMLLoadErrorCannotFindClassinfoType"));
					ConstructorInfo constructor = type.GetConstructor(BindingFlags.NonPublic | BindingFlags.Public | BindingFlags.Instance, null, constructorArguments, null);
					if(constructor == null) {
						throw new XMLDictionaryException(Res.GetString("MetaData_XMLLoadErrorCannotFindConstructor"));
					}
					table.Add(item.Attributes[attributeName].Value, constructor);
				}
			}
		}
		private void LoadXmlMetadata(XmlDocument doc) {
			XmlNamespaceManager nsmgr = new XmlNamespaceManager(doc.NameTable);
			nsmgr.AddNamespace("foobar", @"http://schemas.example/products/xpo/schemas/1.0/xpometadata.xsd");
			// The absolute XPath requires the root element to be Model in the registered
			// namespace.
			XmlNode node = doc.DocumentElement.SelectSingleNode("/foobar:Model", nsmgr);
			if(node == null) {
				throw new XMLDictionaryException(Res.GetString("MetaData_XMLLoadErrorModelTagAbsent"));
			}
			LoadXMLMetadataContext loadContext = new LoadXMLMetadataContext();
			// Class-info types must take (XPDictionary, XmlNode), and member-info types must take
			// (XPClassInfo, XmlNode).
			LoadXMLMetadataContext.LoadInfosDescriptions(loadContext.ClassInfos, node, "foobar:ClassInfoDescription", "classinfo", nsmgr, new Type[]{typeof(XPDictionary),typeof(XmlNode)});
			LoadXMLMetadataContext.LoadInfosDescriptions(loadContext.MemberInfos, node, "foobar:MemberInfoDescription", "memberinfo", nsmgr, new Type[]{typeof(XPClassInfo),typeof(XmlNode)});
			IEnumerable currentNodeCollection = node.SelectNodes("foobar:Class", nsmgr);
			ArrayList objectsToRetry;
			Exception retryException;
			bool noErrorOnRetryObjects;
			// Nodes whose class-info constructor throws are queued, and only they are tried again
			// in the next pass. A pass with at least one success allows another pass. For example,
			// if A fails while B and C succeed, the next pass retries A alone; if A fails again
			// with no success, A's unwrapped exception is thrown.
			do {
				objectsToRetry = new ArrayList();
				retryException = null;
				noErrorOnRetryObjects = true;
				foreach(XmlNode componentNode in currentNodeCollection) {
					string assemblyName = componentNode.Attributes["assembly"] != null ? componentNode.Attributes["assembly"].Value : string.Empty;
					XPClassInfo ci = QueryClassInfo(assemblyName, componentNode.Attributes["type"].Value);
					if(ci == null) {
						if(componentNode.Attributes["classinfo"] == null) {
							throw new XMLDictionaryException(Res.GetString("MetaData_XMLLoadErrorCannotResolveClassinfoInstanceType"));
						} else {
							try {
								ci = (XPClassInfo)((ConstructorInfo)loadContext.ClassInfos[componentNode.Attributes["classinfo"].Value]).Invoke(new object[] { this, componentNode });
							} catch(System.Reflection.TargetInvocationException e) {
								retryException = (e.InnerException == null ? e : e.InnerException);
								objectsToRetry.Add(componentNode);
								continue;
							}
						}
					}
					// Reached for existing and newly created class infos alike, which marks this
					// pass as having made progress.
					noErrorOnRetryObjects = false;
					LoadAttributes(componentNode, ci, nsmgr);
				}
				if(objectsToRetry.Count == 0) break;
				if(noErrorOnRetryObjects) throw retryException;
				currentNodeCollection = objectsToRetry;
			} while (true);
			// All class infos exist by now, so GetClassInfo is expected to succeed; members are
			// resolved only after every class is in place. Member constructor failures are
			// unwrapped and thrown at once, with no retry.
			foreach(XmlNode componentNode in node.SelectNodes("foobar:Class", nsmgr)) {
				string assemblyName = componentNode.Attributes["assembly"] != null ? componentNode.Attributes["assembly"].Value : "";
				string className = componentNode.Attributes["type"].Value;
				XPClassInfo ci = GetClassInfo(assemblyName, className);
				foreach(XmlNode memberNode in componentNode.SelectNodes("foobar:Member", nsmgr)) {
					string memberName = memberNode.Attributes["name"].Value;
					XPMemberInfo mi = ci.GetOwnMember(memberName);
					if(mi == null) {
						if(memberNode.Attributes["memberinfo"] == null) {
							throw new XMLDictionaryException(Res.GetString("MetaData_XMLLoadErrorCannotLoadMember", assemblyName, className, memberName));
						} else {
							try {
								mi = (XPMemberInfo)((ConstructorInfo)loadContext.MemberInfos[memberNode.Attributes["memberinfo"].Value]).Invoke(new object[] { ci, memberNode });
							} catch(System.Reflection.TargetInvocationException e) {
								throw (e.InnerException == null ? e : e.InnerException);
							}
						}
					}
					LoadAttributes(memberNode, mi, nsmgr);
				}
			}
		}
		/// <summary>
		/// Each child element names an attribute type. "Attribute" is appended when the name lacks
		/// it, and CustomAttribute's namespace is prefixed when the name has no dot: "Size" becomes
		/// "&lt;namespace&gt;.SizeAttribute". The lookup ignores case and searches only
		/// CustomAttribute's assembly. A constructor taking the element is preferred; otherwise a
		/// public parameterless one is used.
		/// </summary>
		private void LoadAttributes(XmlNode parentNode, XPTypeInfo info, XmlNamespaceManager nsmgr) {
			XmlNode attributesNode = parentNode.SelectSingleNode("foobar:Attributes", nsmgr);
			if(attributesNode != null) {
				foreach(XmlNode node in attributesNode.ChildNodes) {
					string typeName = node.Name;
					// The check finds "Attribute" anywhere in the name, not just at its end.
					if(typeName.IndexOf("Attribute") < 0) typeName += "Attribute";
					if(typeName.IndexOf(".") < 0) typeName = typeof(CustomAttribute).Namespace + '.' + typeName;
					Type attributeType = typeof(CustomAttribute).Assembly.GetType(typeName, true, true);
					Attribute attribute = null;
					if(attributeType != null) {
						ConstructorInfo ci = attributeType.GetConstructor(BindingFlags.Public | BindingFlags.Instance | BindingFlags.NonPublic, null, new Type[] { typeof(XmlNode) }, null);
						if(ci != null) {
							attribute = (Attribute)ci.Invoke(new object[] { node });
						} else {
							ci = attributeType.GetConstructor(new Type[0]);
							if(ci != null) {
								attribute = (Attribute)ci.Invoke(new object[0]);
							}
						}
					}
					if(attribute == null) {
						throw new XMLDictionaryException(Res.GetString("MetaData_XMLLoadErrorUnknownAttribute", node.Name));
					}
					info.AddAttribute(attribute);
				}
			}
		}
		public XPClassInfo GetClassInfo(string assemblyName, string className) {
			XPClassInfo ci = QueryClassInfo(assemblyName, className);
			if(ci == null) {
				throw new CannotResolveClassInfoException(assemblyName, className);
			}
			return ci;
		}
		/// <summary>
		/// A null type returns null instead of throwing; only a non-null type that cannot be
		/// resolved throws.
		/// </summary>
		public XPClassInfo GetClassInfo(Type classType) {
			if(classType != null) {
				XPClassInfo ci = QueryClassInfo(classType);
				if(ci == null) {
					throw new CannotResolveClassInfoException(classType.Assembly.GetName().Name, classType.FullName);
				}
				return ci;
			}
			return null;
		}
		/// <summary>
		/// Validates against the embedded XPOMetadata.xsd, with a null XmlResolver so no external
		/// resources are fetched. Both readers are closed even if loading throws.
		/// </summary>
		public void LoadXmlMetadata(XmlReader xmlReader) {
			System.Xml.XmlValidatingReader vr = new XmlValidatingReader(xmlReader);
			XmlTextReader xsdReader = new XmlTextReader(new StreamReader(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("DevExpress.Xpo.XPOMetadata.xsd")));
			try {
				vr.ValidationType = System.Xml.ValidationType.Schema;
				vr.Schemas.Add(null, xsdReader);
				vr.XmlResolver = null;
				System.Xml.XmlDocument doc = new System.Xml.XmlDocument();
				doc.Load(vr);
				LoadXmlMetadata(doc);
			} finally {
				vr.Close();
				xsdReader.Close();
			}
		}
		/// <summary>
		/// Wraps the text in an XmlTextReader, which is closed once loading finishes or fails.
		/// </summary>
		public void LoadXmlMetadata(TextReader txtReader) {
			XmlTextReader vr = new XmlTextReader(txtReader);
			try {
				LoadXmlMetadata(vr);
			} finally {
				vr.Close();
			}
		}
		/// <summary>
		/// Reads the named file through an XmlTextReader, which is closed once loading finishes or
		/// fails.
		/// </summary>
		public void LoadXmlMetadata(string filename) {
			XmlTextReader vr = new XmlTextReader(filename);
			try {
				LoadXmlMetadata(vr);
			} finally {
				vr.Close();
			}
		}
	}
}
