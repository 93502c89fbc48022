/*
 * Lists the update modes the updater can run in.
 */
using System.Data.SqlClient;

namespace DefaultParameterUpdater {
    public enum UpdateMode {
        Original,
        NIR2007,
        July2009Workshop,
    };
}
