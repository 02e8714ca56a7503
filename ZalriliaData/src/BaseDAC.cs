/*
 * Adds no behaviour of its own; all XML storage comes from BaseXMLDAC.
 */
namespace Zalrilia.Data
{ 
    public abstract class BaseDAC<T> : BaseXMLDAC<T>
    {
       
        protected BaseDAC() : base()
        {
        }
      
    }

}
