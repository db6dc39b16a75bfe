namespace OBLEVIO.Common
{
    /// <summary>
    /// Status
    /// </summary>
    public enum eActive
    {
        /// <summary>
        /// Explicit numbers, so stored or transferred values keep their meaning if members are
        /// reordered.
        /// </summary>
        deleted = 0,
        active = 1,
        inactive = 2,
        invisible = 3
    }

    /// <summary>
    /// App-Einheit für Listen (nur temporär benutzt)
    /// </summary>
    public struct TUnit
    {
        public string Text;
        public int ID;
    }
}
