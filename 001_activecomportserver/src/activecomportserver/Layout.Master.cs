/*
 * Defines an ASP.NET master page that exposes a content placeholder, which content pages can fill.
 */
namespace activecomportserver
{
    using System;
    using System.Web.UI;
    using System.Web.UI.WebControls;

    public class Layout : MasterPage
    {
        #region Page

        protected ContentPlaceHolder container;

        #region Methods

        /// <summary>
        /// Empty, so loading adds no behaviour.
        /// </summary>
        protected void Page_Load(object sender, EventArgs e)
        { }
        #endregion

        #endregion
    }
}
