// Status of a project creation, reported to its log.
namespace CBMSIT.ProjectCreation
{
    public class ProjectCreationStatus
    {
        public readonly Log Log;

        public ProjectCreationStatus(Log log)
        {
            Log = log;
        }
    }
}
