using System;
using System.Collections.Generic;

namespace PriviZo.Functions.AddressBook
{
    /// <summary>
    /// A screen that shows one contact and lets the user edit it (ContactEditForm,
    /// ContactDetailEditForm).
    /// </summary>
    public interface IContactView
    {
        /// <summary>
        /// 获取是否正在编辑联系人
        /// </summary>
        bool IsEditing { get; }

        /// <summary>
        /// Shows a contact: its id and its values by field name (FirstName, LastName, Company,
        /// MainTel, Mobile, HomeTel, WorkTel, Remark, Ring, and on the detail form LastPhonetic,
        /// FirstPhonetic, MiddleName, NickName, Prefix, Suffix, Birthday, JobTitle, Department).
        /// </summary>
        void ShowContact(int contactId, IDictionary<string, string> values);
    }

    /// <summary>
    /// After a field's new value went into the contact; sender is the field (a TextBox, ComboBox,
    /// ContactItem, or the photo's PictureBox).
    /// </summary>
    public delegate void DataSourceChangedDelegate(object sender, EventArgs e);

    /// <summary>
    /// Before a field's new value goes into the contact; sender is the field, showing the new
    /// value. Setting e.Cancel keeps the contact as it was and the field shows its old value again.
    /// </summary>
    public delegate void BeginEditDelegate(object sender, DataSourceChangingEventArgs e);

    /// <summary>
    /// A click on a number's icon: the number to send a message to.
    /// </summary>
    public delegate void SendSMSDelegate(string number);
}
