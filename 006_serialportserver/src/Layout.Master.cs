/*
 * Defines an ASP.NET master page with one content placeholder field; its Page_Load handler does
 * nothing.
 */
using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace serialportserver
{
    public class Layout : System.Web.UI.MasterPage
    {
        protected System.Web.UI.WebControls.ContentPlaceHolder container;

        protected void Page_Load(object sender, EventArgs e)
        {

        }
    }
}
