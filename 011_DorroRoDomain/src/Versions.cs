using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class Versions : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern IntPtr Versions_getPackagingVersion(int instance);

        [DllImport("dorroro.dll")]
        internal static extern long Versions_getLastUpdateDate(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void Versions_release(int instance);

        internal Versions(int pointer) : base(pointer)
        {
        }

        ~Versions()
        {
            if (_pointer != 0)
            {
                Versions_release(_pointer);
            }
        }

        public void Dispose()
        {
            Versions_release(_pointer);
            _pointer = 0;
        }

        public string PackagingVersion
        {
            get
            {
                return Marshal.PtrToStringAnsi(Versions_getPackagingVersion(_pointer));
            }
        }

        public DateTime LastUpdateDate
        {
            get
            {
                long value = Versions_getLastUpdateDate(_pointer);
                if (value != 0)
                {
                    return new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc) + TimeSpan.FromSeconds(value);
                }
                return default(DateTime);
            }
        }
    }
}
