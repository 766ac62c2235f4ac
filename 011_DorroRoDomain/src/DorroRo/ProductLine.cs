using System;
using System.Runtime.InteropServices;

namespace DorroRo
{
    /// <summary>
    /// An opened product line of the engine (the vapi handle every service passes on).
    /// </summary>
    public class ProductLine : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int ProductLine_getProduct(ProductLineID productLineId, ref DorroRoError error);

        [DllImport("dorroro.dll")]
        internal static extern void ProductLine_release(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void String_release(IntPtr s);

        internal ProductLine(int pointer) : base(pointer)
        {
        }

        ~ProductLine()
        {
            if (_pointer != 0)
            {
                ProductLine_release(_pointer);
            }
        }

        public void Dispose()
        {
            ProductLine_release(_pointer);
            _pointer = 0;
        }

        /// <summary>
        /// Opens the product line. On failure the engine sets error and null comes back.
        /// </summary>
        public static ProductLine GetProduct(ProductLineID productLineId, ref DorroRoError error)
        {
            int pointer = ProductLine_getProduct(productLineId, ref error);
            if (pointer != 0)
            {
                return new ProductLine(pointer);
            }
            return null;
        }

        public T GetService<T>() where T : AbstractDalverexService<T>, new()
        {
            return new T().GetInstance(_pointer);
        }
    }
}
