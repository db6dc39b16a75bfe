namespace OBLEVIO.Common
{
    /// <summary>
    /// App-Einheit für Listen (nur temporär benutzt)
    /// </summary>
    public struct TUnit
    {
        public string Text;
        public int ID;
    }
}
