/*
 * Declares a result type that has no members.
 */
namespace ValvoDor.BuscaNota.DistribuicaoDFe
{
    public class RetDistribuicaoDFe
    {
    }
}
