/*
 * Entry point of an installer helper that finds the folder of the running executable, writes
 * configuration paths there, then opens that folder to everyone. Any exception is printed with its
 * stack trace, and the console waits for Enter.
 */
using System;
using Microsoft.Win32;
using System.Reflection;
using System.IO;

namespace CustomInstallerSteps
{
  class Program
  {
    static void Main(string[] args)
    {

      //Right now this tool is only used to setup the full control permissions in windows. It also configures the Config XML file
      try
      {
        string APPDATAPATH = System.IO.Path.GetDirectoryName(Assembly.GetEntryAssembly().Location);

        CBMToolboxXMLFilePathBuilder filepathbuilder = new CBMToolboxXMLFilePathBuilder();
        filepathbuilder.SetPaths(APPDATAPATH);

        PermissionSetter permissionsetter = new PermissionSetter();
        permissionsetter.SetUserFullControlPermissions(APPDATAPATH);

      }
      catch (Exception e)
      {
        Console.WriteLine(e.Message);
        Console.WriteLine(e.StackTrace);
        Console.ReadLine();
      }
    }


    static bool Environment32Bit()
    {
      // This variable is set only when a 32-bit process runs on 64-bit Windows.
      return !String.IsNullOrEmpty(Environment.GetEnvironmentVariable(("PROCESSOR_ARCHITEW6432")));
    }

    static string ProgramFiles()
    {
      if (Environment32Bit())
      {
        return Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles);
      }
      else if (8 == IntPtr.Size)
      {
        return Environment.GetEnvironmentVariable("ProgramFiles(x86)");
      }
      else { return Environment.GetEnvironmentVariable("ProgramFiles"); }
    }
  }
}
