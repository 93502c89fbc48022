using System.Windows;
using System.Windows.Forms;
using System.Windows.Forms.Design;

namespace DirectoryBrowser
{
    public class DirectoryBrowser : FolderNameEditor
    {
        /// <summary>
        /// One browser instance is kept for the component's lifetime and reused by each ShowDialog
        /// call.
        /// </summary>
        FolderNameEditor.FolderBrowser folderBrowser = new FolderNameEditor.FolderBrowser();  // Declare folderbrowser object
        string description = "Choose Directory";   // initialize the description
        string returnPath = string.Empty;

        public DirectoryBrowser()
        {
        }

        public string Description // gets and sets the decription for folder open dialog.
        {
            get { return this.description; }
            set { this.description = value; }
        }

        /// <summary>
        /// Read-only; it is empty until ShowDialog returns OK.
        /// </summary>
        public string ReturnPath
        {  
            get { return this.returnPath; }     // returns the path selected in folder browser.
        }

        public DialogResult ShowDialog()
        { 
            // Description and start location are copied on every call, so a Description changed
            // between calls takes effect the next time the dialog opens.
            folderBrowser.Description = this.description;   // Gets or sets the descripttion for folder open dialogbox
            folderBrowser.StartLocation = FolderNameEditor.FolderBrowserFolder.MyComputer;  // Gets or sets the root folder from which the directory browser must start searching directories.
            DialogResult result = folderBrowser.ShowDialog();   // invokes the folderbrowser windows open folder dialog

            // Any result other than OK clears the path, so a cancelled or closed dialog never
            // leaves a previous selection in ReturnPath.
            if (result == DialogResult.OK)      // condition check for the result of folder browser. 
            {
                this.returnPath = folderBrowser.DirectoryPath;        // sets the returnpath with the path returned by folderbrowser
            }
            else
            {
                this.returnPath = string.Empty;            // upon failure sets the returnpath to empty string.
            }
            return result;         // return the resultant dialog object.
        }
    }
}
