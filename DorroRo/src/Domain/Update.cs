/*
 * Wraps a native update record, converting its raw date, size and version into managed values each
 * time a property is read.
 */
using System;
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Domain
{
	public class Update : DalverexBean
	{
		[DllImport("dorroro.dll")]
		internal static extern long Update_getDate(int instance);

		[DllImport("dorroro.dll")]
		internal static extern long Update_getSize(int instance);

		[DllImport("dorroro.dll")]
		internal static extern int Update_getVersion(int instance);

		[DllImport("dorroro.dll")]
		internal static extern void Update_release(int list);

		internal Update(int pointer) : base(pointer)
		{
		}

		~Update()
		{
			Update_release(_pointer);
		}

		public void Dispose()
		{
			Update_release(_pointer);
			_pointer = 0;
		}

		public DateTime Date
		{
			get
			{ 
				long value = Update_getDate(_pointer);
				if (value != 0)
				{
					// The native date is seconds since the Unix epoch in UTC; for example 86400
					// yields 2 January 1970, 00:00 UTC.
					return new DateTime (1970, 1, 1, 0, 0, 0, DateTimeKind.Utc).AddSeconds (value);
				}
				else
				{
					// A zero date maps to DateTime ticks 0, which is 1 January 0001, not the
					// epoch.
					return new DateTime (0);
				}
			}
		}

		public long Size
		{
			get
			{ 
				return Update_getSize(_pointer);
			}
		}

		public Version Version
		{
			get
			{ 
				int instance = Update_getVersion(_pointer);
				if (instance != 0) return new Version(instance);
				else return null;
			}
		}

	}

}
