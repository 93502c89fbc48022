/*
 * Abstract base that binds a controller to its form: the constructor stores the form, has the
 * subclass supply that form's connection, then passes it to
 * Utilities.ConnectToGlobalArchiveIndexDb. GetInstance rebuilds the controller through the factory
 * and calls LoadData whenever the cached controller or its form is null.
 */
using System.IO;
using Logger;
using System.Data.OleDb;
using System.Windows.Forms;

namespace ArchiveIndexDataset {
    public abstract class Controller : IDataController {
        protected Form baseForm = null;
        public abstract void LoadData();
        protected Controller(Form aForm) {
            baseForm = aForm;
            SetConnection(ref oleDbConnection1, baseForm);
            Utilities.ConnectToGlobalArchiveIndexDb(oleDbConnection1);
        }
        private OleDbConnection oleDbConnection1;

        protected abstract void SetConnection(ref OleDbConnection connection, Form baseForm);

        /// <summary>
        /// Clearing baseForm makes the next GetInstance call build and load a fresh controller.
        /// </summary>
        public void DisposeFrm() {
            if (baseForm != null) {
                baseForm = null;
            }
        }

        public static Controller GetInstance(ref Controller controller, ControllerFactory.Id controllerId) {
            if (controller == null || controller.baseForm == null) {
                ControllerFactory fact = new ControllerFactory();
                controller = fact.Create(controllerId);
                controller.LoadData();
            }
            return controller;
        }
    }
}
