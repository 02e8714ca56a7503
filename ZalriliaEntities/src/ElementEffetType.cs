/*
 * Enumerates the effect kinds that ElementBase.TypeEffet can hold, with values 0 to 6 in
 * declaration order.
 */
namespace Zalrilia.Entities
{
    public enum ElementEffetType
    {
        Degat,
        Guerison, 
        Regeneration,
        Sommeil,
        Paralysie,
        Force,
        Faiblesse
    }
}
