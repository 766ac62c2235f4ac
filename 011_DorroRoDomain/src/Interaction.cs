/*
 * Wraps a native drug interaction behind an int handle, with each property calling its own import
 * on every read. The two drug interaction classes come back as new DrugInteractionClass wrappers,
 * or null when the native handle is 0. The comments are copied from ANSI strings, and severity is
 * returned directly as an InteractionSeverityType. Dispose releases and zeroes the handle, and the
 * finalizer releases it only while it is still nonzero.
 */
using System;
using System.Runtime.InteropServices;
using DorroRo.Common.Helpers;
using DorroRo.Core;
using DorroRo.Services;

namespace DorroRo.Domain
{
    public class Interaction : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int Interaction_getDrugInteractionClass1(int instance);
        
        [DllImport("dorroro.dll")]
        internal static extern int Interaction_getDrugInteractionClass2(int instance);
        
        [DllImport("dorroro.dll")]
        internal static extern int Interaction_getInteractionId(int instance);
        
        [DllImport("dorroro.dll")]
        internal static extern IntPtr Interaction_getPrecautionComment(int instance);
        
        [DllImport("dorroro.dll")]
        internal static extern IntPtr Interaction_getRiskComment(int instance);
        
        /// <summary>
        /// The native int return is read directly as the enum, so the enum's numbering must match
        /// the values the native function returns.
        /// </summary>
        [DllImport("dorroro.dll")]
        internal static extern InteractionSeverityType Interaction_getSeverity(int instance);
        
        [DllImport("dorroro.dll")]
        internal static extern void Interaction_release(int list);

        internal Interaction(int pointer) : base(pointer)
        {
        }

        ~Interaction()
        {
            if (_pointer != 0)
            {
                Interaction_release(_pointer);
            }
        }

        public void Dispose()
        {
            Interaction_release(this._pointer);
            this._pointer = 0;
        }

        /// <summary>
        /// Each read makes a new DrugInteractionClass, so two reads give two separate objects.
        /// </summary>
        public DrugInteractionClass DrugInteractionClass1
        {
            get
            {
                int value = Interaction_getDrugInteractionClass1(this._pointer);
                // A 0 handle means no class is set, and null is returned instead of a wrapper
                // around 0.
                if (value != 0)
                {
                    return new DrugInteractionClass(value);
                }
                return null;
            }
        }

        public DrugInteractionClass DrugInteractionClass2
        {
            get
            {
                int value = Interaction_getDrugInteractionClass2(this._pointer);
                if (value != 0)
                {
                    return new DrugInteractionClass(value);
                }
                return null;
            }
        }

        public int InteractionId
        {
            get
            {
                return Interaction_getInteractionId(this._pointer);
            }
        }

        public string PrecautionComment
        {
            get
            {
                return Marshal.PtrToStringAnsi(Interaction_getPrecautionComment(this._pointer));
            }
        }

        public string RiskComment
        {
            get
            {
                return Marshal.PtrToStringAnsi(Interaction_getRiskComment(this._pointer));
            }
        }

        public InteractionSeverityType Severity
        {
            get
            {
                return Interaction_getSeverity(this._pointer);
            }
        }
    }
}
