/*
 * Finds the objects that still reference one given object. For each cached type record, and for
 * each object property whose referenced class the object's class is assignable to, it queries for
 * instances whose property equals the object. Every read of ReferringObjects runs all the queries
 * again.
 */
using DevExpress.Xpo;
using DevExpress.Xpo.DB;
using DevExpress.Xpo.Metadata;
namespace DevExpress.Xpo.Persisters.Helpers {
	public sealed class PurgeValidator {
		IXPSimpleObject theObject;
		void GetRefferingObjects(XPSimpleObjectCollection list) {
			foreach(XPObjectType tp in theObject.Session.TypesManager.AllTypes.Values) {
				foreach(XPMemberInfo mi in tp.TypeClassInfo.ObjectProperties) {
					if(theObject.ClassInfo.IsAssignableTo(mi.ReferenceType)) {
						list.AddRange(theObject.Session.GetObjects(tp.TypeClassInfo,new BinaryOperator(mi.Name,theObject),null,null,false));
					}
				}
			}
		}
		public PurgeValidator(IXPSimpleObject theObject) {
			this.theObject = theObject;
		}
		public XPSimpleObjectCollection ReferringObjects {
			get {
				XPSimpleObjectCollection res = new XPSimpleObjectCollection();
				GetRefferingObjects(res);
				return res;
			}
		}
	}
}
