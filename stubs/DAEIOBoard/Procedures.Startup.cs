// Stands in for the back-end server behind DAEIOBoard (not in the repository): the procedures of the kiosk's
// startup and of the employee jobs, each worked out from the kiosk code that sends it and reads its result.
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;

namespace DAEIOBoard
{
    internal sealed partial class Server
    {
        private void RegisterStartupAndEmployeeProcedures()
        {
        }
    }
}
