using Microsoft.Win32;
using System.IO;
using System.Security.AccessControl;
using System.Security.Principal;

namespace CustomInstallerSteps
{
  public  class PermissionSetter
  {

        public void SetUserFullControlPermissions(string path)
        {
            DirectoryInfo di = new DirectoryInfo(path);
            System.Security.AccessControl.DirectorySecurity ds = di.GetAccessControl();
            SecurityIdentifier everyone = new SecurityIdentifier(WellKnownSidType.WorldSid, null);
            FileSystemAccessRule everyonePerms = new FileSystemAccessRule(everyone, FileSystemRights.FullControl, InheritanceFlags.ObjectInherit | InheritanceFlags.ContainerInherit, PropagationFlags.None, AccessControlType.Allow);
            ds.SetAccessRule(everyonePerms);
            di.SetAccessControl(ds);
        }

  }
}
