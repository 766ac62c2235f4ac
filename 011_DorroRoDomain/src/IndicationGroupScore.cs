/*
 * Keeps a native indication group score handle; no fields are read here. Dispose releases the
 * handle and sets it to zero, and the finalizer releases it only if Dispose has not already done
 * so.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class IndicationGroupScore : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void IndicationGroupScore_release(int instance);

        internal IndicationGroupScore(int pointer) : base(pointer)
        {
        }

        ~IndicationGroupScore()
        {
            if (_pointer != 0)
            {
                IndicationGroupScore_release(_pointer);
            }
        }

        public void Dispose()
        {
            IndicationGroupScore_release(_pointer);
            _pointer = 0;
        }
    }
}
