/*
 * Checks that test_licence, run on a fresh Protection, sets its demo flag to true.
 */
using Xunit;

public class ProtectionTests
{
    [Fact]
    public void TestLicenceWithoutRegistryKeyGivesDemo()
    {
        var protection = new Protection.Protection();
        bool demo = false;
        protection.test_licence(ref demo);
        Assert.True(demo);
    }
}
