/*
 * Wraps a native coded-recommendation handle. It exposes one linked Reco and a list of sources,
 * and builds a new wrapper around the returned handle on every property read.
 */
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Domain {
	public class CodedReco : DalverexBean {

		[DllImport("dorroro.dll")]
		internal static extern int CodedReco_getRecommendation(int instance);

		[DllImport("dorroro.dll")]
		internal static extern int CodedReco_getSources(int instance);

		[DllImport("dorroro.dll")]
		internal static extern void CodedReco_release(int list);

		internal CodedReco(int pointer) : base(pointer)
		{
		}

		~CodedReco()
		{
			CodedReco_release(_pointer);
		}

		public void Dispose()
		{
			CodedReco_release(_pointer);
			_pointer = 0;
		}

		public Reco Recommendation {
			get { 
				int p = CodedReco_getRecommendation(_pointer);
				// A zero handle means there is no linked recommendation, so the property returns
				// null instead of a wrapper around 0.
				if (p != 0)
				{
					return new Reco(p);
				}
				return null;
			}
		}

		public RelatedRecoSourceList Sources {
			get { 
				// Unlike Recommendation, this has no zero check, so a list object is always
				// returned, even for handle 0.
				return new RelatedRecoSourceList(CodedReco_getSources(_pointer));
			}
		}

	}
}
