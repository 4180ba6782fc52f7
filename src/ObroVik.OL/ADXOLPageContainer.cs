/*
 * Implements a Windows Forms user control, exposed to COM, that passes its own window handle and
 * size to Outlook COM add-ins and manages a child window placed inside it. On Load it gets the
 * running Outlook Application object, or starts one, and then calls each connected add-in's
 * DoExtensionEvent through late binding with the key "load". After that it reads Outlook's version
 * string. On Resize it stretches the first child window the enumeration reports to fill the
 * control. On GotFocus it sometimes passes focus to a child, depending on the version and a shared
 * counter. The COM register and unregister functions add or remove keys under the class's CLSID,
 * and Utils supplies a case-insensitive compare, an IOleWindow handle lookup and a recursive
 * window-containment check.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Runtime.Remoting;
using System.Runtime.Remoting.Proxies;
using System.Windows.Forms;
using System.Globalization;

#pragma warning disable 1591

namespace ObroVik.OL
{
  /// <summary>
  /// The fixed Guid becomes t.GUID in the register functions, so the CLSID registry paths they
  /// build stay the same across builds; ToolboxItem(false) keeps the control out of the designer
  /// toolbox.
  /// </summary>
  [ComVisible(true)]
  [Guid("ADE6F0D5-1005-406d-B0BF-F9879F000003")]
  [ToolboxItem(false)]
  public class ADXOLPageContainer : UserControl
  {
    /// <summary>
    /// Used by IndexOfOBDELIXString, so version matching is case-insensitive and does not depend on
    /// the user's culture.
    /// </summary>
    public static System.Globalization.CultureInfo OBDELIXCultureInfo = System.Globalization.CultureInfo.InvariantCulture;

    /// <summary>
    /// Matches the EnumChildWindows callback; returning false stops the enumeration and returning
    /// true moves on to the next window.
    /// </summary>
    internal delegate bool EnumChildProcDelegate(IntPtr hWnd, IntPtr lParam);

    [DllImport("user32.dll")]
    public static extern IntPtr SetParent(IntPtr childWindow, IntPtr hWndNewParent);

    [DllImport("user32.dll")]
    public static extern IntPtr SetFocus(IntPtr hWnd);

    [DllImport("user32.dll")]
    public static extern int ShowWindow(IntPtr hwnd, int nCmdShow);

    /// <summary>
    /// Resize passes 1 (HWND_BOTTOM) as hWndInsertAfter and 0 as flags, so position, size and
    /// z-order are all applied in one call.
    /// </summary>
    [DllImport("user32.dll")]
    private static extern int SetWindowPos(
      IntPtr hWnd,
      int hWndInsertAfter,
      int X,
      int Y,
      int cx,
      int cy,
      uint uFlags);

    [DllImport("User32.dll")]
    internal static extern int EnumChildWindows(IntPtr hWndParent,
      ADXOLPageContainer.EnumChildProcDelegate lpEnumProc, IntPtr lParam);

    /// <summary>
    /// Sent as the first argument of every DoExtensionEvent call in NotifyAddins, so the receiving
    /// add-in can match it.
    /// </summary>
    private System.Guid extID = new System.Guid("441D6D15-71C6-43f7-89AF-B56EA1516DAE");
    /// <summary>
    /// Written only by SetChildHandle during Resize, which clears it first so that a window from an
    /// earlier enumeration is never resized.
    /// </summary>
    private IntPtr handleChild = IntPtr.Zero;
    /// <summary>
    /// Shared with counter by all three version branches of GotFocus: true means the next GotFocus
    /// forwards focus to a child window.
    /// </summary>
    private bool forwardFocus = true;
    #region Component Designer generated code

    /// <summary> 
    /// Required designer variable.
    /// </summary>
    private System.ComponentModel.Container components = null;

    /// <summary>
    /// Stays null until Load reads Outlook's Version property, and while it is null GotFocus does
    /// nothing because IndexOfOBDELIXString returns -1.
    /// </summary>
    private string version;

    private int counter;
    /// <summary>
    /// Held as a plain object and used only through InvokeMember, so no Outlook interop types are
    /// needed.
    /// </summary>
    private object outlookApplication;

    public ADXOLPageContainer()
    {
      //This call is required by the Windows.Forms Designer.
      InitializeComponent();
    }

    protected override void Dispose( bool disposing )
    {
      if( disposing && components != null )
      {
        components.Dispose();
      }
      base.Dispose( disposing );
    }

    private void InitializeComponent()
    {
      this.Name = "ADXOLPageContainer";
      this.Size = new System.Drawing.Size(656, 336);
      this.Resize += new System.EventHandler(this.ADXOLPageContainer_Resize);
      this.Load += new System.EventHandler(ADXOLPageContainer_Load);
      this.GotFocus += new System.EventHandler(this.ADXOLPageContainer_GotFocus);

    }
    #endregion

    /// <summary>
    /// When the dialog returns Cancel the exception is thrown to the caller (Load or
    /// GetOutlookObject's catch); any other result swallows it and execution continues.
    /// </summary>
    private void DoError(Object sender, Exception e)
    {
      string strDetail = "Error occured in the code of " + sender.GetType().Name +
        " . See 'Details' section to get more detailed information about the error.";

      if (OBDELIXExceptionManager.ShowDialog(string.Format("{0} error: the add-in installation has fired an exception. ", sender.GetType().FullName),
        strDetail, e, MessageBoxButtons.OKCancel, MessageBoxIcon.Error, OBDELIXExceptionManager.UserErrorDefaultButton.Button3)
        == DialogResult.Cancel)
        throw (e);
    }

    /// <summary>
    /// Returns false straight away, so only the first window the enumeration reports gets focus.
    /// </summary>
    private bool EnumChildProc(IntPtr hWnd, IntPtr lParam)
    {
      SetFocus(hWnd);
      return (false);
    }

    /// <summary>
    /// Returns false after the first window, so handleChild ends up holding the first child
    /// reported.
    /// </summary>
    private bool SetChildHandle(IntPtr hWnd, IntPtr lParam)
    {
      this.handleChild = hWnd;
      return (false);
    }

    private int IndexOfOBDELIXString(string source, string str)
    {
      if (source == null)
        return -1;
      return OBDELIXCultureInfo.CompareInfo.IndexOf(source, str, System.Globalization.CompareOptions.IgnoreCase);
    }

    /// <summary>
    /// Example: a control resized to 800x400 moves its first child to 0,0 and sizes it to 800x400;
    /// if there is no child, nothing is moved.
    /// </summary>
    private void ADXOLPageContainer_Resize(object sender, System.EventArgs e)
    {
      handleChild = IntPtr.Zero;
      EnumChildWindows(this.Handle, new EnumChildProcDelegate(SetChildHandle), this.Handle);
      if (handleChild != IntPtr.Zero)
      {
        SetWindowPos(handleChild, 1, 0, 0, this.Size.Width, this.Size.Height, 0);
      }
    }

    /// <summary>
    /// Example for an 11.0 version: the 1st GotFocus forwards focus and sets the counter to 0, the
    /// 2nd, 3rd and 4th raise it to 1, 2 and 3, and the 4th resets it, so the 5th forwards again.
    /// The 9.0 and 10.0 branches reset at 2, so they forward on the 1st, 4th, 7th event and so on.
    /// </summary>
    private void ADXOLPageContainer_GotFocus(object sender, System.EventArgs e)
    {

      if (this.IndexOfOBDELIXString(this.version, "9.0") >= 0)
      {
        if (this.forwardFocus)
        {
          EnumChildWindows(this.Handle, new EnumChildProcDelegate(EnumChildProc), this.Handle);
          this.forwardFocus = false;
        }
        else
          this.counter++;
        if (this.counter == 2)
        {
          this.forwardFocus = true;
          this.counter = 0;
        }
      }

      if (this.IndexOfOBDELIXString(this.version, "10.0") >= 0)
      {
        if (this.forwardFocus)
        {
          EnumChildWindows(this.Handle, new EnumChildProcDelegate(EnumChildProc), this.Handle);
          this.forwardFocus = false;
          this.counter = 0;
        }
        else
          this.counter++;
        if (this.counter == 2)
        {
          this.forwardFocus = true;
          this.counter = 0;
        }
      }

      if (this.IndexOfOBDELIXString(this.version, "11.0") >= 0)
      {
        if (this.forwardFocus)
        {
          EnumChildWindows(this.Handle, new EnumChildProcDelegate(EnumChildProc), this.Handle);
          this.forwardFocus = false;
          this.counter = 0;
        }
        else
          this.counter++;
        if (this.counter == 3)
        {
          this.forwardFocus = true;
          this.counter = 0;
        }
      }
      
    }

    /// <summary>
    /// The first step attaches to a running Outlook; only if that fails does the second step create
    /// a new instance from the ProgID. If the ProgID is not registered, GetTypeFromProgID returns
    /// null, CreateInstance throws, and the catch reports the error and leaves the field null.
    /// </summary>
    private void GetOutlookObject()
    {
      try
      {
        this.outlookApplication = System.Runtime.InteropServices.Marshal.GetActiveObject("Outlook.Application");
      }
      catch
      {
        this.outlookApplication = null;
      }
      try
      {
        if (this.outlookApplication == null)
        {
          Type type = Type.GetTypeFromProgID("Outlook.Application", false);
          this.outlookApplication = Activator.CreateInstance(type);
        }
      }
      catch (Exception e)
      {
        this.DoError(this, e);
        this.outlookApplication = null;
      }
    }

    /// <summary>
    /// Add-ins are notified before the version is read, so version is still null while NotifyAddins
    /// runs. If DoError does not rethrow, Load ends quietly with no Outlook object.
    /// </summary>
    internal void ADXOLPageContainer_Load(object sender, System.EventArgs e)
    {
      if (this.DesignMode)
        return;

      this.GetOutlookObject();
      if (this.outlookApplication == null)
        this.DoError(this, new System.Exception("Outlook Application has not been determined."));
      if (this.outlookApplication != null)
      {
        this.NotifyAddins("load");
        this.version = Convert.ToString(
          this.outlookApplication.GetType().InvokeMember("Version", System.Reflection.BindingFlags.GetProperty, null,
          this.outlookApplication, new object[0]));
      }
    }

    /// <summary>
    /// Passes the window handle to add-ins as an int inside the Synchronize payload.
    /// </summary>
    private int HandleContainer
    {
      get
      {
        return (this.Handle.ToInt32());
      }
    }

    private Size SizeContainer
    {
      get
      {
        return (this.Size);
      }
    }

    /// <summary>
    /// Reads the private "state" field of Control through reflection, and returns -1 if that field
    /// cannot be read.
    /// </summary>
    private int State
    {
      get
      {
        try
        {
          Type type = typeof(Control);
          object obj = type.InvokeMember("state", BindingFlags.Instance |
            BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.GetField, null,
            this, new object[0]);
          return (Convert.ToInt32(obj));
        }
        catch
        {
          return (-1);
        }
      }
    }

    /// <summary>
    /// Makes a late-bound call to the proxy's CallMethod, passing the target method name and its
    /// argument array as two arguments.
    /// </summary>
    private void CallRemoteMethod(object addinModule, string name, object[] args)
    {
      addinModule.GetType().InvokeMember("CallMethod", BindingFlags.InvokeMethod, null, addinModule, new object[] { name, args });
    }

    /// <summary>
    /// Walks Outlook's COMAddIns collection and sends each connected add-in object the event
    /// (extID, "Synchronize", [key, [HandleContainer, Size]]). An exception from any step shows its
    /// message in a MessageBox and ends the walk, leaving the remaining add-ins uncalled.
    /// </summary>
    private void NotifyAddins(string key)
    {
      try
      {
        try
        {          
          object objCollection = null;
          try
          {
            objCollection = this.outlookApplication.GetType().InvokeMember("COMAddIns",
              System.Reflection.BindingFlags.GetProperty, null, this.outlookApplication, new object[0]);
            // A null collection is reported and the method returns; the finally block below still
            // runs but has nothing to release.
            if (objCollection == null)
            {
              DoError(this, new System.Exception("COM AddIns have not been determined."));
              return;
            }
            object objCount = objCollection.GetType().InvokeMember("Count",
              System.Reflection.BindingFlags.GetProperty, null, objCollection, new object[0]);
            // Office collections are 1-based, so i runs from 1 to Count inclusive; with Count 0
            // the loop body never runs.
            for (int i = 1; i <= System.Convert.ToInt32(objCount); i++)
            {
              object objItem = null;
              object addinObject = null;
              try
              {
                objItem = objCollection.GetType().InvokeMember("Item",
                  BindingFlags.InvokeMethod, null, objCollection,
                  new object[] { i });
                bool connected = Convert.ToBoolean(
                  objItem.GetType().InvokeMember("Connect", System.Reflection.BindingFlags.GetProperty, null, objItem, new object[0]));

                if (connected)
                {
                  addinObject = objItem.GetType().InvokeMember("Object",
                    System.Reflection.BindingFlags.GetProperty, null, objItem, new object[0]);
                  if (addinObject != null)
                  {
                    // A transparent proxy is only called when the proxied type is named
                    // OBDELIXRemoteObject, compared case-insensitively. The call goes through its
                    // CallMethod.
                    if (System.Runtime.Remoting.RemotingServices.IsTransparentProxy(addinObject))
                    {
                      RealProxy realProxy = System.Runtime.Remoting.RemotingServices.GetRealProxy(addinObject);
                      Type type = realProxy.GetProxiedType();
                      if (Utils.CompareStrings(type.Name, "OBDELIXRemoteObject"))
                      {
                        CallRemoteMethod(addinObject, "DoExtensionEvent",
                          new object[] { 
                          this.extID, "Synchronize", new object[] { key, 
                          new object[] { this.HandleContainer, this.Size } } });
                      }
                    }
                    else
                    {
                      // Looks up DoExtensionEvent, public or not, on the direct base class of the
                      // add-in object's type. Add-in objects whose base class lacks that method
                      // are skipped without error.
                      Type type = addinObject.GetType().BaseType;
                      if (type != null)
                      {
                        System.Reflection.MethodInfo methodInfo = type.GetMethod("DoExtensionEvent",
                          System.Reflection.BindingFlags.Public |
                          System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
                        if (methodInfo != null)
                          methodInfo.Invoke(addinObject, new object[] { this.extID, "Synchronize", 
                          new object[] { key, new object[] { this.HandleContainer, this.Size } } });
                      }
                    }
                  }
                }
              }
              finally
              {
                // Only the item's runtime callable wrapper is released here; the add-in object
                // reference is merely dropped.
                if (objItem != null)
                  System.Runtime.InteropServices.Marshal.ReleaseComObject(objItem);
                if (addinObject != null)
                  addinObject = null;
              }
            }
          }
          finally
          {
            if (objCollection != null)
              System.Runtime.InteropServices.Marshal.ReleaseComObject(objCollection);
          }
        }
        catch (Exception error)
        {
          System.Windows.Forms.MessageBox.Show(error.Message);
        }
      }
      catch
      {
        throw;
      }
    }

    /// <summary>
    /// Static helpers that edit HKEY_CLASSES_ROOT\CLSID\{guid} for the type passed in, so they need
    /// write access to that hive.
    /// </summary>
    internal class ComHelper
    {
      /// <summary>
      /// These are the standard component category IDs for safe for scripting and safe for
      /// initializing. RegisterSafeForScripting writes them under a class's CLSID key.
      /// </summary>
      private static string CATID_SafeForScripting   = "7DD95801-9882-11CF-9FA9-00AA006C42C4";
      private static string CATID_SafeForInitializing = "7DD95802-9882-11CF-9FA9-00AA006C42C4";

      /// <summary>
      /// Errors while creating the category keys are swallowed, so registration goes on even if
      /// this step fails.
      /// </summary>
      public static void RegisterSafeForScripting(Type t)
      {
        try
        {
          Microsoft.Win32.Registry.ClassesRoot.CreateSubKey("CLSID\\{" + t.GUID.ToString() + "}\\Implemented Categories\\{" + CATID_SafeForScripting + "}").Close();
          Microsoft.Win32.Registry.ClassesRoot.CreateSubKey("CLSID\\{" + t.GUID.ToString() + "}\\Implemented Categories\\{" + CATID_SafeForInitializing + "}").Close();
        }
        catch (Exception)
        {
        }
      }

      /// <summary>
      /// DeleteSubKey throws when a key is missing, and the empty catch swallows it. If the first
      /// key is absent, the second delete is skipped.
      /// </summary>
      public static void UnregisterSafeForScripting(Type t)
      {
        try
        {
          Microsoft.Win32.Registry.ClassesRoot.DeleteSubKey("CLSID\\{" + t.GUID.ToString() + "}\\Implemented Categories\\{" + CATID_SafeForScripting + "}");
          Microsoft.Win32.Registry.ClassesRoot.DeleteSubKey("CLSID\\{" + t.GUID.ToString() + "}\\Implemented Categories\\{" + CATID_SafeForInitializing + "}");
        }
        catch (Exception)
        {
        }
      }

      /// <summary>
      /// Adds an empty "Control" subkey, the COM registry marker that lists the class as an ActiveX
      /// control. If the CLSID key does not exist yet, nothing is written.
      /// </summary>
      public static void ControlRegister(Type t)
      {
        Microsoft.Win32.RegistryKey parentKey = null;
        Microsoft.Win32.RegistryKey key = null;
        try
        {
          parentKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("CLSID\\{" + t.GUID.ToString() + "}", true);
          if (parentKey != null)
          {
            key = parentKey.CreateSubKey("Control");
            if (key != null)
              key.Close();
            if (parentKey != null)
              parentKey.Close();
          }
        }
        catch
        {
          if (parentKey != null)
            parentKey.Close();
          if (key != null)
            key.Close();
        }
      }

      /// <summary>
      /// Passing false to DeleteSubKey means a missing "Control" key raises no exception.
      /// </summary>
      public static void ControlUnregister(Type t)
      {
        Microsoft.Win32.RegistryKey parentKey = null;
        try
        {
          parentKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("CLSID\\{" + t.GUID.ToString() + "}", true);
          if (parentKey != null)
          {
            parentKey.DeleteSubKey("Control", false);
            parentKey.Close();
          }
        }
        catch
        {
          if (parentKey != null)
            parentKey.Close();
        }
      }
    }

    [ComRegisterFunction()]
    public static void RegisterFunction(Type t)
    {
      // Only the Control key is written: the control is not marked safe for scripting or
      // initializing, so no web page can drive it. The unregister function still removes both
      // category keys that an earlier registration may have left.
      ADXOLPageContainer.ComHelper.ControlRegister(t);
    }

    /// <summary>
    /// Removes the Control key first, then the category keys, with each helper swallowing its own
    /// errors.
    /// </summary>
    [ComUnregisterFunction()]
    public static void UnregisterFunction(Type t)
    {
      ADXOLPageContainer.ComHelper.ControlUnregister(t);
      ADXOLPageContainer.ComHelper.UnregisterSafeForScripting(t);
    }
  }

  class Utils
  {
      /// <summary>
      /// Case-insensitive, invariant-culture equality; NNotifyAddins uses it to match the proxied
      /// type name.
      /// </summary>
      public static bool CompareStrings(string str1, string str2)
      {
          if (String.Compare(str1, str2, true, CultureInfo.InvariantCulture) == 0)
              return (true);
          else
          return (false);
      }

      /// <summary>
      /// Returns the window handle of a COM object that implements IOleWindow (a QueryInterface
      /// cast), or IntPtr.Zero for null or any other object.
      /// </summary>
      public static IntPtr GetExplorerWindowHandle(object explorer)
      {
          if (explorer == null)
              return IntPtr.Zero;

          if (explorer is Utils.IOLEWindow)
          {
              Utils.IOLEWindow oleWnd = explorer as Utils.IOLEWindow;
              IntPtr hWnd;
              oleWnd.GetWindow(out hWnd);
              return hWnd;
          }

          return IntPtr.Zero;
      }

      internal class InWindow
      {
          /// <summary>
          /// Returns true when ChildWindowHandle equals OwnerWindowHandle or lies somewhere below
          /// it in the window tree; a new InWindow is used for each call, so ChildExists starts out
          /// false.
          /// </summary>
          public static bool Check(IntPtr OwnerWindowHandle, IntPtr ChildWindowHandle)
          {
              InWindow wnd = new InWindow(ChildWindowHandle);
              bool isIn = false;
              try { isIn = wnd.CheckIn(OwnerWindowHandle); }
              finally { wnd = null; }
              return isIn;
          }

          private IntPtr ChildWindowHandle;
          private bool ChildExists;

          public InWindow(IntPtr ChildWindowHandle)
          {
              this.ChildWindowHandle = ChildWindowHandle;
          }

          /// <summary>
          /// Stops the enumeration as soon as the child is found, either directly or through a
          /// recursive Check under hWnd; otherwise it returns true to keep enumerating.
          /// </summary>
          public bool CheckEnumWindowsProc(IntPtr hWnd, IntPtr lParam)
          {
              if (this.ChildExists)
                  return false;

              if (hWnd == ChildWindowHandle)
              {
                  this.ChildExists = true;
                  return false;
              }

              if (Check(hWnd, this.ChildWindowHandle))
              {
                  this.ChildExists = true;
                  return false;
              }

              return true;
          }

          /// <summary>
          /// Callers must use a fresh instance, because ChildExists is never reset once it has been
          /// set.
          /// </summary>
          public bool CheckIn(IntPtr ParentWindowHandle)
          {
              if (this.ChildWindowHandle == ParentWindowHandle)
                  return true;

              ADXOLPageContainer.EnumChildWindows(ParentWindowHandle, new ADXOLPageContainer.EnumChildProcDelegate(CheckEnumWindowsProc), IntPtr.Zero);
              return this.ChildExists;
          }
      }

      /// <summary>
      /// The declaration of IOleWindow; its methods must stay in vtable order after IUnknown, with
      /// GetWindow before ContextSensitiveHelp, or calls would land on the wrong slot.
      /// </summary>
      [ComImport()]
      [Guid("00000114-0000-0000-C000-000000000046")]
      [InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
      [ComVisible(false)]
      internal interface IOLEWindow
      {
          void GetWindow(out IntPtr wnd);
          void ContextSensitiveHelp(
            [In]
            bool fEnterMode);
      }
  }
}
