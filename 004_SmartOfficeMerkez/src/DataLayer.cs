using System.Data;
using System.Data.SqlClient;

namespace SmartOfficeMerkez
{
    /// <summary>
    /// Queries the ERP database named by Settings. Each reader has its own connection, which
    /// closes with the reader, so a reader left open does not hold up the next query.
    /// </summary>
    public class DataLayer
    {
        private static DataLayer _layer;

        public static DataLayer GetLayer
        {
            get
            {
                if (_layer == null)
                    _layer = new DataLayer();
                return _layer;
            }
        }

        public SqlDataReader ReadData(string sql)
        {
            SqlConnection con = new SqlConnection(Settings.Instance.GetSqlCon());
            con.Open();
            SqlCommand cmd = new SqlCommand(sql, con);
            return cmd.ExecuteReader(CommandBehavior.CloseConnection);
        }
    }
}
