/*
 * Hands out the items of a sequence one at a time and starts again from the first item once the
 * end is reached, so GetNext keeps going as long as the source has items. One live enumerator is
 * kept between calls and replaced whenever the source runs out.
 */
using System.Collections.Generic;
using System.Linq;

namespace System
{
    public class DataCircle<T> : IDisposable
    {
        private IEnumerable<T> _Enumerable;
        private IEnumerator<T> _Enumerator;

        public DataCircle(IEnumerable<T> Enumerable)
        {
            _Enumerable = Enumerable;
            _Enumerator = _Enumerable.GetEnumerator();
        }

        /// <summary>
        /// Puts First ahead of Furthers, so new DataCircle&lt;int&gt;(1, 2, 3) yields 1, 2, 3, 1, 2
        /// and so on.
        /// </summary>
        public DataCircle(T First, params T[] Furthers)
            : this(System.Linq.Enumerable.Concat(new T[] { First }, Furthers))
        {
        }

        public T GetNext()
        {
            if (_Enumerator.MoveNext())
            {
                return _Enumerator.Current;
            }
            else
            {
                // GetEnumerator is called again for each round, so the source is walked anew every
                // cycle; an empty source throws here.
                _Enumerator.Dispose();
                _Enumerator = _Enumerable.GetEnumerator();
                if (_Enumerator.MoveNext())
                    return _Enumerator.Current;
                else
                    throw new Exception("Die dem DataCircle zugrunde liegende Auflistung ist leer!");
            }
        }

        #region IDisposable Support

        protected virtual void Dispose(bool disposing)
        {
            // After disposal _Enumerator is null, so a later GetNext fails with a null reference.
            if (!disposing || _Enumerator == null)
            {
                return;
            }

            _Enumerator.Dispose();
            _Enumerator = null;
        }

        public void Dispose()
        {
            // Ändern Sie diesen Code nicht. Fügen Sie Bereinigungscode in Dispose(bool disposing) weiter oben ein.
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        #endregion
    }
}
