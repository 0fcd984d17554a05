/*
 * Answers each load of the default page by reading the whole of Files\index.htm under the
 * application's physical root and writing its text into the response.
 */
using System;
using System.IO;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;

namespace activecomportclient
{
    public class _Default : System.Web.UI.Page
    {
        protected void Page_Load(object sender, EventArgs e)
        {
            //serve the index webpage
            StreamReader reader = File.OpenText(Request.PhysicalApplicationPath + "\\Files\\index.htm");
            // ReadToEnd loads the entire file as one string before writing it.
            Response.Write(reader.ReadToEnd());
            reader.Close();
        }
    }
}
