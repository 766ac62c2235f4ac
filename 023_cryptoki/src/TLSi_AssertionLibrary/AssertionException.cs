using System;

namespace TLSi_AssertionLibrary
{
    public class AssertionException : Exception
    {
        public int Code { get; private set; }

        public AssertionException(string message) : base(message)
        {
        }

        public AssertionException(string message, int code) : base(message)
        {
            Code = code;
        }
    }
}
