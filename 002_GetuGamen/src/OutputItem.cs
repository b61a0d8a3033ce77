/*
 * Declares OutputItem, an empty class with only a parameterless constructor and no state.
 */
namespace GetuGamen
{
    class OutputItem
    {
        public OutputItem()
        {
        }
    }
}
