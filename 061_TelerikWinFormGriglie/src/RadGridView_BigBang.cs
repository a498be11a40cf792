/*
 * Two data holders for a two-level hierarchy: a Parent carries its own Child list and a list of
 * users, and each Child refers back through ParentId. The bFiglio flag, false on parents and true
 * on children, tells the two kinds apart.
 */
using System.Collections.Generic;

namespace TelerikWinFormGriglie
{
    public class Parent
    {
        public string ParentId { get; set; }
        public string Title { get; set; }
        public bool bFiglio { get; set; }
        public List<Child> Children { get; set; }
        public List<Lanveren.BusinessObject.GestoreFramework.ClsUtenti> _utenti { get; set; }
        /// <summary>
        /// Stores the passed lists as given, null included.
        /// </summary>
        public Parent(string parentId, string title, List<Child> children, List<Lanveren.BusinessObject.GestoreFramework.ClsUtenti> _user)
        {
            ParentId = parentId;
            Title = title;
            bFiglio = false;
            Children = children;
            _utenti = _user;
        }
    }

    public class Child
    {
        public string ChildId { get; set; }
        /// <summary>
        /// Expected to match the owning Parent's ParentId; the constructor does not check it.
        /// </summary>
        public string ParentId { get; set; }
        public string Name { get; set; }
        public bool bFiglio { get; set; }

        public Child(string childId, string parentId, string name)
        {
            ChildId = childId;
            ParentId = parentId;
            Name = name;
            // Always true here, the counterpart of the false that Parent sets.
            bFiglio = true;
        }
    }

}
