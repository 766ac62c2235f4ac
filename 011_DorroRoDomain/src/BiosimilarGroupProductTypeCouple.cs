/*
 * Wraps a native record that pairs a BiosimilarGroup with a ProductBiosimilarType, both read
 * through native getters on its integer handle. The group comes back as its own handle and is
 * wrapped in a fresh BiosimilarGroup. Dispose releases this record's handle and zeroes it for the
 * finalizer's check.
 */
using System.Runtime.InteropServices;
using DorroRo.Internal;

namespace DorroRo.Domain
{
    public class BiosimilarGroupProductTypeCouple : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int BiosimilarGroupProductTypeCouple_getBiosimilarGroup(int instance);
        [DllImport("dorroro.dll")]
        internal static extern ProductBiosimilarType BiosimilarGroupProductTypeCouple_getProductBiosimilarType(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void BiosimilarGroupProductTypeCouple_release(int list);

        internal BiosimilarGroupProductTypeCouple(int pointer)
            : base(pointer) { }

        ~BiosimilarGroupProductTypeCouple()
        {
            if (_pointer != 0)
            {
                BiosimilarGroupProductTypeCouple_release(_pointer);
            }
        }

        public void Dispose()
        {
            BiosimilarGroupProductTypeCouple_release(_pointer);
            _pointer = 0;
        }

        public BiosimilarGroup BiosimilarGroup
        {
            get
            {
                int biosimilarGroup = BiosimilarGroupProductTypeCouple_getBiosimilarGroup(_pointer);
                // A zero handle means no group and gives null. Otherwise each read creates a new
                // BiosimilarGroup wrapper with its own release path.
                return biosimilarGroup != 0 ? new BiosimilarGroup(biosimilarGroup) : null;
            }
        }

        public ProductBiosimilarType ProductBiosimilarType
        {
            get
            {
                // The native integer is taken directly as the enum value, with no check that it is
                // a defined member.
                return BiosimilarGroupProductTypeCouple_getProductBiosimilarType(_pointer);
            }
        }

    }
}
