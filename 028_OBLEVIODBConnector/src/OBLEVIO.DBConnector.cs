namespace OBLEVIO.DBConnector
{
  /**
* The following codes are Terms IDs in translation, against the terms in
* Database.xml. See those terms for detailes.
*/
  internal partial class TranslationTerms
  {
    /// <summary>
    /// Newest database schema version this program expects to work with.
    /// </summary>
    public const int latestDBVersion = 366;
  }
}
