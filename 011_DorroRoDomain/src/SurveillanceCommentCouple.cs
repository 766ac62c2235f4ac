/*
 * Wraps a native couple handle whose one exposed part is its Surveillance, fetched as a fresh
 * wrapper on each read. The couple's own handle is freed from Dispose, or from the finalizer while
 * it is nonzero.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class SurveillanceCommentCouple : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int SurveillanceCommentCouple_getSurveillance(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void SurveillanceCommentCouple_release(int instance);

        internal SurveillanceCommentCouple(int pointer) : base(pointer)
        {
        }

        ~SurveillanceCommentCouple()
        {
            if (_pointer != 0)
            {
                SurveillanceCommentCouple_release(_pointer);
            }
        }

        public void Dispose()
        {
            SurveillanceCommentCouple_release(_pointer);
            _pointer = 0;
        }

        public Surveillance Surveillance
        {
            get
            {
                int value = SurveillanceCommentCouple_getSurveillance(_pointer);
                // A zero handle means no surveillance and maps to null, so callers must check
                // before use.
                if (value != 0)
                {
                    // Each read builds a new wrapper, so two reads return distinct objects over
                    // the same native value.
                    return new Surveillance(value);
                }
                return null;
            }
        }
    }
}
