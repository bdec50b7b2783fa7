/*
 * Wraps one page of a native allergy search result. It exposes the page number, page size and row
 * count as the native side reports them, plus that page's allergies as an AllergyList. Every
 * property calls dorroro.dll on each read, and Dispose releases the record before setting the
 * handle to 0.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PagedResultAllergy : DalverexBean
    {

        internal PagedResultAllergy(int pointer) : base(pointer)
        {
        }

        ~PagedResultAllergy()
        {
            PagedResultAllergy_release(_pointer);
        }

        [DllImport("dorroro.dll")]
        internal static extern int PagedResultAllergy_getPageNumber(int instance); 
        
        [DllImport("dorroro.dll")]
        internal static extern int PagedResultAllergy_getPageSize(int instance); 
        
        [DllImport("dorroro.dll")]
        internal static extern int PagedResultAllergy_getResult(int instance); 
        
        [DllImport("dorroro.dll")]
        internal static extern int PagedResultAllergy_getRowCount(int instance); 
        
        [DllImport("dorroro.dll")]
        internal static extern void PagedResultAllergy_release(int list);
        
        public void Dispose()
        {
            PagedResultAllergy_release(_pointer);
            _pointer = 0;
        }

        public int PageNumber
        {
            get
            {
                return PagedResultAllergy_getPageNumber(_pointer);
            }
        }

        public int PageSize
        {
            get
            {
                return PagedResultAllergy_getPageSize(_pointer);
            }
        }

        public AllergyList Result
        {
            get
            {
                // The returned handle is wrapped without a zero check, so each read creates a new
                // AllergyList object.
                return new AllergyList(PagedResultAllergy_getResult(_pointer));
            }
        }

        public int RowCount
        {
            get
            {
                // Read live from the native record; it is not derived from PageSize or from the
                // length of Result.
                return PagedResultAllergy_getRowCount(_pointer);
            }
        }
    }
}
