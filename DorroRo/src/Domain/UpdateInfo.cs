/*
 * Wraps a native record of download progress, reading the downloaded amount, the total size and
 * the update state from the native library on every access.
 */
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Domain
{
	public class UpdateInfo : DalverexBean
	{
		[DllImport("dorroro.dll")]
		internal static extern long UpdateInfo_getDownloaded(int instance);

		[DllImport("dorroro.dll")]
		internal static extern Domain.UpdateState UpdateInfo_getState(int instance);

		[DllImport("dorroro.dll")]
		internal static extern long UpdateInfo_getTotalSize(int instance);

		[DllImport("dorroro.dll")]
		internal static extern void UpdateInfo_release(int list);

		internal UpdateInfo(int pointer) : base(pointer)
		{
		}

		~UpdateInfo()
		{
			UpdateInfo_release(_pointer);
		}

		public void Dispose()
		{
			UpdateInfo_release(_pointer);
			_pointer = 0;
		}

		public long Downloaded
		{
			get
			{ 
				return UpdateInfo_getDownloaded(_pointer);
			}
		}

		public UpdateState State
		{
			get
			{ 
				// The native function returns the UpdateState enum directly, so the enum's numeric
				// values have to line up with the native ones.
				return UpdateInfo_getState(_pointer);
			}
		}

		public long TotalSize
		{
			get
			{ 
				return UpdateInfo_getTotalSize(_pointer);
			}
		}

	}

}
