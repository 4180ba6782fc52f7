// Example for ObroVikOL: ADXOLPageContainer's COM register/unregister functions on the registry, and an ADXOLPageContainer.
// With /show the control is loaded in a window: no Outlook can be found here, so its error dialog shows.
using System;
using System.Windows.Forms;
using Microsoft.Win32;
using ObroVik.OL;

static class Program
{
  static void Print(string heading, string path)
  {
    Console.WriteLine(heading);
    using (RegistryKey key = Registry.ClassesRoot.OpenSubKey(path))
      if (key == null) Console.WriteLine("  (no key)"); else PrintKey(key, "  HKCR\\" + path);
  }

  static void PrintKey(RegistryKey key, string name)
  {
    Console.WriteLine(name);
    foreach (string sub in key.GetSubKeyNames())
      using (RegistryKey child = key.OpenSubKey(sub))
        PrintKey(child, name + "\\" + sub);
  }

  [STAThread]
  static void Main(string[] args)
  {
    Type t = typeof(ADXOLPageContainer);
    string clsid = "CLSID\\{" + t.GUID + "}";
    Registry.ClassesRoot.DeleteSubKeyTree(clsid, false);

    // Without a CLSID key RegisterFunction writes no "Control" key.
    ADXOLPageContainer.RegisterFunction(t);
    Print("RegisterFunction with no CLSID key:", clsid);
    ADXOLPageContainer.UnregisterFunction(t);
    Registry.ClassesRoot.DeleteSubKeyTree(clsid, false);

    // The CLSID key as COM registration writes it before it calls the register function.
    using (RegistryKey key = Registry.ClassesRoot.CreateSubKey(clsid))
    {
      key.SetValue("", t.FullName);
      using (RegistryKey server = key.CreateSubKey("InprocServer32"))
      {
        server.SetValue("", "mscoree.dll");
        server.SetValue("Class", t.FullName);
        server.SetValue("Assembly", t.Assembly.FullName);
      }
    }
    ADXOLPageContainer.RegisterFunction(t);
    Print("After RegisterFunction:", clsid);
    ADXOLPageContainer.UnregisterFunction(t);
    Print("After UnregisterFunction:", clsid);
    Registry.ClassesRoot.DeleteSubKeyTree(clsid, false);

    using (ADXOLPageContainer control = new ADXOLPageContainer())
    {
      Console.WriteLine("Created {0} ({1}x{2})", control.Name, control.Width, control.Height);
      if (args.Length > 0 && args[0] == "/show")
      {
        Form form = new Form { Text = "ADXOLPageContainer", ClientSize = control.Size };
        control.Dock = DockStyle.Fill;
        form.Controls.Add(control);
        Application.Run(form);
      }
    }
  }
}
