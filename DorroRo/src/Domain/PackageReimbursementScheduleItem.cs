/*
 * Wraps a native reimbursement schedule entry and converts its values into .NET types on every
 * read. Enum values such as ActCode and RefundRate pass through as returned. String values arrive
 * as pointers and are copied into managed strings as ANSI text. Dates arrive as Unix seconds and
 * become UTC DateTime values. The Reference is wrapped only when its handle is non-zero.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PackageReimbursementScheduleItem : DalverexBean
    {

        internal PackageReimbursementScheduleItem(int pointer) : base(pointer)
        {
        }

        ~PackageReimbursementScheduleItem()
        {
            PackageReimbursementScheduleItem_release(_pointer);
        }

        [DllImport("dorroro.dll")]
        internal static extern ActCode PackageReimbursementScheduleItem_getActCode(int instance); 
        
        /// <summary>
        /// Returns a pointer to native ANSI text rather than a handle; ActCodeValue copies it into
        /// a new managed string on each read.
        /// </summary>
        [DllImport("dorroro.dll")]
        internal static extern IntPtr PackageReimbursementScheduleItem_getActCodeValue(int instance); 
        
        [DllImport("dorroro.dll")]
        internal static extern long PackageReimbursementScheduleItem_getEndDate(int instance); 
        
        [DllImport("dorroro.dll")]
        internal static extern int PackageReimbursementScheduleItem_getReference(int instance); 
        
        [DllImport("dorroro.dll")]
        internal static extern RefundRate PackageReimbursementScheduleItem_getRefundingRate(int instance); 
        
        [DllImport("dorroro.dll")]
        internal static extern IntPtr PackageReimbursementScheduleItem_getRefundingRateValue(int instance); 
        
        [DllImport("dorroro.dll")]
        internal static extern long PackageReimbursementScheduleItem_getStartDate(int instance); 
        
        [DllImport("dorroro.dll")]
        internal static extern void PackageReimbursementScheduleItem_release(int list);
        
        public void Dispose()
        {
            PackageReimbursementScheduleItem_release(_pointer);
            _pointer = 0;
        }

        public ActCode ActCode
        {
            get
            {
                return PackageReimbursementScheduleItem_getActCode(_pointer);
            }
        }

        public string ActCodeValue
        {
            get
            {
                // Marshal.PtrToStringAnsi returns null for a zero pointer, so this property is
                // null when the native side gives no text.
                return Marshal.PtrToStringAnsi(PackageReimbursementScheduleItem_getActCodeValue(_pointer));
            }
        }

        public DateTime EndDate
        {
            get
            {
                long unixTime = PackageReimbursementScheduleItem_getEndDate(_pointer);
                // The native value counts seconds since 1970-01-01 UTC. A value of 0 maps to
                // default(DateTime), year 1 with Kind Unspecified, not to the epoch. For example,
                // 86400 gives 1970-01-02 00:00:00 UTC.
                return unixTime == 0 ? new DateTime() : new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc).AddSeconds(unixTime);
            }
        }

        public Reference Reference
        {
            get
            {
                int __ptr = PackageReimbursementScheduleItem_getReference(_pointer);
                
                // A zero handle means no reference, so the getter returns null.
                return __ptr == 0 ? null : new Reference(__ptr);
            }
        }

        public RefundRate RefundingRate
        {
            get
            {
                return PackageReimbursementScheduleItem_getRefundingRate(_pointer);
            }
        }

        public string RefundingRateValue
        {
            get
            {
                // Same ANSI copy as ActCodeValue: a zero pointer gives null.
                return Marshal.PtrToStringAnsi(PackageReimbursementScheduleItem_getRefundingRateValue(_pointer));
            }
        }

        public DateTime StartDate
        {
            get
            {
                long unixTime = PackageReimbursementScheduleItem_getStartDate(_pointer);
                // Same conversion as EndDate. For example, 1000000000 gives 2001-09-09 01:46:40
                // UTC, and 0 again gives default(DateTime).
                return unixTime == 0 ? new DateTime() : new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc).AddSeconds(unixTime);
            }
        }
    }
}
