/*
 * Wraps a native drug entry that carries a side-effect frequency, together with a list of such
 * entries. Every property calls into dorroro.dll on the stored handle at read time, so no value is
 * cached on the managed side. Dispose releases the handle and zeroes it, and the finalizer
 * releases it only when it is still nonzero. The list type creates a new bean for each native item
 * handle.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class DrugWithSideEffectFrequency: DalverexBean
    {
        ~DrugWithSideEffectFrequency()
        {
            if (_pointer == 0)
                return;

            DrugWithSideEffectFrequency_release(_pointer);
        }

        public void Dispose()
        {
            DrugWithSideEffectFrequency_release(_pointer);
            // After this, the finalizer finds a zero handle and does nothing.
            _pointer = 0;
        }

        /// <summary>
        /// DrugType and Frequency are marshaled straight back as the native call's return values,
        /// with no integer step in between.
        /// </summary>
        [DllImport("dorroro.dll")]
        internal static extern DrugType DrugWithSideEffectFrequency_getDrugType(int instance);

        [DllImport("dorroro.dll")]
        internal static extern Frequency DrugWithSideEffectFrequency_getFrequency(int instance);

        /// <summary>
        /// Returns a pointer to native text rather than a managed string; the FrequencyLabel
        /// property copies it.
        /// </summary>
        [DllImport("dorroro.dll")]
        internal static extern System.IntPtr DrugWithSideEffectFrequency_getFrequencyLabel(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int DrugWithSideEffectFrequency_getId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern System.IntPtr DrugWithSideEffectFrequency_getName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int DrugWithSideEffectFrequency_getRank(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void DrugWithSideEffectFrequency_release(int list);

        internal DrugWithSideEffectFrequency(int pointer) : base(pointer)
        {
        }

        public DrugType DrugType{
            get => DrugWithSideEffectFrequency_getDrugType(_pointer);
        }

        public Frequency Frequency{
            get => DrugWithSideEffectFrequency_getFrequency(_pointer);
        }

        public string FrequencyLabel{
            // Marshal.PtrToStringAnsi copies the native ANSI text into a new managed string and
            // yields null for a zero pointer.
            get => Marshal.PtrToStringAnsi(DrugWithSideEffectFrequency_getFrequencyLabel(_pointer));
        }

        public int Id{
            get => DrugWithSideEffectFrequency_getId(_pointer);
        }

        public string Name{
            get => Marshal.PtrToStringAnsi(DrugWithSideEffectFrequency_getName(_pointer));
        }

        public int Rank{
            get => DrugWithSideEffectFrequency_getRank(_pointer);
        }
    }


    public class DrugWithSideEffectFrequencyList : AbstractDalverexList<DrugWithSideEffectFrequency>
    {
        [DllImport("dorroro.dll")]
        internal static extern int DrugWithSideEffectFrequencyList_getItem(int list,int index);
        [DllImport("dorroro.dll")]
        internal static extern  int DrugWithSideEffectFrequencyList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal static extern  void DrugWithSideEffectFrequencyList_release(int list);

        internal DrugWithSideEffectFrequencyList(int pointer) : base(pointer,DrugWithSideEffectFrequencyList_getItem,DrugWithSideEffectFrequencyList_getCount,DrugWithSideEffectFrequencyList_release)
        {
        }

        internal override DrugWithSideEffectFrequency GetInstance(int value)
        {
            return new DrugWithSideEffectFrequency(value);
        }
    }
}
