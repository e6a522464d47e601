/*
 * An empty internal class whose private constructor prevents any instances.
 */
namespace EldaRel.Forms
{
    internal class NamespaceDoc
    {
        private NamespaceDoc()
        {
        }
    }
}
