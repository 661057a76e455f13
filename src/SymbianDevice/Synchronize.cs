/*
 * Declares data contracts for contacts, their addresses and typed properties, a change-state enum,
 * and a sync interface with progress and completion events around Export and Import. Contacts are
 * identified by UID. Address and property records also carry NdProperty, a numeric Label and its
 * LabelText.
 */
using System;

namespace SymbianDevice
{
  public  interface AddressDTO
    {
        int UID
        {
            get;
            set;
        }

        int NdProperty
        {
            get;
            set;
        }

        int Label
        {
            get;
            set;
        }
        string LabelText
        {
            get;
            set;
        }

        string Street
        {
            get;
            set;
        }

        string State
        {
            get;
            set;
        }

        string Zip
        {
            get;
            set;
        }

        string City
        {
            get;
            set;
        }

        string CountryCode
        {
            get;
            set;
        }

        string Country
        {
            get;
            set;
        }
        string Detail
        {
            get;
            set;
        }
    }

  public enum ChangeMode
  {
      /// <summary>
      /// Four states without explicit values, 0–3; default(ChangeMode) is Added.
      /// </summary>
      Added,Deleted,Modified,UnModified
  }
  public  interface PersonDTO
  {
      int UID
      {
          get;
          set;
      }

      string GroupName
      {
          get;
          set;
      }
      string FirstName
      {
          get;
          set;
      }
      string LastName
      {
          get;
          set;
      }
      string MiddleName
      {
          get;
          set;
      }
      string NickName
      {
          get;
          set;
      }
      string Suffix
      {
          get;
          set;
      }
      string Prefix
      {
          get;
          set;
      }

      string Organization
      {
          get;
          set;
      }

      string Department
      {
          get;
          set;
      }

      string JobTitle
      {
          get;
          set;
      }
      string Note
      {
          get;
          set;
      }
      /// <summary>
      /// Nullable dates let a contact have no birthday or timestamps. Check HasValue before reading
      /// Value, which throws when empty.
      /// </summary>
      Nullable<DateTime> Birthday
      {
          get;
          set;
      }

      Nullable<DateTime> CreationTime
      {
          get;
          set;
      }

      Nullable<DateTime> LastModificationTime
      {
          get;
          set;
      }
  }

  /// <summary>
  /// Has the same identifying members as AddressDTO, with one Value string in place of the address
  /// parts.
  /// </summary>
  public interface PropertyDTO
  {
      int UID
      {
          get;
          set;
      }

      int NdProperty
      {
          get;
          set;
      }

      int Label
      {
          get;
          set;
      }

      string LabelText
      {
          get;
          set;
      }

      string Value
      {
          get;
          set;
      }
       
  }
    /// <summary>
    /// Implementers raise SyncProgress while working and SyncCompleted at the end. Export and
    /// Import return a bool that callers should check.
    /// </summary>
    public interface SyncInterface
    {
        // 进度 记得保证是当前对象的线程
        event EventHandler<SyncProgressEventArgs> SyncProgress;
        event EventHandler<SyncCompletedEventArgs> SyncCompleted;

        // 如果有比较 进度统计进去
        bool Export();
        bool Import();
    }
}
