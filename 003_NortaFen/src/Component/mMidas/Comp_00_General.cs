/*
 * Keeps one request object for the remote analysis service and saves projects through it. MidasKey
 * builds the MRequest from a URL and key, hands it back through the out parameter and returns its
 * validation task; Save and SaveAs then reuse that same request.
 */
using System;
using System.Threading.Tasks;
using TigerKinLib.MIDAS.API;

namespace NortaFen.Component.mMidas
{
    public static class Comp_00_General
    {
        internal static string myurl = Environment.GetEnvironmentVariable("MIDAS_URL") ?? "https://gen-server.example:443/gen";
        internal static string name = "C:\\1.mgb";
        internal static Boolean runit = false;

        public static Task<bool> MidasKey(string url, string key, out MRequest mapikey)
        {
            MRequest m = new MRequest(url, key);
            mapikey = m;
            return m.Validate();
        }

        public static Task<string> Save(bool runit, ref MRequest mapikey)
        {
            // A false flag returns a finished task with no result, so the caller's await does
            // nothing.
            if (runit == false) { return Task.FromResult<string>(null); }
            return mdsProjectControlBLL.SaveProject(mapikey);
        }

        public static Task<string> SaveAs(bool runit, string name, ref MRequest mapikey)
        {
            if (runit == false) { return Task.FromResult<string>(null); }
            return mdsProjectControlBLL.SaveAs(mapikey, name);
        }

    }
}
