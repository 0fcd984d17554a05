/*
 * When the page loads, it reads an HTML file from the application's Files folder and writes its
 * whole text into the response.
 */
using System;
using System.IO;
using System.Web.UI;

namespace serialportclient
{
    public class _Default : Page
    {
        protected void Page_Load(object sender, EventArgs e)
        {
            StreamReader reader = File.OpenText(Request.PhysicalApplicationPath + "\\Files\\index.htm");
            // ReadToEnd loads the entire file into one string before writing it.
            Response.Write(reader.ReadToEnd());
            reader.Close();
        }

        public _Default()
        {
        }
    }
}
