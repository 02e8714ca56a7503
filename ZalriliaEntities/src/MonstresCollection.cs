/*
 * Wraps a List<MonstreBase> behind ICollection<MonstreBase> and forwards each member to it, which
 * keeps insertion order and accepts duplicates and null. Unlike HabileteCollection, it exposes the
 * list through the public Monstres property.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;

namespace Zalrilia.Entities
{
    public class MonstresCollection : ICollection<MonstreBase>
    {
        private List<MonstreBase> monstres = new List<MonstreBase>();

        public int Count
        {
            get { return monstres.Count; }
        }

        public bool IsReadOnly
        {
            // List<T> reports false here, so the collection is writable.
            get { return ((ICollection<MonstreBase>)monstres).IsReadOnly; }
        }

        /// <summary>
        /// Returns the live list rather than a copy. A setter swaps the backing store for every
        /// later call, and null makes those calls throw.
        /// </summary>
        public List<MonstreBase> Monstres
        {
            get { return monstres; }
            set { monstres = value; }
        }


        public void Add(MonstreBase item)
        {
            monstres.Add(item);
        }

        public void Clear()
        {
            monstres.Clear();
        }

        public bool Contains(MonstreBase item)
        {
            // Uses the list's default equality, which is reference equality unless MonstreBase
            // overrides Equals.
            return monstres.Contains(item);
        }

        public void CopyTo(MonstreBase[] array, int arrayIndex)
        {
            monstres.CopyTo(array, arrayIndex);
        }

        public IEnumerator<MonstreBase> GetEnumerator()
        {
            return monstres.GetEnumerator();
        }

        public bool Remove(MonstreBase item)
        {
            // Removes only the first match.
            return monstres.Remove(item);
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return monstres.GetEnumerator();
        }
    }
}
