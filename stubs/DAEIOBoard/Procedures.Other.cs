// Stands in for the back-end server behind DAEIOBoard (not in the repository): the procedures of the visitor,
// admin, board and room jobs.
namespace DAEIOBoard
{
    internal sealed partial class Server
    {
        private void RegisterOtherProcedures()
        {
        }
    }
}
