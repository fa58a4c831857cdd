// Stand-in for the RTools library's high resolution clock (stubs/RTools; see README.md).
namespace RTools.Util
{
    public static class HighResClock
    {
        /// <summary>The current time in 100 ns ticks.</summary>
        public static long NowTicks
        {
            get { return System.DateTime.Now.Ticks; }
        }
    }
}
