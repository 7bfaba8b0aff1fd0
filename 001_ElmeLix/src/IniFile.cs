/*
 * Reads and writes keys in an INI file through the Windows profile-string API. The file is either
 * a given path or one named after the product in the executable's folder. Each call goes straight
 * to the file, and nothing is cached between calls.
 */
using System.Text;
using System.Windows.Forms;

public sealed class IniFile
{
    private string iniPath;

    public IniFile(string path)
    {
        iniPath = path;
    }

    public IniFile()
    {
        // For example, a startup folder C:\App and product Foo give C:\App\Foo.INI.
        iniPath = Application.StartupPath + "\\" + Application.ProductName + ".INI";
    }

    [System.Runtime.InteropServices.DllImport("kernel32.dll", EntryPoint = "WritePrivateProfileString", CharSet = System.Runtime.InteropServices.CharSet.Ansi)]
    private static extern int WritePrivateProfileString(string section, string key, string value, string filePath);

    [System.Runtime.InteropServices.DllImport("kernel32.dll", EntryPoint = "GetPrivateProfileString", CharSet = System.Runtime.InteropServices.CharSet.Ansi)]
    private static extern int GetPrivateProfileString(string section, string key, string defaultValue, StringBuilder result, int size, string filePath);

    public string ReadValue(string section, string key, string defaultValue)
    {
        // Longer values are cut short, because the 256-character buffer also holds the terminating
        // null.
        var stringBuilder = new StringBuilder(256);
        GetPrivateProfileString(section, key, defaultValue, stringBuilder, 256, iniPath);
        return stringBuilder.ToString();
    }

    public void WriteValue(string section, string key, string value)
    {
        // An empty value is written as it is; any other value is trimmed first, so " x " is stored
        // as "x".
        if (value == string.Empty)
        {
            WritePrivateProfileString(section, key, string.Empty, iniPath);
            return;
        }

        value = value.Trim();
        WritePrivateProfileString(section, key, value, iniPath);
    }
}
