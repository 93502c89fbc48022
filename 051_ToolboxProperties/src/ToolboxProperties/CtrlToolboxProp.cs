// The properties panel: a property grid on the toolbox options, or on the open project's options.
using System.Windows.Forms;

namespace ToolboxProperties
{
    public class CtrlToolboxProp : UserControl
    {
        private readonly PropertyGrid _grid = new PropertyGrid();

        public CtrlToolboxProp(bool projectOpenStatus)
        {
            _grid.Dock = DockStyle.Fill;
            Controls.Add(_grid);
            if (projectOpenStatus)
                _grid.SelectedObject = new ProjSelectedToolboxProperties();
            else
                _grid.SelectedObject = new ProjUnSelToolboxProperties();
        }
    }
}
