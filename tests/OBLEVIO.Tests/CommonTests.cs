using Xunit;

namespace OBLEVIO.Tests
{
    public class CommonTests
    {
        [Fact]
        public void Base64CarriesACommentAsPinmidDoes()
        {
            // $PINMID carries a free comment base64-coded in one field, so commas and umlauts survive
            string comment = "Tonne 4, Backbord – Öl";
            string field = base64.encode(comment);
            Assert.DoesNotContain(",", field);
            Assert.Equal(comment, base64.decode(field));
            Assert.Equal(string.Empty, base64.encode(""));
        }
    }
}
