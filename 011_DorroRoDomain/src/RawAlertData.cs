/*
 * Wraps a native alert data record and its native list. DrugId, DrugType and Id are returned
 * exactly as the native getters give them. Name and Type copy ANSI strings from native memory into
 * new managed strings on every read. The handle in _pointer is released by Dispose, which then
 * zeroes it, or by the finalizer if it is still non-zero.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class RawAlertData : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int RawAlertData_getDrugId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern DrugType RawAlertData_getDrugType(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int RawAlertData_getId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr RawAlertData_getName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr RawAlertData_getType(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void RawAlertData_release(int list);

        internal RawAlertData(int pointer) : base(pointer)
        {
        }

        ~RawAlertData()
        {
            // The zero check prevents a second release after Dispose.
            if (_pointer != 0)
            {
                RawAlertData_release(_pointer);
            }
        }

        public void Dispose()
        {
            RawAlertData_release(_pointer);
            _pointer = 0;
        }

        public int DrugId
        {
            get
            {
                return RawAlertData_getDrugId(_pointer);
            }
        }
        public DrugType DrugType
        {
            get
            {
                // The enum comes straight from the native return, with no validation against
                // defined values.
                return RawAlertData_getDrugType(_pointer);
            }
        }
        public int Id
        {
            get
            {
                return RawAlertData_getId(_pointer);
            }
        }
        public string Name
        {
            get
            {
                // Marshal.PtrToStringAnsi returns null for a zero pointer, so Name can be null.
                // RecoService.GetRecoUrl differs here, because it substitutes an empty string.
                return Marshal.PtrToStringAnsi(RawAlertData_getName(_pointer));
            }
        }
        public string Type
        {
            get
            {
                // Type is a string copied from native memory on each read, separate from the
                // DrugType enum above.
                return Marshal.PtrToStringAnsi(RawAlertData_getType(_pointer));
            }
        }
    }

    public class RawAlertDataList : AbstractDalverexList<RawAlertData>
    {
        [DllImport("dorroro.dll")]
        internal static extern int RawAlertDataList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int RawAlertDataList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void RawAlertDataList_release(int list);

        internal RawAlertDataList(int pointer) : base(pointer, RawAlertDataList_getItem, RawAlertDataList_getCount, RawAlertDataList_release)
        {
        }

        /// <summary>
        /// Turns a raw item handle into a RawAlertData wrapper.
        /// </summary>
        internal override RawAlertData GetInstance(int value)
        {
            return new RawAlertData(value);
        }
    }
}
