/*
 * Stores Gamer objects as XML files named by Nom, in the "gamerdata" and "gamerdataarchive"
 * folders.
 */
using Zalrilia.Entities;

namespace Zalrilia.Data
{
    public class GamerDataDAC : BaseDAC<Gamer>
    { 
     
     

        /// <summary>
        /// Gamers with the same Nom share one file, so the later save replaces the earlier one.
        /// </summary>
        public override string MakeIdString(Gamer t)
        {
            return t.Nom;
        }

        public override bool SetReturnDoWeArchiveData()
        {
            return false;
        }


        internal override string DefineXmlStoreArchiveTagDir()
        {
            return "gamerdataarchive";
        }

        internal override string DefineXmlStoreTagDir()
        {
             return "gamerdata";
        }
    }
}
