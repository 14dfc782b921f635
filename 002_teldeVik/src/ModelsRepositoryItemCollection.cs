using System;
using System.Collections;
using System.Collections.Generic;

namespace TeldeVik
{
	/// <summary>
	/// Strongly typed collection of ModelsRepositoryItem; every item added is given the collection's owner.
	/// </summary>
	public sealed class ModelsRepositoryItemCollection : IEnumerable<ModelsRepositoryItem>
	{
		private List<ModelsRepositoryItem> _items = new List<ModelsRepositoryItem>();
		private ModelsRepository _owner;

		// constructor
		internal ModelsRepositoryItemCollection(ModelsRepository owner)
		{
			if (owner == null) throw new ArgumentNullException("owner");
			_owner = owner;
		}

		public ModelsRepository Owner
		{ get { return _owner; } }

		public int Count
		{ get { return _items.Count; } }

		public ModelsRepositoryItem this[int index]
		{ get { return _items[index]; } }

		public void Add(ModelsRepositoryItem item)
		{
			item.SetOwner(Owner);
			_items.Add(item);
		}

		public void Remove(ModelsRepositoryItem item)
		{
			_items.Remove(item);
		}

		/// <summary>
		/// Enumerates a copy of the items, so a loop may remove items from the collection as it goes.
		/// </summary>
		public IEnumerator<ModelsRepositoryItem> GetEnumerator()
		{
			return new List<ModelsRepositoryItem>(_items).GetEnumerator();
		}

		IEnumerator IEnumerable.GetEnumerator()
		{
			return GetEnumerator();
		}
	}
}
