/*
 * Generic dictionary paired with a private lock object, both created once in the constructor and
 * held in readonly fields, so each instance keeps the same lock and dictionary for its whole
 * lifetime.
 */
namespace GarbeRix
{
    using System;
    using System.Collections.Generic;
    using System.Runtime.InteropServices;

    [ComVisible(true), Serializable]
    public class SafeDictionary<TKey, TValue>
    {
        private readonly object _Padlock;
        private readonly Dictionary<TKey, TValue> _Dictionary;

        public SafeDictionary()
        {
            this._Padlock = new object();
            this._Dictionary = new Dictionary<TKey, TValue>();
        }

        /// <summary>
        /// Stores value under key, replacing any value kept there before.
        /// </summary>
        public TValue this[TKey key]
        {
            set
            {
                lock (this._Padlock)
                {
                    this._Dictionary[key] = value;
                }
            }
        }

        /// <summary>
        /// Gives the value kept under key; false, with the type's default, when there is none.
        /// </summary>
        public bool TryGetValue(TKey key, out TValue value)
        {
            lock (this._Padlock)
            {
                return this._Dictionary.TryGetValue(key, out value);
            }
        }
    }
}
