/*
 * Wraps a List<Habilete> behind ICollection<Habilete> and forwards every member straight to it. As
 * a result, duplicates and null are accepted, order is insertion order, and changing the list
 * during enumeration throws as it does for List. The list property is internal, so code in the
 * same assembly can reach it or swap it.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;

namespace Zalrilia.Entities
{
    public class HabileteCollection : ICollection<Habilete>
    {
        /// <summary>
        /// Starts as an empty list; if it is replaced with null, every member below throws
        /// NullReferenceException.
        /// </summary>
        internal List<Habilete> Habiletes { get; set; } = new List<Habilete>();

        public int Count
        {
            get { return Habiletes.Count; }
        }

        public bool IsReadOnly
        {
            // List<T> reports false here, so the collection is always writable.
            get { return ((ICollection<Habilete>)Habiletes).IsReadOnly; }
        }

        public void Add(Habilete item)
        {
            Habiletes.Add(item);
        }

        public void Clear()
        {
            Habiletes.Clear();
        }

        public bool Contains(Habilete item)
        {
            return Habiletes.Contains(item);
        }

        public void CopyTo(Habilete[] array, int arrayIndex)
        {
            Habiletes.CopyTo(array, arrayIndex);
        }

        public IEnumerator<Habilete> GetEnumerator()
        {
            return Habiletes.GetEnumerator();
        }

        public bool Remove(Habilete item)
        {
            // Removes only the first matching occurrence and returns false when no item matches.
            return Habiletes.Remove(item);
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return Habiletes.GetEnumerator();
        }
    }
}
