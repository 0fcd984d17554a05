using System;
using System.Net;
using Xunit;

namespace serialportserver.Tests
{
    // The example page over HTTP, on the host that run.sh starts.
    public class ExamplePageTests
    {
        [Fact]
        public void Example_page_fills_the_layout_placeholder()
        {
            var page = new WebClient().DownloadString("http://127.0.0.1:" + (Environment.GetEnvironmentVariable("WEB_PORT") ?? "8089") + "/serialportserver/");
            Assert.Matches(@"<h1>serialportserver</h1>\s*<p>Example page: this text fills the layout's placeholder.</p>\s*</body>", page);
        }
    }
}
