/*
 * Stands in for a control's connection-point container so the generated event providers can be
 * tested without COM. It records the interface id asked for, returns itself for any id, and keeps
 * advised sinks by cookie for tests to fire and inspect.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices.ComTypes;

namespace WpRdTests
{
    /// <summary>A connection-point container with one connection point, as a control gives the runtime.</summary>
    internal sealed class FakeConnectionPoint : IConnectionPointContainer, IConnectionPoint
    {
        /// <summary>
        /// Maps each cookie to its sink. Tests call the sinks to fire events and assert the map is
        /// empty once the providers have unadvised.
        /// </summary>
        public readonly Dictionary<int, object> Sinks = new Dictionary<int, object>();
        public Guid FoundIid;
        private int lastCookie;

        public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP)
        {
            FoundIid = riid;
            ppCP = this;
        }

        public void Advise(object pUnkSink, out int pdwCookie)
        {
            // Cookies start at 1 and are never reused.
            pdwCookie = ++lastCookie;
            Sinks.Add(pdwCookie, pUnkSink);
        }

        public void Unadvise(int dwCookie) => Sinks.Remove(dwCookie);

        public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum) => throw new NotSupportedException();
        public void GetConnectionInterface(out Guid pIID) => throw new NotSupportedException();
        public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC) => throw new NotSupportedException();
        public void EnumConnections(out IEnumConnections ppEnum) => throw new NotSupportedException();

        /// <summary>Creates a library's internal event provider on this container, as the runtime does.</summary>
        public T CreateProvider<T>(Type library, string provider) =>
            (T)Activator.CreateInstance(library.Assembly.GetType(provider, true), this);
    }
}
