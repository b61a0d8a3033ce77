/*
 * Declares an abstract SBLBaseHP subtype that only derived classes can construct.
 */
namespace SBLBase
{
    public abstract class SBLBaseHP_HKS201604 : SBLBaseHP
    {
        protected SBLBaseHP_HKS201604()
        {
        }
    }
}
