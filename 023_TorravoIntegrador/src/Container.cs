/*
 * Wraps a late-bound record cursor, passing navigation, insertion and end-of-data checks through
 * to it and handing out typed Field wrappers for named fields. Wrappers are cached so repeated
 * lookups reuse one, and Clear and Dispose release every cached wrapper before acting on the
 * cursor.
 */
using System;
using System.Collections.Generic;

namespace Torravo.Integrador
{
    public sealed class Container : IDisposable
    {
        /// <summary>
        /// Keyed by the object the cursor returns for a name, not by the name, so reuse depends on
        /// the cursor returning an equal object each time.
        /// </summary>
        private readonly Dictionary<Object, Field> _fields = new Dictionary<Object, Field>();
        private dynamic _obj;

        internal Container(Object obj)
        {
            _obj = obj;
        }

        public Field this[String name] => Fields(name);

        internal Object ComObject => _obj;

        public Boolean EOF => _obj.EOF;

        public void Clear()
        {
            // Wrappers are dropped before deletion so no later lookup returns one for a deleted
            // field.
            DisposeFields();
            _obj.DeleteFields();
        }

        public void Dispose()
        {
            DisposeFields();

            // Nulling _obj makes a second Dispose skip the release.
            if (_obj != null)
            {
                Servidor.Liberar(_obj);

                _obj = null;
            }
        }

        private void DisposeFields()
        {
            foreach (var field in _fields.Values)
            {
                field.Dispose();
            }

            _fields.Clear();
        }

        public Field Fields(String name)
        {
            var comField = _obj.get_Fields(name);

            Field field;

            if (!_fields.TryGetValue(comField, out field))
            {
                field = new Field(comField);

                _fields.Add(comField, field);
            }

            return field;
        }

        public void Insert() => _obj.Insert();
        public void MoveFirst() => _obj.MoveFirst();
        public void MoveLast() => _obj.MoveLast();
        public void MoveNext() => _obj.MoveNext();

        public class Field : IDisposable
        {
            private dynamic _obj;

            internal Field(Object obj)
            {
                _obj = obj;
            }

            /// <summary>
            /// Each read builds a new untracked Container that the caller must dispose.
            /// </summary>
            public Container AsContainer { get => new Container(_obj.AsObject); set => _obj.AsObject = value.ComObject; }
            public Decimal AsCurrency { get => _obj.AsCurrency; set => _obj.AsCurrency = value; }
            public DateTime AsDate { get => _obj.AsDate; set => _obj.AsDate = value; }
            public Int32 AsInteger { get => _obj.AsInteger; set => _obj.AsInteger = value; }
            public String AsString { get => _obj.AsString; set => _obj.AsString = value; }

            public void Dispose()
            {
                if (_obj != null)
                {
                    Servidor.Liberar(_obj);

                    _obj = null;
                }
            }
        }
    }
}
