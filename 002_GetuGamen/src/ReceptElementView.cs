namespace GetuGamen
{
    /// <summary>
    /// A claim as an item of a patient list box: its patient number and name.
    /// </summary>
    public class ReceptElementView
    {
        private readonly ReceptElement element;

        public ReceptElementView(ReceptElement element)
        {
            this.element = element;
        }

        public ReceptElement Element { get { return element; } }

        public override string ToString()
        {
            return element.Pidnum + " " + element.Pname;
        }
    }
}
