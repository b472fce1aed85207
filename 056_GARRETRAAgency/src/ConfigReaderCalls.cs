// ConfigReader.GetTagValue as the converted code of this part calls it (get_GetTagValue, the
// getter form Visual Basic gives a parameterised property): the stored value of a tag.
namespace GARRETRA.Agency
{
    internal static class ConfigReaderCalls
    {
        internal static object get_GetTagValue(this GARRETRA.Core.ConfigReader reader, object tag, MySql.Data.MySqlClient.MySqlConnection conn, int companyID = 0)
        {
            return reader.GetTagValue(tag, conn, companyID);
        }
    }
}
