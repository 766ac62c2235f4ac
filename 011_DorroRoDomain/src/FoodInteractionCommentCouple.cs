/*
 * Pairs a comment string with a food interaction, both read from one native couple handle. Comment
 * is copied out as an ANSI string on each read. The FoodInteraction property asks the library for
 * a child handle and wraps it in a new FoodInteraction on every read, with zero meaning there is
 * no interaction. Dispose or the finalizer releases the couple handle.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class FoodInteractionCommentCouple : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern IntPtr FoodInteractionCommentCouple_getComment(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int FoodInteractionCommentCouple_getFoodInteraction(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void FoodInteractionCommentCouple_release(int instance);

        internal FoodInteractionCommentCouple(int pointer) : base(pointer)
        {
        }

        ~FoodInteractionCommentCouple()
        {
            if (_pointer != 0)
            {
                FoodInteractionCommentCouple_release(_pointer);
            }
        }

        public void Dispose()
        {
            FoodInteractionCommentCouple_release(_pointer);
            _pointer = 0;
        }

        public string Comment
        {
            get
            {
                return Marshal.PtrToStringAnsi(FoodInteractionCommentCouple_getComment(_pointer));
            }
        }

        public FoodInteraction FoodInteraction
        {
            get
            {
                int value = FoodInteractionCommentCouple_getFoodInteraction(_pointer);
                // Zero marks a missing child, so callers get null and must check for it before
                // reading Name.
                if (value != 0)
                {
                    return new FoodInteraction(value);
                }
                return null;
            }
        }
    }
}
