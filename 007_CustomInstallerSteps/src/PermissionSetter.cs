/*
 * Grants full access on a directory tree. On Windows it adds one Allow rule with full control for
 * the Everyone SID to the directory's access list. On Unix it walks the tree with Mono.Unix and
 * sets permission bits directly.
 */
using Microsoft.Win32;
using System;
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
            // Unix takes a separate path and returns early, so the Windows access-control calls
            // below never run there.
            if (Environment.OSVersion.Platform == PlatformID.Unix)
            {
                SetUnixFullControlPermissions(di);
                return;
            }
            System.Security.AccessControl.DirectorySecurity ds = di.GetAccessControl();
            SecurityIdentifier everyone = new SecurityIdentifier(WellKnownSidType.WorldSid, null);
            // The inheritance flags make the rule flow down to both subfolders and files, and
            // PropagationFlags.None keeps it on the folder itself as well.
            FileSystemAccessRule everyonePerms = new FileSystemAccessRule(everyone, FileSystemRights.FullControl, InheritanceFlags.ObjectInherit | InheritanceFlags.ContainerInherit, PropagationFlags.None, AccessControlType.Allow);
            ds.SetAccessRule(everyonePerms);
            di.SetAccessControl(ds);
        }

        private void SetUnixFullControlPermissions(DirectoryInfo di)
        {
            // Each directory gets every permission bit, while each file below only has the default
            // bits added to what it already has.
            new Mono.Unix.UnixDirectoryInfo(di.FullName).FileAccessPermissions = Mono.Unix.FileAccessPermissions.AllPermissions;
            foreach (FileInfo fi in di.GetFiles())
            {
                Mono.Unix.UnixFileInfo ufi = new Mono.Unix.UnixFileInfo(fi.FullName);
                ufi.FileAccessPermissions |= Mono.Unix.FileAccessPermissions.DefaultPermissions;
            }
            foreach (DirectoryInfo sub in di.GetDirectories())
            {
                // Recursion handles nested folders.
                SetUnixFullControlPermissions(sub);
            }
        }

  }
}
