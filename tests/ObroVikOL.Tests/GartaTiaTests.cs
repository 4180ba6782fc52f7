using System;
using System.IO;
using System.Runtime.InteropServices;
using Microsoft.Win32;
using ObroVik.OL;
using Xunit;

public class GartaTiaTests
{
  [Guid("5F0C2B8E-3C1A-4D7E-9B21-0A1B2C3D4E5F")]
  class Registered { }

  // Mono keeps HKCR in its machine store, so these tests get a registry folder of their own (Mono reads
  // MONO_REGISTRY_PATH once, when the registry is first used in the AppDomain); it goes when the domain unloads.
  static GartaTiaTests()
  {
    string reg = Path.Combine(Path.GetTempPath(), "gt-reg-" + Guid.NewGuid().ToString("N"));
    Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", reg);
    AppDomain.CurrentDomain.DomainUnload += delegate { Directory.Delete(reg, true); };
  }

  static bool Exists(string path)
  {
    using (RegistryKey key = Registry.ClassesRoot.OpenSubKey(path)) return key != null;
  }

  // G1: the Control key needs the CLSID key; both category keys are written; unregister removes all three.
  [Fact]
  public void RegisterAndUnregisterWriteAndRemoveControlAndCategories()
  {
    Type t = typeof(Registered);
    string clsid = "CLSID\\{" + t.GUID + "}", cats = clsid + "\\Implemented Categories\\{";
    string[] keys = { clsid + "\\Control", cats + "7DD95801-9882-11CF-9FA9-00AA006C42C4}", cats + "7DD95802-9882-11CF-9FA9-00AA006C42C4}" };
    Registry.ClassesRoot.DeleteSubKeyTree(clsid, false);
    try
    {
      GartaTia.RegisterFunction(t);
      Assert.False(Exists(keys[0]));
      Registry.ClassesRoot.DeleteSubKeyTree(clsid, false);

      Registry.ClassesRoot.CreateSubKey(clsid).Close();
      GartaTia.RegisterFunction(t);
      Assert.All(keys, k => Assert.True(Exists(k), k));
      GartaTia.UnregisterFunction(t);
      Assert.All(keys, k => Assert.False(Exists(k), k));
      Assert.True(Exists(clsid));
    }
    finally
    {
      Registry.ClassesRoot.DeleteSubKeyTree(clsid, false);
    }
  }
}
