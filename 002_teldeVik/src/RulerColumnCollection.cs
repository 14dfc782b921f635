/*
 * Holds ruler columns for one ucPositionRuler, setting that owner on each column added or
 * inserted; removals pass straight to List, and RemoveAll throws.
 */
using System;
using System.Collections.Generic;
using System.Collections;


namespace TeldeVik
{
	#region typed classes

	/// <summary>
	/// Strongly typed collection of RulerColumn.
	/// </summary>
	public sealed class RulerColumnCollection : List<RulerColumn>
	{
		// constructor
		internal RulerColumnCollection(ucPositionRuler owner)
		{
			if (owner == null) throw new ArgumentNullException("null");
			_owner = owner;
			
		}
		
		private ucPositionRuler _owner;
		
		public ucPositionRuler Owner
		{ get { return _owner; } }

		/// <summary>
		/// Hides List.Add rather than overriding it, so SetOwner runs only through a
		/// RulerColumnCollection reference; AddRange and Insert behave the same way.
		/// </summary>
		public void Add(RulerColumn item)
		{
			item.SetOwner(Owner);
			base.Add(item);
		}

		public void AddRange(IEnumerable<RulerColumn> items)
		{
			// Copying first enumerates the input once, so the items given an owner are exactly the
			// ones appended.
			List<RulerColumn> list = new List<RulerColumn>(items);
			foreach (RulerColumn item in list)
			{
				item.SetOwner(Owner);
			}

			base.AddRange(list);
		}


		public void Insert(int index, RulerColumn item)
		{
			item.SetOwner(Owner);
			base.Insert(index, item);
		}

		public void Remove(RulerColumn context)
		{
			base.Remove(context);
		}

		public int RemoveAll(Predicate<RulerColumn> predicate)
		{
			throw new ApplicationException("RulerColumnCollection.RemoveAll function is not supported");
		}

		public void RemoveAt(int index)
		{
			base.RemoveAt(index);
		}
		public void RemoveRange(int index, int count)
		{
			base.RemoveRange(index, count);
		}
		/// <summary>
		/// Affects later additions only; columns already held keep their owner.
		/// </summary>
		internal void SetOwner(ucPositionRuler owner)
		{
			_owner = owner;
		}
			
	}
	
	#endregion
	

}
