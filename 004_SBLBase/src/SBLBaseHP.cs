namespace SBLBase
{
    /// <summary>
    /// Base of the hospital-side calculation classes of each fee revision.
    /// </summary>
    public abstract class SBLBaseHP
    {
        protected SBLBaseHP()
        {
        }
    }
}
