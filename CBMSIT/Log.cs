// The import tool's log, handed to a project creation's status.
namespace CBMSIT
{
    public class Log
    {
    }
}
