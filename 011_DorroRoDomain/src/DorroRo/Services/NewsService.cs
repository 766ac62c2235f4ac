/*
 * Wraps native news searches. Each method passes the handle stored by GetInstance, plus its own
 * arguments, to a dorroro.dll entry point. It then wraps the returned integer handle in a News or
 * NewsList, or returns null when that handle is 0. SearchNews alone marshals arrays and an
 * optional start date.
 */
using System;
using System.Linq;
using System.Runtime.InteropServices;
using System.Collections.Generic;
using DorroRo.Domain;

namespace DorroRo.Services
{
    public class NewsService : AbstractDalverexService<NewsService>
    {
        /// <summary>
        /// Native context handle passed first to every search; it is 0 until GetInstance sets it.
        /// </summary>
        private int vapi;

		[DllImport("dorroro.dll")]
		private static extern int NewsService_searchNews(int vapi, int[] typeIds, int ntypeIds, int[] subTypeIds, int nsubTypeIds, Profile[] profiles, int nprofiles, int limit, IntPtr startDate);

		[DllImport("dorroro.dll")]
		private static extern int NewsService_searchNewsById(int vapi, int newsId);

		[DllImport("dorroro.dll")]
		private static extern int NewsService_searchNewsByMoleculeId(int vapi, int moleculeId);

		[DllImport("dorroro.dll")]
		private static extern int NewsService_searchNewsByProductId(int vapi, int productId);



        internal override NewsService GetInstance(int vapi)
        {
            // Rebinds this same instance instead of creating one, so later searches use the latest
            // handle.
            this.vapi = vapi;
            return this;
        }

		public unsafe NewsList SearchNews(IEnumerable<int> typeIds, IEnumerable<int> subTypeIds, IEnumerable<Profile> profiles, int limit, DateTime? startDate)
		{
			int[] typeIds_array = new List<int>(typeIds).ToArray();

			int[] subTypeIds_array = new List<int>(subTypeIds).ToArray();

			Profile[] profiles_array = new List<Profile>(profiles).ToArray();

			// Seconds since 1970-01-01 UTC, with the fraction dropped by the cast; for example,
			// 1970-01-02 00:00 gives 86400. The subtraction ignores DateTimeKind, so any date is
			// read as if it were UTC.
			long startDate_seconds = !startDate.HasValue ? 0 : (long)(startDate.GetValueOrDefault() - new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalSeconds;
			// A missing date goes as a null pointer; otherwise the address of the local, which
			// lives until this method returns.
			IntPtr startDate_ptr = !startDate.HasValue ? IntPtr.Zero : new IntPtr(&startDate_seconds);

			int returnValue = NewsService_searchNews(vapi, typeIds_array, typeIds_array.Length, subTypeIds_array, subTypeIds_array.Length, profiles_array, profiles_array.Length, limit, startDate_ptr);
			return returnValue == 0 ? null : new NewsList(returnValue);
		}

		public News SearchNewsById(int newsId)
		{
			int returnValue = NewsService_searchNewsById(vapi, newsId);
			return returnValue == 0 ? null : new News(returnValue);
		}

		public NewsList SearchNewsByMoleculeId(int moleculeId)
		{
			int returnValue = NewsService_searchNewsByMoleculeId(vapi, moleculeId);
			return returnValue == 0 ? null : new NewsList(returnValue);
		}

		public NewsList SearchNewsByProductId(int productId)
		{
			int returnValue = NewsService_searchNewsByProductId(vapi, productId);
			return returnValue == 0 ? null : new NewsList(returnValue);
		}

    }
}
