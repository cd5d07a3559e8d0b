<%@ WebService Language="C#" Class="WebService" %>
// Stand-in for the data web service that DBBase's localhost.WebService calls when sysParams(6)
// is not "0": its two called methods run the SQL through DBBase.DbUtil on the database that
// sysParams(2) names. Hosted by Host.cs in place of xsp4 (start.sh).
using System.Data;

[System.Web.Services.WebService(Namespace = "http://tempuri.org/")]
public class WebService : System.Web.Services.WebService
{
    [System.Web.Services.WebMethod]
    public DataSet GetDataSetSql(string[] sysParams, string sql)
    {
        return DBBase.DbUtil.GetDataSetSql(sysParams, sql);
    }

    [System.Web.Services.WebMethod]
    public int ExecuteSql(string[] sysParams, string sql)
    {
        return DBBase.DbUtil.ExecuteSql(sysParams, sql);
    }
}
