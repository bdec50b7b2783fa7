/*
 * Wraps a native route record behind an integer handle and reads its id, name and parent id from
 * dorroro.dll on every access. RouteList does the same for a native list of routes. Each wrapper
 * frees its native object on Dispose or when it is finalized.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class Route : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int Route_getId(int instance);
        [DllImport("dorroro.dll")]
        internal static extern IntPtr Route_getName(int instance);
        [DllImport("dorroro.dll")]
        internal static extern int Route_getParentId(int instance);
        [DllImport("dorroro.dll")]
        internal static extern void Route_release(int list);


        internal Route(int pointer)
            : base(pointer)
        {
        }

        /// <summary>
        /// When the object is finalized, it releases the native route using the handle held at that
        /// point.
        /// </summary>
        ~Route()
        {
            Route_release(_pointer);
        }

        /// <summary>
        /// Frees the native route now and sets the handle to 0.
        /// </summary>
        public void Dispose()
        {
            Route_release(_pointer);
            _pointer = 0;
        }

		public int Id
		{
			get
			{
									return Route_getId(_pointer);
			}
		}

		public string Name
		{
			get
			{
									// The native ANSI string is copied into a managed string, and
									// a zero pointer gives null.
									return Marshal.PtrToStringAnsi(Route_getName(_pointer));
			}
		}

		public int ParentId
		{
			get
			{
									// The value is read from the native side on each call and is
									// not stored.
									return Route_getParentId(_pointer);
			}
		}

    }

    public class RouteList : AbstractDalverexList<Route>
    {
        [DllImport("dorroro.dll")]
        internal static extern int RouteList_getItem(int list, int index);
        [DllImport("dorroro.dll")]
        internal static extern int RouteList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal static extern void RouteList_release(int list);

        /// <summary>
        /// Supplies the base list with the native item, count and release functions for route
        /// lists.
        /// </summary>
        internal RouteList(int pointer)
            : base(pointer,
                   new GetItemDelegate(RouteList_getItem),
                   new GetCountDelegate(RouteList_getCount),
                   new ReleaseDelegate(RouteList_release))
        {
        }

        /// <summary>
        /// Wraps one native item handle as a Route.
        /// </summary>
        internal override Route GetInstance(int value)
        {
            return new Route(value);
        }

        public void Dispose()
        {
            RouteList_release(_pointer);
            _pointer = 0;
        }
    }
}
