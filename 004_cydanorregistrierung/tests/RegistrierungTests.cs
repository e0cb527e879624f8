/*
 * Tests that the registration form ends up disposed right after being shown when the CYDANOR
 * registry key is missing or holds the serial number "1-2-3". Zeige resets that key under the
 * current user, optionally writes a serial number, then shows a new Form1 and returns it.
 */
using Microsoft.Win32;
using Xunit;

public class RegistrierungTests
{
    static cydanor_registrierung.Form1 Zeige(string seriennummer)
    {
        Registry.CurrentUser.CreateSubKey("Software").Close();
        RegistryKey software = Registry.CurrentUser.OpenSubKey("Software", true);
        // Removing any leftover key gives each test the same start; with a null serial number the
        // key stays absent.
        if (software.OpenSubKey("CYDANOR") != null) software.DeleteSubKeyTree("CYDANOR");
        if (seriennummer != null)
        {
            RegistryKey k = software.CreateSubKey("CYDANOR");
            k.SetValue("seriennummer", seriennummer);
            k.Close();
        }
        software.Close();
        var f = new cydanor_registrierung.Form1();
        f.Show();
        return f;
    }

    [Fact]
    public void Ohne_Schluessel_schliesst_das_Fenster()
    {
        Assert.True(Zeige(null).IsDisposed);
    }

    [Fact]
    public void Mit_ungueltiger_Nummer_schliesst_das_Fenster_und_loescht_nichts()
    {
        Assert.True(Zeige("1-2-3").IsDisposed);
        // Even after rejecting that number, the key must still exist.
        Assert.NotNull(Registry.CurrentUser.OpenSubKey(@"Software\CYDANOR"));
    }
}
