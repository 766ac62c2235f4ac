/*
 * Wraps a native object pairing a summarized alert with a summarized drug, plus a list of such
 * pairs. The bean reads each half through native getters on its handle, and the list builds a new
 * bean per item. Release happens either through Dispose, which zeroes the handle, or through the
 * finalizer, which skips a zero handle.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class DrugSummarizedAlertCouple: DalverexBean
    {
        /// <summary>
        /// Releases only if the handle is still nonzero, so an instance already disposed is not
        /// released a second time here.
        /// </summary>
        ~DrugSummarizedAlertCouple()
        {
            if (_pointer == 0)
                return;

            DrugSummarizedAlertCouple_release(_pointer);
        }

        public void Dispose()
        {
            DrugSummarizedAlertCouple_release(_pointer);
            // Zeroing the handle is what lets the finalizer skip the release later.
            _pointer = 0;
        }

        [DllImport("dorroro.dll")]
        internal static extern int DrugSummarizedAlertCouple_getSummarizedAlert(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int DrugSummarizedAlertCouple_getSummarizedDrug(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void DrugSummarizedAlertCouple_release(int list);

        internal DrugSummarizedAlertCouple(int pointer) : base(pointer)
        {
        }

        public SummarizedAlert SummarizedAlert{
            get {
                // Each read asks the native side again: a zero result becomes null, anything else
                // becomes a new SummarizedAlert, so two reads give two distinct objects.
                int p = DrugSummarizedAlertCouple_getSummarizedAlert(_pointer);
                
                if(p != 0)
                    return new SummarizedAlert(p);
                
                return null;
            }
        }

        public SummarizedDrug SummarizedDrug{
            get {
                int p = DrugSummarizedAlertCouple_getSummarizedDrug(_pointer);
                
                if(p != 0)
                    return new SummarizedDrug(p);
                
                return null;
            }
        }
    }


    public class DrugSummarizedAlertCoupleList : AbstractDalverexList<DrugSummarizedAlertCouple>
    {
        [DllImport("dorroro.dll")]
        internal static extern int DrugSummarizedAlertCoupleList_getItem(int list,int index);
        [DllImport("dorroro.dll")]
        internal static extern  int DrugSummarizedAlertCoupleList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal static extern  void DrugSummarizedAlertCoupleList_release(int list);

        internal DrugSummarizedAlertCoupleList(int pointer) : base(pointer,DrugSummarizedAlertCoupleList_getItem,DrugSummarizedAlertCoupleList_getCount,DrugSummarizedAlertCoupleList_release)
        {
        }

        /// <summary>
        /// Each native item handle gets its own new bean rather than a cast.
        /// </summary>
        internal override DrugSummarizedAlertCouple GetInstance(int value)
        {
            return new DrugSummarizedAlertCouple(value);
        }
    }
}
