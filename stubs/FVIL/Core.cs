// Stand-in for the vision library's core: its exception, its time counter and its set-up.
using System;
using System.Diagnostics;

namespace FVIL
{
    /// <summary>A failure of a library call: its code and the function that failed.</summary>
    public class CFviException : Exception
    {
        // The codes this stand-in raises.
        internal const int BadArgument = 1;
        internal const int BadParameter = 2;
        internal const int FileRead = 11;
        internal const int UnsupportedImage = 12;
        internal const int UnsupportedFormat = 21;
        internal const int FileWrite = 22;
        internal const int BadIniFile = 31;

        public int ErrorCode { get; private set; }
        public string Function { get; private set; }

        public CFviException(int errorCode, string function, string message = null)
            : base(message ?? string.Format("{0} failed with code {1}", function, errorCode))
        {
            ErrorCode = errorCode;
            Function = function;
        }
    }

    public class CFviTimeCounter
    {
        private readonly Stopwatch m_watch = new Stopwatch();

        public void Start()
        {
            m_watch.Restart();
        }

        /// <summary>Stops the counter and gives the milliseconds since Start.</summary>
        public double Stop()
        {
            m_watch.Stop();
            return m_watch.Elapsed.TotalMilliseconds;
        }
    }

    public static class _SetUp
    {
        /// <summary>The stand-in has no native parts to load, so there is nothing to set up.</summary>
        public static void InitVisionLibrary()
        {
        }
    }
}
