/*
 * Serializable contact group record whose fields are written through set-only properties.
 */
using System;

namespace AndoridSyncGuide
{
    [Serializable]
    public class GroupInfo : IStreamData
    {
        private int _id;
        private string _name;
        private string _notes;
        private string _ringtone;
        private string _account;
        private string _accountType;
        /// <summary>
        /// A new group starts as UnChanged until a caller sets ActionState.
        /// </summary>
        private ActionState _actionState = AndoridSyncGuide.ActionState.UnChanged;

        /// <summary>
        /// Id 0 and every text field empty rather than null.
        /// </summary>
        public GroupInfo()
        {
            _id = 0;
            _ringtone = string.Empty;
            _name = string.Empty;
            _notes = string.Empty;
            _account = string.Empty;
            _accountType = string.Empty;
        }

        public int ID
        {
            set { _id = value; }
        }

        public string Name
        {
            set { _name = value; }
        }

        public string Notes
        {
            set { _notes = value; }
        }

        public ActionState ActionState
        {
            set { _actionState = value; }
        }

        public string Ringtone
        {
            set { _ringtone = value; }
        }

        public string Account
        {
            set { _account = value; }
        }

        public string AccountType
        {
            set { _accountType = value; }
        }
    }
}
