/*
 * Exposes a native list of DocumentType values via the shared base, which receives the handle and
 * the native item, count and release functions.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{    
    public class DocumentTypeList : AbstractDalverexList<DocumentType>
    {
        [DllImport("dorroro.dll")]
        private static extern int DocumentTypeList_getItem(int list,int index);
        [DllImport("dorroro.dll")]
        private static extern int DocumentTypeList_getCount(int list);
        [DllImport("dorroro.dll")]
        private static extern void DocumentTypeList_release(int list);

        internal DocumentTypeList(int pointer) : base(pointer,DocumentTypeList_getItem,DocumentTypeList_getCount,DocumentTypeList_release)
        {
        }

        /// <summary>
        /// The integer item is cast straight to DocumentType, and no wrapper is created.
        /// </summary>
        internal override DocumentType GetInstance(int value)
        {
            return (DocumentType)((int)value);
        }
    }
}
