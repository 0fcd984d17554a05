/*
 * Downloads the default page from the local host and compares it byte for byte with
 * src/Files/index.htm, before and after appending a marker to that file.
 */
using System;
using System.IO;
using System.Net;
using Xunit;

namespace activecomportclient.Tests
{
    // The page over HTTP, on the host that run.sh starts.
    public class DefaultPageTests
    {
        [Fact]
        public void Default_page_serves_index_htm_as_it_is_now()
        {
            var address = "http://127.0.0.1:" + (Environment.GetEnvironmentVariable("WEB_PORT") ?? "8089") + "/activecomportclient/";
            var file = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../src/Files/index.htm");
            var original = File.ReadAllBytes(file);
            try
            {
                Assert.Equal(original, new WebClient().DownloadData(address));
                File.AppendAllText(file, "<!-- changed -->\n");
                // The second download must carry the appended marker, so a served copy from before
                // the edit fails here.
                Assert.Equal(File.ReadAllBytes(file), new WebClient().DownloadData(address));
            }
            finally
            {
                // The original bytes are written back whether or not the assertions pass.
                File.WriteAllBytes(file, original);
            }
        }
    }
}
