using System.Collections;
using System.Collections.Generic;

namespace DorroRo
{
	/// <summary>
	/// Liste dalverex abstraite.
	/// </summary>
	/// <typeparam name="T">Classe implémentée.</typeparam>
	public abstract class AbstractDalverexList<T> : IDalverexList<T>
	{

		/// <summary>
		/// Native handle of the list; every getter passes it to the native library, and the derived
		/// Dispose methods set it to zero once it has been released.
		/// </summary>
		public int _pointer;
        private readonly GetItemDelegate GetItemFunction;
        private readonly GetCountDelegate GetCountFunction;
        private readonly ReleaseDelegate ReleaseFunction;

        /// <summary>
        /// Méthode qui convertit une valeur dans le type attendu.
        /// </summary>
        /// <param name="value">valeur à convertir.</param>
        /// <returns>valeur convertie.</returns>
        internal abstract T GetInstance(int value);


        /// <summary>
        /// The three delegates bind this list to its native getItem, getCount and release entry
        /// points; the pointer is used as given, with no check for zero.
        /// </summary>
        internal AbstractDalverexList(int pointer, GetItemDelegate getItemFunction, GetCountDelegate getCountFunction, ReleaseDelegate releaseFunction)
        {
            _pointer = pointer;
            GetItemFunction = getItemFunction;
            GetCountFunction = getCountFunction;
            ReleaseFunction = releaseFunction;
        }

        /// <summary>
        /// Recuperation d'un element dans la liste
        /// </summary>
        /// <value>element de la liste</value>
        public T this[int index]
        {
            get
            {
                // The native call returns an item handle, or for StringList a pointer to its text, and
                // GetInstance turns it into T. The index is passed on unchecked.
                return GetInstance(GetItemFunction(_pointer, index));
	        }
        }

        /// <summary>
        /// The finalizer releases the native list even if a derived Dispose has already released it
        /// and set the pointer to zero, so the release function receives zero in that case.
        /// </summary>
        ~AbstractDalverexList()
        {
            ReleaseFunction(_pointer);
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            // The non-generic enumerator defers to the generic one, so both read Count and the
            // items the same way.
            foreach (T item in (IEnumerable<T>)this)
                yield return item;
        }

        internal delegate int GetItemDelegate(int pointer, int index);
        internal delegate int GetCountDelegate(int pointer);
        internal delegate void ReleaseDelegate(int pointer);

        /// <summary>
        /// Liste iterateur
        /// </summary>
        IEnumerator<T> IEnumerable<T>.GetEnumerator()
        {
            // Count is asked of the native side on every pass, so each step of the loop costs a
            // native call.
            for (int i = 0; i < Count; i++)
                yield return this[i];
        }

        /// <summary>
        /// Nombre d'éléments dans la liste
        /// </summary>
        public int Count
        {
            get
            {
                return GetCountFunction(_pointer);
            }
        }
		
	}
}
