/*
 * Wraps a native list handle as a read-only, enumerable sequence of managed objects. A derived
 * class passes its native item, count and release entry points into the constructor as delegates,
 * and supplies GetInstance to turn each raw item value into a typed wrapper. Item and Count
 * forward to those delegates with the stored handle. The nested enumerator walks indices from zero
 * through Item and asks Count again on every step.
 */
using System.Collections;
using System.Collections.Generic;

namespace DorroRo.Domain
{
    public abstract class AbstractDalverexList<T> : IEnumerable<T>
    {
        #region Types
        /// <summary>
        /// Reads positions from the parent list on demand rather than copying them, so Current
        /// holds default(T) until the first successful MoveNext and keeps the last item after
        /// iteration ends.
        /// </summary>
        public class DalverexEnumerator : IEnumerator<T>
        {
            private AbstractDalverexList<T> parent;
            private int index;
            private T current;

            public DalverexEnumerator(AbstractDalverexList<T> parent)
            {
                this.parent = parent;
                index = 0;
            }
            #region interface IEnumerator
            public T Current
            {
                get { return current; }                    
            }
            /// <summary>
            /// For a list of 3, calls return true at indices 0, 1 and 2, then false once index
            /// equals Count, which is re-read natively on each call.
            /// </summary>
            public bool MoveNext()
            {
                if (index == parent.Count)
                {
                    return false;
                }
                T item = parent.Item(index);
                index++;
                current = item;
                return true;
            }
            /// <summary>
            /// Only the position is reset, so current keeps the previous item until the next
            /// MoveNext.
            /// </summary>
            public void Reset()
            {
                index = 0;
            }
            object IEnumerator.Current
            {
                get { return current; }
            }
            #endregion
            #region interface IDisposable
            public void Dispose()
            {
                //NOP
            }
            #endregion
        }
        #endregion
        

        #region Constructors
        /// <summary>
        /// Stores the handle and the three native entry points so that one base class serves every
        /// native list kind.
        /// </summary>
        internal AbstractDalverexList(int pointer, GetItemDelegate getItem, GetCountDelegate getCount, ReleaseDelegate release)
        {
            _pointer = pointer;
            _getItem = getItem;
            _getCount = getCount;
            _release = release;
        }
        #endregion

        #region Methods

        internal delegate int GetItemDelegate(int list, int index);

        internal delegate int GetCountDelegate(int list);

        internal delegate void ReleaseDelegate(int list);

        #endregion

        #region Members

		internal int _pointer;
        internal GetItemDelegate _getItem;
        internal GetCountDelegate _getCount;
        internal ReleaseDelegate _release;

        #endregion

        #region Methods
        internal abstract T GetInstance(int value);

        /// <summary>
        /// Each call makes a fresh native lookup and builds a fresh wrapper, so two reads of the
        /// same index give distinct objects.
        /// </summary>
        public T Item(int index)
        {
            return GetInstance(_getItem(_pointer, index));
        }
        public int Count
        {
            get
            {
                return _getCount(_pointer);
            }
        }
        public IEnumerator<T> GetEnumerator()
        {
            return new DalverexEnumerator(this);
        }
        IEnumerator IEnumerable.GetEnumerator()
        {
            return new DalverexEnumerator(this);
        }
        #endregion
    }
}
