/*
 * Wraps a native version record and reads its major, minor, build and revision numbers and its
 * snapshot flag from the native library on every access.
 */
using System;
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Domain
{
	/// <summary>
	/// Inside DorroRo.Domain this type takes precedence over System.Version, so an unqualified
	/// Version in this namespace means this wrapper.
	/// </summary>
	public class Version : DalverexBean
	{
		[DllImport("dorroro.dll")]
		internal static extern int Version_getBuild(int instance);

		[DllImport("dorroro.dll")]
		internal static extern int Version_getMajor(int instance);

		[DllImport("dorroro.dll")]
		internal static extern int Version_getMinor(int instance);

		[DllImport("dorroro.dll")]
		internal static extern int Version_getRevision(int instance);

		[DllImport("dorroro.dll")]
		internal static extern char Version_isSnapshot(int instance);

		[DllImport("dorroro.dll")]
		internal static extern void Version_release(int list);

		internal Version(int pointer) : base(pointer)
		{
		}

		~Version()
		{
			Version_release(_pointer);
		}

		public void Dispose()
		{
			Version_release(_pointer);
			_pointer = 0;
		}

		public int Build
		{
			get
			{ 
				return Version_getBuild(_pointer);
			}
		}

		public int Major
		{
			get
			{ 
				return Version_getMajor(_pointer);
			}
		}

		public int Minor
		{
			get
			{ 
				return Version_getMinor(_pointer);
			}
		}

		public int Revision
		{
			get
			{ 
				return Version_getRevision(_pointer);
			}
		}

		public bool Snapshot
		{
			get
			{ 
				// The flag comes back as a char, which is unsigned, so any nonzero value counts as
				// true.
				return Version_isSnapshot(_pointer) > 0;
			}
		}

	}

}
