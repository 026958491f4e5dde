/*
 * Holds one public string field, refNFe, with no behavior of its own.
 */
using System.Dynamic;

namespace ModelNFe
{
    public class FaturaRef
    {
        /// <summary>
        /// Defaults to null until set, because it has no initializer.
        /// </summary>
        public string refNFe;
    }

}
