/*
 * Describes a limit on the number of doses, read from a native handle: a double value plus a unit
 * and a frequency type, which the library returns as child handles. Unit and FrequencyType wrap a
 * nonzero child handle in a new PosologyUnit or PosologyFrequency on every read, and return null
 * for zero. Dispose or the finalizer releases the limit's own handle.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class NumberOfDoseLimit : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern double NumberOfDoseLimit_getValue(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int NumberOfDoseLimit_getUnit(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int NumberOfDoseLimit_getFrequencyType(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void NumberOfDoseLimit_release(int instance);

        internal NumberOfDoseLimit(int pointer) : base(pointer)
        {
        }

        ~NumberOfDoseLimit()
        {
            if (_pointer != 0)
            {
                NumberOfDoseLimit_release(_pointer);
            }
        }

        public void Dispose()
        {
            NumberOfDoseLimit_release(_pointer);
            _pointer = 0;
        }

        public double Value
        {
            get
            {
                return NumberOfDoseLimit_getValue(_pointer);
            }
        }

        public PosologyUnit Unit
        {
            get
            {
                int value = NumberOfDoseLimit_getUnit(_pointer);
                // Zero means there is no unit. Each read builds a separate wrapper, so callers who
                // need the unit more than once should keep the returned object.
                if (value != 0)
                {
                    return new PosologyUnit(value);
                }
                return null;
            }
        }

        public PosologyFrequency FrequencyType
        {
            get
            {
                int value = NumberOfDoseLimit_getFrequencyType(_pointer);
                if (value != 0)
                {
                    return new PosologyFrequency(value);
                }
                return null;
            }
        }
    }
}
