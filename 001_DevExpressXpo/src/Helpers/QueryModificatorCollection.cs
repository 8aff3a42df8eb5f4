/*
 * A typed list of IQueryModificator items built on CollectionBase. It has adders for single items,
 * arrays and whole collections, and it appends items in order. The read-only indexer casts each
 * stored item back.
 */
using System;
using System.Collections;
using System.ComponentModel;

namespace DevExpress.Xpo.Helpers
{
	[ListBindable(BindableSupport.No)]
	[Serializable]
	public class QueryModificatorCollection : CollectionBase 
	{
		public QueryModificatorCollection(params IQueryModificator[] modificators){
			InnerList.AddRange(modificators);
		}
		public void Add(IQueryModificator modificator){
			InnerList.Add(modificator);
		}
		public void AddRange(IQueryModificator[] modificators){
			foreach(IQueryModificator modificator in modificators){
				Add(modificator);
			}
		}
		public void Add(QueryModificatorCollection modificators){
			foreach(IQueryModificator modificator in modificators){
				Add(modificator);
			}
		}
		public IQueryModificator this[int index] { 
			get {return (IQueryModificator)base.List[index];}
		}
	}
}
