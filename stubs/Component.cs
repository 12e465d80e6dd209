// Stand-in for a COM component that raises events through connection points, and for the part
// that the CLR plays on Windows when a caller subscribes to such a component's events. There is no
// COM here, so the tests and the example use this in place of the real capture, scanning and
// search components.
using System;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.ExceptionServices;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace ComStandIn
{
    /// <summary>
    /// A component with one connection point for each event interface that it is made with.
    /// </summary>
    public sealed class Component : IConnectionPointContainer
    {
        private const int CONNECT_E_NOCONNECTION = unchecked((int)0x80040200);
        private readonly Dictionary<Guid, ConnectionPoint> points = new Dictionary<Guid, ConnectionPoint>();

        /// <summary>How many times a connection point was looked up.</summary>
        public int Lookups { get; private set; }

        public Component(params Type[] eventInterfaces)
        {
            foreach (Type eventInterface in eventInterfaces) {
                points.Add(eventInterface.GUID, new ConnectionPoint());
            }
        }

        /// <summary>
        /// Hands the connection point out as a COM object, as a real component's is, so that the
        /// caller's Marshal.ReleaseComObject works on it.
        /// </summary>
        public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP)
        {
            ConnectionPoint point;
            if (!points.TryGetValue(riid, out point)) {
                throw new COMException("The component has no connection point for " + riid, CONNECT_E_NOCONNECTION);
            }
            Lookups++;
            IntPtr unknown = Marshal.GetComInterfaceForObject(point, typeof(IConnectionPoint));
            try {
                ppCP = (IConnectionPoint)Marshal.GetTypedObjectForIUnknown(unknown, typeof(ComObject));
            }
            finally {
                Marshal.Release(unknown);
            }
        }

        public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum)
        {
            throw new NotImplementedException();
        }

        /// <summary>How many sinks are advised on the event interface now.</summary>
        public int Sinks(Type eventInterface)
        {
            return points[eventInterface.GUID].sinks.Count;
        }

        /// <summary>
        /// Raises an event: calls the event interface's method on every advised sink.
        /// </summary>
        public void Fire(Type eventInterface, string eventName, params object[] args)
        {
            ConnectionPoint point = points[eventInterface.GUID];
            foreach (object sink in new List<object>(point.sinks.Values)) {
                eventInterface.GetMethod(eventName).Invoke(sink, args);
            }
        }

        /// <summary>
        /// Does what the CLR does for a COM object cast to an event interface: creates the provider
        /// that the interface's [ComEventInterface] names, on the component. What the provider's
        /// constructor throws comes out unwrapped.
        /// </summary>
        public static T Events<T>(object component) where T : class
        {
            ComEventInterfaceAttribute attribute = (ComEventInterfaceAttribute)Attribute.GetCustomAttribute(typeof(T), typeof(ComEventInterfaceAttribute));
            try {
                return (T)Activator.CreateInstance(attribute.EventProvider, component);
            }
            catch (TargetInvocationException e) {
                ExceptionDispatchInfo.Capture(e.InnerException).Throw();
                throw;
            }
        }

        [ComImport]
        [Guid("6F3C2B7E-41D0-4C55-9A0B-3D2E8F1A7C64")]
        private class ComObject
        {
        }

        [ClassInterface(ClassInterfaceType.None)]
        private sealed class ConnectionPoint : IConnectionPoint
        {
            internal readonly Dictionary<int, object> sinks = new Dictionary<int, object>();
            private int lastCookie;

            public void Advise(object pUnkSink, out int pdwCookie)
            {
                pdwCookie = ++lastCookie;
                sinks.Add(pdwCookie, pUnkSink);
            }

            public void Unadvise(int dwCookie)
            {
                if (!sinks.Remove(dwCookie)) {
                    throw new COMException("No sink is advised under cookie " + dwCookie, CONNECT_E_NOCONNECTION);
                }
            }

            public void GetConnectionInterface(out Guid pIID)
            {
                throw new NotImplementedException();
            }

            public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC)
            {
                throw new NotImplementedException();
            }

            public void EnumConnections(out IEnumConnections ppEnum)
            {
                throw new NotImplementedException();
            }
        }
    }
}
