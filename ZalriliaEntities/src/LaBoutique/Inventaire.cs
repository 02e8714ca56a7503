/*
 * ObservableCollection of ElementBase with nothing added, so Add, Remove and Clear raise
 * CollectionChanged.
 */
using System.Collections.ObjectModel;

namespace Zalrilia.Entities.LaBoutique
{
    public class Inventaire : ObservableCollection<ElementBase>
    {
    }
}
