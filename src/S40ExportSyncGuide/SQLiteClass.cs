/*
 * Declares SQLiteClass, a public class with no members.
 */
using System.Data.OleDb;
using System.Data.SqlClient;

using System.Windows;
using Microsoft.Win32;
using Microsoft.VisualBasic;

namespace S40ExportSyncGuide
{
    public class SQLiteClass
    {
    }
}
