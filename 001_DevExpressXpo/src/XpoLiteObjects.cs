/*
 * Defines the lightweight persistent base and two service records built on it. XPLiteObject turns
 * off optimistic locking. XPDeletedObject stores the type record of a deleted target. XPObjectType
 * stores a class's assembly and type name and, on first use, resolves them to class metadata and a
 * runtime type, caching both.
 */
using System;
using System.ComponentModel;
using System.Security.Permissions;
using DevExpress.Xpo.DB;
using DevExpress.Xpo.Metadata;

namespace DevExpress.Xpo
{
    [OptimisticLocking(false)]
    [NonPersistent]
    [MemberDesignTimeVisibility(false)]
    public abstract class XPLiteObject : XPBaseObject {
        protected XPLiteObject() : this(Session.DefaultSession) { }
        protected XPLiteObject(Session session) : base(session) { }
    }

	[MemberDesignTimeVisibility(false)]
    public sealed class XPDeletedObject : XPLiteObject, IIsServiceClass
    {

        /// <summary>
        /// Not stored; defaults to true for each new instance.
        /// </summary>
        [NonPersistent]
        internal bool CanBePurged = true;

        /// <summary>
        /// Not stored; null until it is set internally.
        /// </summary>
        [NonPersistent]
        internal object TargetId = null;
        
        [Persistent("OID")]
        [Key(AutoGenerate = true)]
        public int Oid = -1;
        
        internal XPDeletedObject(Session session) : base(session) { }

        [Persistent("TargetType")]
        XPObjectType targetType;

        internal XPDeletedObject(Session session, XPObjectType targetType)
            : this(session)
        {
            this.targetType = targetType;
        }

        [Persistent]
        [Browsable(false)]
        public XPObjectType TargetType
        {
            get { return targetType; }
        }
    }
	[MemberDesignTimeVisibility(false)]
    public sealed class XPObjectType : XPLiteObject, IIsServiceClass
    {
        public XPObjectType(Session session) : this(session, string.Empty, string.Empty) { }
        [Persistent("OID")]
        [Key(AutoGenerate = true)]
        public int Oid = -1;
        public XPObjectType(Session session, string assemblyName, string typeName)
            : base(session)
        {
            this.assemblyName = assemblyName;
            this.typeName = typeName;
        }

        #region ObjectTypePropertyName
        public const string ObjectTypePropertyName = "ObjectType";
        #endregion

        #region TypeName & AssemblyName properties
        /// <summary>
        /// Stored columns are limited to 254 characters.
        /// </summary>
        [Size(254)]
        [Persistent("TypeName")]
        string typeName;

        [Size(254)]
        [Persistent]
        public string TypeName { get { return typeName; } }

        [Size(254)]
        [Persistent("AssemblyName")]
        string assemblyName;

        [Persistent]
        [Size(254)]
        public string AssemblyName { get { return assemblyName; } }
        #endregion

        /// <summary>
        /// False when the dictionary cannot resolve the stored assembly and type names.
        /// </summary>
        [Browsable(false)]
        public bool IsValidType { get { return TypeClassInfo != null; } }

        Type systemType;
        [Browsable(false)]
        public Type SystemType
        {
            get
            {
                // SystemType reads TypeClassInfo.ClassType directly, so callers check IsValidType
                // first.
                if (systemType == null)
                {
                    systemType = TypeClassInfo.ClassType;
                }
                return systemType;
            }
        }

        XPClassInfo classInfo;
        [Browsable(false)]
        public XPClassInfo TypeClassInfo
        {
            get
            {
                // A null lookup result is not cached, so each read retries the query until it
                // succeeds.
                if (classInfo == null)
                {
                    classInfo = Session.Dictionary.QueryClassInfo(AssemblyName, TypeName);
                }
                return classInfo;
            }
        }
    }
}
