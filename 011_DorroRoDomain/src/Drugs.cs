/*
 * Wraps a native drugs result holding common name groups, packs and products, plus a list of such
 * results. Each property fetches a native list handle and wraps it in a new list object on every
 * read, so keeping the returned list avoids repeated native calls. Dispose zeroes the handle after
 * release so the finalizer skips it.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class Drugs : DalverexBean
    {
        ~Drugs()
        {
            if (_pointer == 0)
                return;

            Drugs_release(_pointer);
        }

        public void Dispose()
        {
            Drugs_release(_pointer);
            _pointer = 0;
        }

        [DllImport("dorroro.dll")]
        internal static extern int Drugs_getCommonNameGroups(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int Drugs_getPacks(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int Drugs_getProducts(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void Drugs_release(int list);

        /// <summary>
        /// Only code in this assembly can wrap a handle.
        /// </summary>
        internal Drugs(int pointer) : base(pointer)
        {
        }

        public CommonNameGroupList CommonNameGroups => new CommonNameGroupList(Drugs_getCommonNameGroups(_pointer));

        public PackList Packs => new PackList(Drugs_getPacks(_pointer));

        public ProductList Products => new ProductList(Drugs_getProducts(_pointer));
    }


    public class DrugsList : AbstractDalverexList<Drugs>
    {
        [DllImport("dorroro.dll")]
        internal static extern int DrugsList_getItem(int list,int index);
        [DllImport("dorroro.dll")]
        internal static extern  int DrugsList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal static extern  void DrugsList_release(int list);

        internal DrugsList(int pointer) : base(pointer,DrugsList_getItem,DrugsList_getCount,DrugsList_release)
        {
        }

        internal override Drugs GetInstance(int value)
        {
            // Each native item handle gets its own Drugs bean.
            return new Drugs(value);
        }
    }
}
