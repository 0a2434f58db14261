// Stand-in for the Registros2012 online licence-registration client, written for this project: it never registers, it always refuses.
namespace Registros2012
{
    public class Registros2012
    {
        // Success would start with "Ok."; this answers with the "Error: ..." refusal the project's callers already handle.
        public string Registro2012(string Trick, string sSerie, string codigo, string email)
        {
            return "Error: online registration is not available.";
        }
    }
}
