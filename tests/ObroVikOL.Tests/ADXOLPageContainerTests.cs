using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Microsoft.Win32;
using ObroVik.OL;
using Xunit;

public class ADXOLPageContainerTests
{
  [Guid("5F0C2B8E-3C1A-4D7E-9B21-0A1B2C3D4E5F")]
  class Registered { }

  // Mono keeps HKCR in its machine store, so these tests get a registry folder of their own (Mono reads
  // MONO_REGISTRY_PATH once, when the registry is first used in the AppDomain); it goes when the domain unloads.
  static ADXOLPageContainerTests()
  {
    string reg = Path.Combine(Path.GetTempPath(), "gt-reg-" + Guid.NewGuid().ToString("N"));
    Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", reg);
    AppDomain.CurrentDomain.DomainUnload += delegate { Directory.Delete(reg, true); };
  }

  static bool Exists(string path)
  {
    using (RegistryKey key = Registry.ClassesRoot.OpenSubKey(path)) return key != null;
  }

  // The Control key needs the CLSID key; the control is not marked safe for scripting or initializing;
  // unregister removes the Control key and the category keys an earlier registration left.
  [Fact]
  public void RegisterWritesOnlyControlAndUnregisterRemovesControlAndCategories()
  {
    Type t = typeof(Registered);
    string clsid = "CLSID\\{" + t.GUID + "}", cats = clsid + "\\Implemented Categories\\{";
    string[] keys = { clsid + "\\Control", cats + "7DD95801-9882-11CF-9FA9-00AA006C42C4}", cats + "7DD95802-9882-11CF-9FA9-00AA006C42C4}" };
    Registry.ClassesRoot.DeleteSubKeyTree(clsid, false);
    try
    {
      ADXOLPageContainer.RegisterFunction(t);
      Assert.False(Exists(keys[0]));
      Registry.ClassesRoot.DeleteSubKeyTree(clsid, false);

      Registry.ClassesRoot.CreateSubKey(clsid).Close();
      ADXOLPageContainer.RegisterFunction(t);
      Assert.Equal(new[] { true, false, false }, keys.Select(Exists));
      Registry.ClassesRoot.CreateSubKey(keys[1]).Close();
      Registry.ClassesRoot.CreateSubKey(keys[2]).Close();
      ADXOLPageContainer.UnregisterFunction(t);
      Assert.All(keys, k => Assert.False(Exists(k), k));
      Assert.True(Exists(clsid));
    }
    finally
    {
      Registry.ClassesRoot.DeleteSubKeyTree(clsid, false);
    }
  }

  // Loaded in a form, ADXOLPageContainer finds no Outlook here and shows the error dialog once; Cancel rethrows what it showed.
  [Fact]
  public void LoadWithoutOutlookShowsErrorDialogAndCancelRethrows()
  {
    List<string> shown = new List<string>();
    using (Form form = new Form())
    using (Timer timer = new Timer { Interval = 200 })
    {
      form.Controls.Add(new ADXOLPageContainer());
      timer.Tick += delegate
      {
        Form dialog = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f != form);
        if (dialog == null) return;
        shown.Add(dialog.Controls.OfType<TextBox>().Single().Text);
        dialog.Controls.OfType<Button>().Single(b => b.Text == "Cancel").PerformClick();
      };
      // The rethrown exception leaves the window procedure, so it reaches Application.ThreadException.
      Exception e = null;
      System.Threading.ThreadExceptionEventHandler caught = (s, a) => e = a.Exception;
      Application.ThreadException += caught;
      timer.Start();
      try { form.Show(); } finally { Application.ThreadException -= caught; }
      Assert.NotNull(e);
      Assert.Equal(new[] { e.GetType().FullName + ": " + e.Message }, shown);
    }
  }
}
