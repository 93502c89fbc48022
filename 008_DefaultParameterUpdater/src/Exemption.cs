/*
 * Holds one column name and its value; the constructor just stores both strings.
 */
namespace DefaultParameterUpdater
{
    class Exemption
    {
        public string ColumnName;
        public string ColumnValue;

        public Exemption(string ColumnName, string ColumnValue)
        {
            this.ColumnName = ColumnName;
            this.ColumnValue = ColumnValue;
        }

    }
}
