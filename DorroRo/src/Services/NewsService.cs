/*
 * Forwards news queries to dorroro.dll using a native API handle set by GetInstance. SearchNews
 * turns its collection filters into arrays with explicit counts and turns the start date into Unix
 * seconds before making the native call. Every query wraps a non-zero result handle in a News or
 * NewsList and returns null for zero.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using DorroRo.Domain;

namespace DorroRo.Services
{
    public class NewsService: AbstractDalverexService<NewsService> {
        /// <summary>
        /// This is the native API handle used by every call; it stays 0 until GetInstance runs.
        /// </summary>
        private int vapi;

        /// <summary>
        /// Each array is followed by its element count, and startDate is passed by reference as
        /// Unix seconds.
        /// </summary>
        [DllImport ("dorroro.dll")] static extern int NewsService_searchNews(int vapi, int[] typeIds, int ntypeIds, int[] subTypeIds, int nsubTypeIds, Profile[] profiles, int nprofiles, int limit, ref long startDate);
        [DllImport ("dorroro.dll")] static extern int NewsService_searchNewsById(int vapi, int newsId);
        [DllImport ("dorroro.dll")] static extern int NewsService_searchNewsByMoleculeId(int vapi, int moleculeId);
        [DllImport ("dorroro.dll")] static extern int NewsService_searchNewsByProductId(int vapi, int productId);

        /// <summary>
        /// This binds the service to the given handle and returns this same instance.
        /// </summary>
        internal override NewsService GetInstance (int vapi) {
            this.vapi = vapi;
            return this;
        }

        /// <summary>
        /// Each filter sequence is copied to an array once, and a null sequence throws from the
        /// List constructor. Empty filters are sent as zero-length arrays with count 0.
        /// </summary>
        public NewsList SearchNews(IEnumerable<int> typeIds, IEnumerable<int> subTypeIds, IEnumerable<Profile> profiles, int limit, DateTime startDate) {
            int[] ltypeIds = new List<int>(typeIds).ToArray ();
            int[] lsubTypeIds = new List<int>(subTypeIds).ToArray ();
            Profile[] lprofiles = new List<Profile>(profiles).ToArray ();
            // DateTime subtraction ignores Kind, so startDate's ticks are counted as they stand.
            // For example, 1970-01-02 00:00:00.9 gives 86400.9 seconds, and the cast truncates
            // that to 86400. Dates before 1970 give negative values.
            long lstartDate = (long)(startDate - new DateTime (1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalSeconds;
            // lstartDate is passed by reference, but its value is not read again after the call.
            int p = NewsService_searchNews(vapi, ltypeIds, ltypeIds.Length, lsubTypeIds, lsubTypeIds.Length, lprofiles, lprofiles.Length, limit, ref lstartDate);
            if (p != 0) {
                return new NewsList(p);
            }
            return null;
        }

        /// <summary>
        /// This looks up one news record; handle 0 gives null.
        /// </summary>
        public News SearchNewsById(int newsId) {
            int p = NewsService_searchNewsById(vapi, newsId);
            if (p != 0) {
                return new News(p);
            }
            return null;
        }

        /// <summary>
        /// This returns the news list for a molecule id, or null when native code returns 0.
        /// </summary>
        public NewsList SearchNewsByMoleculeId(int moleculeId) {
            int p = NewsService_searchNewsByMoleculeId(vapi, moleculeId);
            if (p != 0) {
                return new NewsList(p);
            }
            return null;
        }

        /// <summary>
        /// This returns the news list for a product id, or null when native code returns 0.
        /// </summary>
        public NewsList SearchNewsByProductId(int productId) {
            int p = NewsService_searchNewsByProductId(vapi, productId);
            if (p != 0) {
                return new NewsList(p);
            }
            return null;
        }
    }
}
