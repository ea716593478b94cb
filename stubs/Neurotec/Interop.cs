// Stand-in for the fingerprint SDK's string handles and result codes (Neurotec, Neurotec.Interop),
// as the installer wrapper (007) passes them to its native library.
using System;
using System.Runtime.InteropServices;

namespace Neurotec.Interop
{
    /// <summary>Handle of a string passed to or returned by a native call.</summary>
    [StructLayout(LayoutKind.Sequential)]
    public struct HNString : IDisposable
    {
        private IntPtr handle;

        internal HNString(IntPtr handle)
        {
            this.handle = handle;
        }

        public override string ToString()
        {
            return handle == IntPtr.Zero ? null : Marshal.PtrToStringUni(handle);
        }

        public void Dispose()
        {
            if (handle != IntPtr.Zero) Marshal.FreeHGlobal(handle);
            handle = IntPtr.Zero;
        }
    }

    /// <summary>Owns the handle of a managed string for the length of a native call.</summary>
    public sealed class NStringWrapper : IDisposable
    {
        private IntPtr handle;

        public NStringWrapper(string value)
        {
            handle = value == null ? IntPtr.Zero : Marshal.StringToHGlobalUni(value);
        }

        public static implicit operator HNString(NStringWrapper wrapper)
        {
            return new HNString(wrapper == null ? IntPtr.Zero : wrapper.handle);
        }

        public void Dispose()
        {
            if (handle != IntPtr.Zero) Marshal.FreeHGlobal(handle);
            handle = IntPtr.Zero;
        }
    }
}

namespace Neurotec
{
    /// <summary>Result codes of native calls: negative codes are errors.</summary>
    public static class NResult
    {
        public static void Check(int result)
        {
            if (result < 0)
                throw new InvalidOperationException(string.Format("Error {0} de la biblioteca nativa", result));
        }
    }
}
